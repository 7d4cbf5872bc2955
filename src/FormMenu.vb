''' <summary>
''' Il menu iniziale: sceglie il livello degli esercizi (QualeEsercizio) e il numero massimo
''' (NumeroMassimo), poi apre FormEs01. Chiudendo il menu il programma termina.
''' </summary>
Public Class FormMenu

    Private Sub FormMenu_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Call ModuloBase.ImpostaForm(Me)
    End Sub

    'il Tag di ogni pulsante contiene il livello degli esercizi
    Private Sub SceltaEsercizio_Click(sender As System.Object, e As System.EventArgs) Handles ButtonCase.Click, ButtonLibro.Click, ButtonLinea.Click, ButtonDadi.Click, ButtonTutti.Click
        ModuloBase.QualeEsercizio = CInt(sender.Tag)
        ModuloBase.NumeroMassimo = CInt(NumericUpDownMassimo.Value)
        FormEs01.Show()
        Me.Hide()
    End Sub
End Class
