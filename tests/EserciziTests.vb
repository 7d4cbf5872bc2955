Public Class EserciziTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test and disposes it afterwards, so every test starts
    ''' with no form left open.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ChiudiLeForm()
    End Sub

    <Fact>
    Public Sub IlMenuApreGliEserciziDelLivelloScelto()
        ' The default instances are used because the menu's click shows the default FormEs01,
        ' which is read back below from My.Forms.
        Dim Menu As FormMenu = Global.PariEDispari.My.MyProject.Forms.FormMenu
        Menu.Show()
        Menu.NumericUpDownMassimo.Value = 50
        Menu.ButtonLinea.PerformClick()
        ' ButtonLinea's Tag must hold 3, the line-of-numbers level in ModuloBase.
        Assert.Equal(3, ModuloBase.QualeEsercizio)
        Assert.Equal(50, ModuloBase.NumeroMassimo)
        Assert.False(Menu.Visible)
        Dim Form As FormEs01 = Global.PariEDispari.My.MyProject.Forms.FormEs01
        Attendi(Function() Form.LabelConsegna.Text.Trim <> "")
        Assert.EndsWith("linea.swf", Form.AxShockwaveFlash1.Movie)
    End Sub

    <Fact>
    Public Sub LeCaseConIPulsantiContanoErroriEsattiEAbilitanoAvanti()
        Dim Form As FormEs01 = ApriEsercizi(1)
        ' Earlier correct answers given by FinoA already raise the count, hence EsattiPrima.
        FinoA(Form, Function() Form.PanelDuePulsanti.Visible)
        Dim EsattiPrima As Integer = Esatti(Form)
        Rispondi(Form, False)
        ' A wrong answer counts as an error but keeps Avanti disabled, so the same exercise stays
        ' open for another try.
        Assert.Equal(1, Errati(Form))
        Assert.False(Form.PulsanteAvanti.Enabled)
        Rispondi(Form, True)
        Assert.Equal(EsattiPrima + 1, Esatti(Form))
        Assert.True(Form.PulsanteAvanti.Enabled)
        Assert.False(Form.PanelDuePulsanti.Visible)
        Assert.EndsWith("case.swf", Form.AxShockwaveFlash1.Movie)
    End Sub

    <Fact>
    Public Sub IlNumeroMancanteSiScriveConInvioOConIlPulsante()
        Dim Form As FormEs01 = ApriEsercizi(1)
        FinoA(Form, Function() Form.PanelNumero.Visible)
        Dim EsattiPrima As Integer = Esatti(Form)
        Dim Esatto As Integer = Campo(Form, "NumeroEsatto")
        'con la casella vuota Invio e il pulsante non fanno nulla
        Genera(Form.TextBoxNumero, "OnKeyUp", New KeyEventArgs(Keys.Enter))
        ' The confirm button is driven through OnMouseUp, so with the box empty no error may be
        ' counted.
        Genera(Form.PulsanteConfermaNumero, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        Assert.Equal(0, Errati(Form))
        ' Esatto + 2 is certainly wrong and must count exactly one error.
        Form.TextBoxNumero.Text = (Esatto + 2).ToString
        Genera(Form.TextBoxNumero, "OnKeyUp", New KeyEventArgs(Keys.Enter))
        Assert.Equal(1, Errati(Form))
        Form.TextBoxNumero.Text = Esatto.ToString
        Genera(Form.PulsanteConfermaNumero, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        Assert.Equal(EsattiPrima + 1, Esatti(Form))
        Assert.True(Form.PulsanteAvanti.Enabled)
    End Sub

    <Fact>
    Public Sub UnEsercizioSulLibro()
        Dim Form As FormEs01 = ApriEsercizi(2)
        ' If the first exercise already uses libro.swf, no answer is given before the check.
        FinoA(Form, Function() Form.AxShockwaveFlash1.Movie.EndsWith("libro.swf"))
        Dim EsattiPrima As Integer = Esatti(Form)
        Rispondi(Form, True)
        Assert.Equal(EsattiPrima + 1, Esatti(Form))
        Assert.True(Form.PulsanteAvanti.Enabled)
    End Sub

    <Fact>
    Public Sub UnEsercizioSullaLineaDeiNumeri()
        ' The very first exercise is checked here, so exactly 1 exact answer is expected rather
        ' than a previous count plus one.
        Dim Form As FormEs01 = ApriEsercizi(3, 90)
        Assert.EndsWith("linea.swf", Form.AxShockwaveFlash1.Movie)
        Rispondi(Form, True)
        Assert.Equal(1, Esatti(Form))
    End Sub

    'un generatore che dopo troppe estrazioni si ferma, invece di far girare un ciclo per sempre
    Private Class RandomContato
        Inherits Random
        ''' <summary>
        ''' Counts only calls of Next(Integer); past 100000 the TimeoutException ends the test
        ''' instead of a search that never finishes.
        ''' </summary>
        Private Quante As Integer

        Public Overrides Function [Next](ByVal Massimo As Integer) As Integer
            Quante += 1
            If Quante > 100000 Then Throw New TimeoutException()
            Return MyBase.Next(Massimo)
        End Function
    End Class

    <Fact>
    Public Sub LaLineaDeiNumeriFinoA100MostraAncheLeRisposteSopra92()
        Dim Form As FormEs01 = ApriEsercizi(3, 100)
        ' Replaces the form's private MioRandom, so every draw the form makes through
        ' Next(Integer) is counted.
        Form.GetType().GetField("MioRandom", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(Form, New RandomContato)
        FinoA(Form, Function() Campo(Form, "NumeroEsatto") > 92)
        ' The timer is stopped and its handler run directly, so the movie variables are set once,
        ' at a known moment, rather than on a later tick.
        Form.Timer21.Stop()
        Form.GetType().GetMethod("Timer21_Tick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Form, {Nothing, EventArgs.Empty})
        Dim Etichette As List(Of String) = Campo(Form.AxShockwaveFlash1, "Variabili")
        Dim Esatto As Integer = Campo(Form, "NumeroEsatto")
        Assert.Contains(Etichette, Function(v) v.EndsWith(" = " & Esatto))
        ' The 21st entry must be at most 99; e.g. "x = 99" splits to " 99", which CInt reads as
        ' 99.
        Assert.True(CInt(Etichette(20).Split("="c)(1)) <= 99)
    End Sub

    <Fact>
    Public Sub IDadiSiGiudicanoSullaSommaDelFilmato()
        Dim Form As FormEs01 = ApriEsercizi(4)
        Dim Somma As Integer = -1
        AddHandler Form.AxShockwaveFlash1.FSCommand, Sub(s, e) Somma = CInt(e.command) + CInt(e.args)
        Attendi(Function() Somma >= 0)
        ' An even sum makes Button1 right; e.g. dice 3 and 5 give 8, so Button1.
        Dim Giusto As Button = If(Somma Mod 2 = 0, Form.Button1, Form.Button2)
        Dim Sbagliato As Button = If(Somma Mod 2 = 0, Form.Button2, Form.Button1)
        ' Wrong click first, then right: one error and one exact answer.
        Sbagliato.PerformClick()
        Giusto.PerformClick()
        Assert.Equal(1, Esatti(Form))
        Assert.Equal(1, Errati(Form))
        Dim Archivio(,) As String = Campo(Form, "ArchivioPerStampa")
        ' The first archived row must contain the sum in parentheses, e.g. "(8)".
        Assert.Contains("(" & Somma & ")", Archivio(0, 0))
    End Sub

    <Fact>
    Public Sub AvantiTieneIlTempoEPreparaUnNuovoEsercizio()
        Dim Form As FormEs01 = ApriEsercizi(3)
        ' Waiting until Tempo reaches 2 makes the archived time predictable.
        Attendi(Function() Campo(Form, "Tempo") = 2)
        Rispondi(Form, True)
        Form.PulsanteAvanti.PerformClick()
        Dim Archivio(,) As String = Campo(Form, "ArchivioPerStampa")
        ' With Tempo at 2, the third column of the first row reads 0"2'.
        Assert.Equal("0""2'", Archivio(0, 2))
        Assert.Equal(1, Campo(Form, "QuantiEserciziCompletati"))
        Assert.Equal(0, Campo(Form, "Tempo"))
        Assert.False(Form.PulsanteAvanti.Enabled)
        Assert.True(Form.PanelNumero.Visible)
    End Sub

    <Fact>
    Public Sub AzzeraAzzeraIConteggiMaNonGliEserciziCompletati()
        Dim Form As FormEs01 = ApriEsercizi(3)
        Rispondi(Form, False)
        Rispondi(Form, True)
        Form.mnuAzzera.PerformClick()
        Assert.Equal(0, Esatti(Form))
        Assert.Equal(0, Errati(Form))
        ' Azzera clears only the counter control; the completed-exercise count stays at 1.
        Assert.Equal(1, Campo(Form, "QuantiEserciziCompletati"))
    End Sub

    <Fact>
    Public Sub EsciTornaAlMenu()
        Dim Form As FormEs01 = ApriEsercizi(1)
        Form.mnuEsci.PerformClick()
        Assert.True(Form.IsDisposed)
        Assert.True(Global.PariEDispari.My.MyProject.Forms.FormMenu.Visible)
    End Sub

    <Fact>
    Public Sub LaCasellaDelNumeroAccettaSoloCifre()
        Dim Form As FormEs01 = ApriEsercizi(3)
        ' Letters, minus, dot and space must be marked Handled, that is, rejected.
        For Each Tasto As Char In "a-. "
            Dim e As New KeyPressEventArgs(Tasto)
            Genera(Form.TextBoxNumero, "OnKeyPress", e)
            Assert.True(e.Handled, Tasto)
        Next
        ' Digits, Backspace (8) and Enter (13) must pass through.
        For Each Tasto As Char In "07" & Chr(8) & Chr(13)
            Dim e As New KeyPressEventArgs(Tasto)
            Genera(Form.TextBoxNumero, "OnKeyPress", e)
            Assert.False(e.Handled)
        Next
    End Sub

    <Fact>
    Public Sub LeCasePariODispariSeguonoIlPrimoNumero()
        Dim Form As FormEs01 = ApriEsercizi(1, 90)
        Dim Archivio(,) As String = Campo(Form, "ArchivioPerStampa")
        'ogni esercizio PARI/DISPARI delle case è scritto come "... (n - n+2 - ...) "
        For Prova As Integer = 1 To 6
            ' Button1 reading PARI marks the parity question of the case exercise.
            FinoA(Form, Function() Form.Button1.Text = "PARI" And Form.PanelDuePulsanti.Visible)
            ' The row index is the number of completed exercises, which is the row of the exercise
            ' now shown.
            Dim Riga As String = Archivio(Campo(Form, "QuantiEserciziCompletati"), 0)
            ' Takes the text after "(" up to the first space, e.g. "... (14 - 16 - ...) " gives
            ' 14.
            Dim Primo As Integer = CInt(Riga.Split("("c)(1).Split(" "c)(0))
            ' An even first number makes answer 1 (PARI) correct; e.g. 14 gives 1 and 15 gives 2.
            Assert.Equal(If(Primo Mod 2 = 0, 1, 2), Campo(Form, "NumeroEsatto"))
            Rispondi(Form, True)
            Form.PulsanteAvanti.PerformClick()
        Next
    End Sub
End Class
