''' <summary>
''' La sintesi vocale, usata attraverso l'istanza predefinita: Parla legge un testo con la voce
''' SAPI, InterrompiLettura ferma la lettura in corso.
''' </summary>
Public Class FormVoce
    Inherits Form

    'flag di SpVoice.Speak
    Const SVSFlagsAsync As Integer = 1
    Const SVSFPurgeBeforeSpeak As Integer = 2

    'la voce, creata alla prima lettura
    Private Voce As Object

    Public Sub Parla(ByVal Testo As String)
        If Voce Is Nothing Then Voce = CreateObject("SAPI.SpVoice")
        'legge senza attendere la fine della lettura
        Voce.Speak(Testo, SVSFlagsAsync)
    End Sub

    Public Sub InterrompiLettura()
        'se non è mai stato letto nulla non c'è niente da fermare
        If Voce Is Nothing Then Exit Sub
        Voce.Speak("", SVSFPurgeBeforeSpeak)
    End Sub
End Class
