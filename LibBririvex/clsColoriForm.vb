''' <summary>
''' Colori di sfondo delle form.
''' </summary>
Public Class clsColoriForm
    Public Enum QualiColori
        Gradiente4
    End Enum

    'dipinge l'area client della form con una sfumatura orizzontale a due colori
    Public Shared Sub SfumaFormOrizzontale(ByVal Colori As QualiColori, ByVal Form As Form, ByVal Grafica As Graphics)
        Dim Area As Rectangle = Form.ClientRectangle
        'una form ridotta a icona non ha area da dipingere
        If Area.Width = 0 Or Area.Height = 0 Then Exit Sub
        Using Pennello As New Drawing2D.LinearGradientBrush(Area, Color.SteelBlue, Color.LightSkyBlue, Drawing2D.LinearGradientMode.Horizontal)
            Grafica.FillRectangle(Pennello, Area)
        End Using
    End Sub
End Class
