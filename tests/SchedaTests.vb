Public Class SchedaTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The setting lives in My.Settings and is shared by all tests, so it is reset even when a
        ' test fails.
        Global.PariEDispari.My.MySettings.Default.MinuscoloMaiuscoloCorsivo = 0
        ChiudiLeForm()
    End Sub

    'un esercizio della linea dei numeri con una risposta sbagliata e una giusta,
    'poi "Apri foglio OpenOffice": le righe della finestra del documento
    Private Function SchedaDopoUnErroreEUnaRisposta(ByRef Consegna As String, ByRef Esatto As Integer) As String()
        Dim Form As FormEs01 = ApriEsercizi(3)
        Consegna = Form.LabelConsegna.Text
        Esatto = Campo(Form, "NumeroEsatto")
        Rispondi(Form, False)
        Rispondi(Form, True)
        Form.ApriFoglioOpenOfficeToolStripMenuItem.PerformClick()
        Dim Finestra As Form = Application.OpenForms.Cast(Of Form).Single(Function(f) f.Text.StartsWith("Documento"))
        ' The TextBox shows paragraphs joined by CrLf, so splitting on vbCrLf gives one row per
        ' paragraph.
        Return Finestra.Controls(0).Text.Split({vbCrLf}, StringSplitOptions.None)
    End Function

    <Fact>
    Public Sub IlFoglioOpenOfficeRiportaGliEserciziCompletati()
        Dim Consegna As String = "", Esatto As Integer
        Dim Righe() As String = SchedaDopoUnErroreEUnaRisposta(Consegna, Esatto)
        Assert.Equal(Today.ToLongDateString, Righe(0))
        Assert.Equal("Pari e dispari", Righe(1))
        Assert.Equal("Esatti: 1    Errati: 1", Righe(2))
        Assert.Equal("", Righe(3))
        Assert.Equal(Consegna & " " & Esatto & " ", Righe(4))
        ' Rispondi's wrong answer is always Esatto + 1.
        Assert.Equal("Errori:  " & (Esatto + 1) & "   ", Righe(5))
        Assert.Matches("^Tempo:  0""\d+'$", Righe(6))
    End Sub

    <Fact>
    Public Sub ConIlMaiuscoloIlTitoloEGliEserciziSonoInMaiuscolo()
        Global.PariEDispari.My.MySettings.Default.MinuscoloMaiuscoloCorsivo = 1
        Dim Consegna As String = "", Esatto As Integer
        Dim Righe() As String = SchedaDopoUnErroreEUnaRisposta(Consegna, Esatto)
        Assert.Equal("PARI E DISPARI", Righe(1))
        Assert.Equal((Consegna & " " & Esatto & " ").ToUpper, Righe(4))
    End Sub

    <Fact>
    Public Sub SalvaPDFScriveIlFileNeiDocumenti()
        Dim FilePdf As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "Pari e dispari.pdf")
        ' Deleting first ensures the file checked below was written by this test; File.Delete does
        ' nothing when the file is absent.
        IO.File.Delete(FilePdf)
        Dim Form As FormEs01 = ApriEsercizi(3)
        Form.SalvaPDFToolStripMenuItem.PerformClick()
        Assert.True(IO.File.Exists(FilePdf))
        Assert.Equal("%PDF", IO.File.ReadAllText(FilePdf).Substring(0, 4))
        Assert.Single(Application.OpenForms.Cast(Of Form))
        IO.File.Delete(FilePdf)
    End Sub
End Class
