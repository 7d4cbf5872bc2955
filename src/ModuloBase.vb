''' <summary>
''' Dati e procedure comuni a tutte le form: il livello scelto nel menu, il numero massimo degli
''' esercizi, il titolo delle form, il carattere della consegna e i suoni di risposta.
''' </summary>
Module ModuloBase
    'livello scelto nel menu: 1 case, 2 libro, 3 linea dei numeri, 4 dadi, 5 tutti
    Public QualeEsercizio As Integer = 1

    'numero più grande usato negli esercizi
    Public NumeroMassimo As Integer = 20

    'il titolo della form è quello del programma
    Public Sub ImpostaForm(ByVal Form As Form)
        Form.Text = My.Application.Info.Title
    End Sub

    'carattere Tahoma della dimensione richiesta, corsivo se impostato
    Public Function CreaFont(ByVal Dimensione As Integer) As Font
        If My.Settings.MinuscoloMaiuscoloCorsivo = 2 Then
            Return New Font("Tahoma", Dimensione, FontStyle.Italic)
        End If
        Return New Font("Tahoma", Dimensione)
    End Function

    'suono di risposta esatta
    Public Sub SuonoSi()
        Media.SystemSounds.Asterisk.Play()
    End Sub

    'suono di risposta errata
    Public Sub SuonoNo()
        Media.SystemSounds.Hand.Play()
    End Sub
End Module
