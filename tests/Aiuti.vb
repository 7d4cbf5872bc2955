'le form condividono lo stato di ModuloBase: i test girano uno alla volta
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Aiuti
    'fa girare i messaggi finché la condizione è vera (al massimo 15 secondi)
    Sub Attendi(ByVal Condizione As Func(Of Boolean))
        Dim Fine As Date = Now.AddSeconds(15)
        Do Until Condizione()
            If Now > Fine Then Throw New TimeoutException()
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    'chiude le form rimaste aperte da un test
    Sub ChiudiLeForm()
        For Each Form As Form In Application.OpenForms.Cast(Of Form).ToList()
            Form.Dispose()
        Next
    End Sub

    'un campo privato della form
    Function Campo(ByVal Oggetto As Object, ByVal Nome As String) As Object
        Return Oggetto.GetType().GetField(Nome, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Oggetto)
    End Function

    'un evento protetto del controllo (tasti, mouse), come lo genera l'utente
    Sub Genera(ByVal Controllo As Control, ByVal Metodo As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(Metodo, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Controllo, {e})
    End Sub

    'apre gli esercizi del livello scelto e attende il primo
    Function ApriEsercizi(ByVal Livello As Integer, Optional ByVal Massimo As Integer = 20) As FormEs01
        ModuloBase.QualeEsercizio = Livello
        ModuloBase.NumeroMassimo = Massimo
        Dim Form As New FormEs01
        Form.Show()
        Attendi(Function() Form.LabelConsegna.Text.Trim <> "")
        Return Form
    End Function

    'dà la risposta giusta (o una sbagliata) con i pulsanti o con il numero e Invio
    Sub Rispondi(ByVal Form As FormEs01, ByVal Giusta As Boolean)
        Dim Esatto As Integer = Campo(Form, "NumeroEsatto")
        If Form.PanelDuePulsanti.Visible Then
            If (Esatto = 1) = Giusta Then Form.Button1.PerformClick() Else Form.Button2.PerformClick()
        Else
            Form.TextBoxNumero.Text = If(Giusta, Esatto, Esatto + 1).ToString
            Genera(Form.TextBoxNumero, "OnKeyUp", New KeyEventArgs(Keys.Enter))
        End If
    End Sub

    'risponde bene e va avanti finché compare l'esercizio voluto
    Sub FinoA(ByVal Form As FormEs01, ByVal Condizione As Func(Of Boolean))
        Do Until Condizione()
            Rispondi(Form, True)
            Form.PulsanteAvanti.PerformClick()
        Loop
    End Sub

    Function Esatti(ByVal Form As FormEs01) As Integer
        Return Form.CtrlEsattiErratiVerticale1.QuantiEsatti
    End Function

    Function Errati(ByVal Form As FormEs01) As Integer
        Return Form.CtrlEsattiErratiVerticale1.QuantiErrati
    End Function
End Module
