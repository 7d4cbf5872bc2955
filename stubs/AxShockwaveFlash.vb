' Sostituto semplice del controllo Flash Player (AxShockwaveFlashObjects), che qui non esiste.
' Non legge nessun filmato: scrive il nome del file del filmato e le variabili impostate da
' quando è stato caricato. Un filmato dei dadi (nome che inizia con "dadi") dopo un secondo
' lancia due dadi da 1 a 6, li mostra e li passa con l'evento FSCommand.
Namespace AxShockwaveFlashObjects
    Public Class _IShockwaveFlashEvents_FSCommandEvent
        Public command As String
        Public args As String

        Public Sub New(ByVal command As String, ByVal args As String)
            Me.command = command
            Me.args = args
        End Sub
    End Class

    Public Delegate Sub _IShockwaveFlashEvents_FSCommandEventHandler(ByVal sender As Object, ByVal e As _IShockwaveFlashEvents_FSCommandEvent)

    Public Class AxShockwaveFlash
        Inherits Control
        Implements ISupportInitialize

        Public Event FSCommand As _IShockwaveFlashEvents_FSCommandEventHandler

        Private mMovie As String = ""
        Private ReadOnly Variabili As New List(Of String)
        Private ReadOnly Dadi As New Random()
        'il filmato dei dadi "suona" per un secondo prima del lancio
        Private WithEvents TimerDadi As New Timer With {.Interval = 1000}

        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw, True)
            BackColor = Color.White
        End Sub

        Public Property OcxState As AxHost.State

        Public Property Movie As String
            Get
                Return mMovie
            End Get
            Set(value As String)
                mMovie = value
                Variabili.Clear()
                TimerDadi.Stop()
                If NomeFilmato().StartsWith("dadi", StringComparison.OrdinalIgnoreCase) Then TimerDadi.Start()
                Invalidate()
            End Set
        End Property

        'il percorso può usare "\" anche dove il separatore è "/"
        Private Function NomeFilmato() As String
            Return mMovie.Substring(mMovie.LastIndexOfAny({"\"c, "/"c}) + 1)
        End Function

        Public Sub SetVariable(ByVal name As String, ByVal value As String)
            Variabili.Add(name & " = " & value)
            Invalidate()
        End Sub

        Private Sub TimerDadi_Tick(sender As Object, e As EventArgs) Handles TimerDadi.Tick
            TimerDadi.Stop()
            Dim Dado1 As Integer = Dadi.Next(1, 7)
            Dim Dado2 As Integer = Dadi.Next(1, 7)
            Variabili.Add("dadi: " & Dado1.ToString & " e " & Dado2.ToString)
            Invalidate()
            RaiseEvent FSCommand(Me, New _IShockwaveFlashEvents_FSCommandEvent(Dado1.ToString, Dado2.ToString))
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim Testo As String = NomeFilmato() & vbLf & vbLf & String.Join("     ", Variabili)
            e.Graphics.DrawString(Testo, Font, Brushes.Black, New RectangleF(10, 10, Width - 20, Height - 20))
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
