' Sostituto del componente di terze parti FengariSystem.Windows.Forms.WinFormResizer, che qui
' non si può avere: quando la form Target si carica, la scala con i suoi controlli dalle
' dimensioni dello schermo di riferimento a quelle dello schermo attuale.
Namespace FengariSystem.Windows.Forms
    Public Class WinFormResizer
        Inherits Component
        Implements ISupportInitialize

        Private mTarget As Form

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        Public Property Name As String
        Public Property ReferenceDpi As Integer
        Public Property ReferenceWidth As Integer
        Public Property ReferenceHeight As Integer
        Public Property SaveTargetBounds As Boolean

        Public Property Target As Form
            Get
                Return mTarget
            End Get
            Set(value As Form)
                If mTarget IsNot Nothing Then RemoveHandler mTarget.Load, AddressOf Target_Load
                mTarget = value
                If mTarget IsNot Nothing Then AddHandler mTarget.Load, AddressOf Target_Load
            End Set
        End Property

        Private Sub Target_Load(sender As Object, e As EventArgs)
            Dim Schermo As Rectangle = Screen.FromControl(mTarget).Bounds
            mTarget.Scale(New SizeF(CSng(Schermo.Width / ReferenceWidth), CSng(Schermo.Height / ReferenceHeight)))
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
