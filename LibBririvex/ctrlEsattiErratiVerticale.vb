''' <summary>
''' Il conteggio delle risposte: una faccia in alto e sotto le due etichette
''' "StringaEsatti: n" e "StringaErrati: m".
''' </summary>
Public Class ctrlEsattiErratiVerticale
    Inherits UserControl

    'numero delle risposte esatte ed errate
    Private Esatti As Integer = 0
    ''' <summary>
    ''' Both counters only grow through Esatto and Errato, and they go back to zero only in Azzera;
    ''' QuantiEsatti and QuantiErrati expose them read-only.
    ''' </summary>
    Private Errati As Integer = 0

    'le immagini della faccia per la risposta esatta e per quella errata
    Private ImmagineSi As Image
    ''' <summary>
    ''' Both images stay Nothing until ImpostaImmagini runs, so before that Esatto and Errato still
    ''' count but show no face.
    ''' </summary>
    Private ImmagineNo As Image

    ''' <summary>
    ''' Zoom keeps the image's proportions inside the 90-pixel strip at the top.
    ''' </summary>
    Private ReadOnly Faccia As New PictureBox With {.Dock = DockStyle.Top, .Height = 90, _
        .SizeMode = PictureBoxSizeMode.Zoom, .BackColor = Color.Transparent}
    Private ReadOnly LabelEsatti As New Label With {.Dock = DockStyle.Top, .Height = 28, _
        .TextAlign = ContentAlignment.MiddleCenter, .BackColor = Color.Transparent}
    Private ReadOnly LabelErrati As New Label With {.Dock = DockStyle.Top, .Height = 28, _
        .TextAlign = ContentAlignment.MiddleCenter, .BackColor = Color.Transparent}

    ''' <summary>
    ''' Label prefixes; each setter below rewrites the labels at once, so a change shows without
    ''' waiting for the next answer.
    ''' </summary>
    Private mStringaEsatti As String = "Esatti"
    Private mStringaErrati As String = "Errati"
    Private mDimensioneFont As Integer = 10

    Public Sub New()
        'con Dock = Top l'ultimo controllo aggiunto sta più in alto
        Controls.Add(LabelErrati)
        Controls.Add(LabelEsatti)
        Controls.Add(Faccia)
        ' Goes through the setter, not the field, so both labels start with a Font of the
        ' control's family at this size.
        DimensioneFont = mDimensioneFont
        ' Shows "Esatti: 0" and "Errati: 0" before any answer is given.
        Aggiorna()
    End Sub

    Public Property StringaEsatti As String
        Get
            Return mStringaEsatti
        End Get
        Set(value As String)
            mStringaEsatti = value
            Aggiorna()
        End Set
    End Property

    Public Property StringaErrati As String
        Get
            Return mStringaErrati
        End Get
        Set(value As String)
            mStringaErrati = value
            Aggiorna()
        End Set
    End Property

    ''' <summary>
    ''' The getter reads only LabelEsatti, which is enough because the setter always gives both
    ''' labels the same colour.
    ''' </summary>
    Public Property ColoreEtichette As Color
        Get
            Return LabelEsatti.ForeColor
        End Get
        Set(value As Color)
            LabelEsatti.ForeColor = value
            LabelErrati.ForeColor = value
        End Set
    End Property

    Public Property DimensioneFont As Integer
        Get
            Return mDimensioneFont
        End Get
        Set(value As Integer)
            mDimensioneFont = value
            LabelEsatti.Font = New Font(Font.FontFamily, value)
            ' LabelErrati shares the very Font object just built, so the two labels cannot differ
            ' in size.
            LabelErrati.Font = LabelEsatti.Font
        End Set
    End Property

    Public ReadOnly Property QuantiEsatti As Integer
        Get
            Return Esatti
        End Get
    End Property

    Public ReadOnly Property QuantiErrati As Integer
        Get
            Return Errati
        End Get
    End Property

    'i percorsi relativi sono nella cartella del programma
    Public Sub ImpostaImmagini(ByVal ImmagineEsatto As String, ByVal ImmagineErrato As String)
        ' Path.Combine returns the second path unchanged when it is absolute, so absolute paths
        ' work too; a missing file makes Image.FromFile throw.
        ImmagineSi = Image.FromFile(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, ImmagineEsatto))
        ImmagineNo = Image.FromFile(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, ImmagineErrato))
    End Sub

    Public Sub Esatto()
        ' The face always follows the latest answer until NessunaFaccia or Azzera clears it.
        Esatti = Esatti + 1
        Faccia.Image = ImmagineSi
        Aggiorna()
    End Sub

    Public Sub Errato()
        Errati = Errati + 1
        Faccia.Image = ImmagineNo
        Aggiorna()
    End Sub

    ''' <summary>
    ''' Clears only the image; counters and labels keep their values.
    ''' </summary>
    Public Sub NessunaFaccia()
        Faccia.Image = Nothing
    End Sub

    Public Sub Azzera()
        Esatti = 0
        Errati = 0
        NessunaFaccia()
        Aggiorna()
    End Sub

    ''' <summary>
    ''' Label text is written only here, as prefix, colon, space and count, e.g. "Esatti" with 3
    ''' answers gives "Esatti: 3".
    ''' </summary>
    Private Sub Aggiorna()
        LabelEsatti.Text = mStringaEsatti & ": " & Esatti.ToString
        LabelErrati.Text = mStringaErrati & ": " & Errati.ToString
    End Sub
End Class
