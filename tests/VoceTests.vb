''' <summary>
''' Tests that, with voice synthesis on, the speak button starts an espeak-ng reading of the
''' instruction, that a second click ends it and starts a new one, and that Exit ends it; Dispose
''' restores the setting and closes the forms after each test.
''' </summary>
Public Class VoceTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The setting lives on the shared default settings object, so it is switched off again for
        ' later tests.
        Global.PariEDispari.My.MySettings.Default.UtilizzaSintesiVocale = False
        ChiudiLeForm()
    End Sub

    'la lettura di espeak-ng in corso, con il suo testo
    Private Function LetturaInCorso(ByRef Testo As String) As Process
        For Each Lettura As Process In Process.GetProcessesByName("espeak-ng")
            ' Reads the Linux command line of the first espeak-ng process found; only that one is
            ' returned.
            Testo = IO.File.ReadAllText("/proc/" & Lettura.Id & "/cmdline")
            Return Lettura
        Next
        Return Nothing
    End Function

    Private Function ApriConLaVoce() As FormEs01
        Global.PariEDispari.My.MySettings.Default.UtilizzaSintesiVocale = True
        Dim Form As FormEs01 = ApriEsercizi(1)
        Assert.True(Form.ButtonParla.Visible)
        Return Form
    End Function

    <Fact>
    Public Sub ParlaLeggeLaConsegnaEUnNuovoClicFermaLaLetturaPrecedente()
        Dim Form As FormEs01 = ApriConLaVoce()
        Dim Testo As String = ""
        Form.ButtonParla.PerformClick()
        Dim Prima As Process = LetturaInCorso(Testo)
        Assert.Contains(Form.LabelConsegna.Text, Testo)
        Form.ButtonParla.PerformClick()
        ' Waits up to one second, so the next lookup cannot find the old reading.
        Assert.True(Prima.WaitForExit(1000))
        Dim Seconda As Process = LetturaInCorso(Testo)
        Assert.NotEqual(Prima.Id, Seconda.Id)
        Assert.Contains(Form.LabelConsegna.Text, Testo)
        Form.mnuEsci.PerformClick()
    End Sub

    <Fact>
    Public Sub EsciFermaLaLettura()
        Dim Form As FormEs01 = ApriConLaVoce()
        Form.ButtonParla.PerformClick()
        ' A literal passed ByRef gets a temporary copy, so the text is thrown away.
        Dim Lettura As Process = LetturaInCorso("")
        Form.mnuEsci.PerformClick()
        Assert.True(Lettura.WaitForExit(1000))
        Assert.Null(LetturaInCorso(""))
    End Sub
End Class
