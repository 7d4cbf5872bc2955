' Sostituto semplice della voce SAPI ("SAPI.SpVoice"), che qui non esiste, con il solo membro
' che usa FormVoce: Speak passa il testo a espeak-ng di Debian con una voce italiana.
<Runtime.InteropServices.ProgId("SAPI.SpVoice")>
Public Class SpVoice
    'flag di Speak
    Const SVSFlagsAsync As Integer = 1
    Const SVSFPurgeBeforeSpeak As Integer = 2

    'la lettura in corso
    Private Lettura As Process

    Public Sub Speak(ByVal Text As String, ByVal Flags As Integer)
        If (Flags And SVSFPurgeBeforeSpeak) <> 0 AndAlso Lettura IsNot Nothing AndAlso Not Lettura.HasExited Then
            Lettura.Kill()
            Lettura.WaitForExit()
        End If
        If Text = "" Then Exit Sub
        Lettura = Process.Start(New ProcessStartInfo("espeak-ng", "-v it """ & Text.Replace("""", "\""") & """") With {.UseShellExecute = False})
        If (Flags And SVSFlagsAsync) = 0 Then Lettura.WaitForExit()
    End Sub
End Class
