<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMenu
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LabelMassimo = New System.Windows.Forms.Label()
        Me.NumericUpDownMassimo = New System.Windows.Forms.NumericUpDown()
        Me.ButtonCase = New System.Windows.Forms.Button()
        Me.ButtonLibro = New System.Windows.Forms.Button()
        Me.ButtonLinea = New System.Windows.Forms.Button()
        Me.ButtonDadi = New System.Windows.Forms.Button()
        Me.ButtonTutti = New System.Windows.Forms.Button()
        CType(Me.NumericUpDownMassimo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelMassimo
        '
        Me.LabelMassimo.AutoSize = True
        Me.LabelMassimo.Location = New System.Drawing.Point(24, 22)
        Me.LabelMassimo.Name = "LabelMassimo"
        Me.LabelMassimo.Text = "Numero massimo:"
        '
        'NumericUpDownMassimo
        '
        Me.NumericUpDownMassimo.Location = New System.Drawing.Point(180, 20)
        Me.NumericUpDownMassimo.Maximum = New Decimal(New Integer() {90, 0, 0, 0})
        Me.NumericUpDownMassimo.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.NumericUpDownMassimo.Name = "NumericUpDownMassimo"
        Me.NumericUpDownMassimo.Size = New System.Drawing.Size(80, 26)
        Me.NumericUpDownMassimo.TabIndex = 0
        Me.NumericUpDownMassimo.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'ButtonCase
        '
        Me.ButtonCase.Location = New System.Drawing.Point(24, 64)
        Me.ButtonCase.Name = "ButtonCase"
        Me.ButtonCase.Size = New System.Drawing.Size(280, 40)
        Me.ButtonCase.TabIndex = 1
        Me.ButtonCase.Tag = "1"
        Me.ButtonCase.Text = "Le case"
        '
        'ButtonLibro
        '
        Me.ButtonLibro.Location = New System.Drawing.Point(24, 112)
        Me.ButtonLibro.Name = "ButtonLibro"
        Me.ButtonLibro.Size = New System.Drawing.Size(280, 40)
        Me.ButtonLibro.TabIndex = 2
        Me.ButtonLibro.Tag = "2"
        Me.ButtonLibro.Text = "Il libro"
        '
        'ButtonLinea
        '
        Me.ButtonLinea.Location = New System.Drawing.Point(24, 160)
        Me.ButtonLinea.Name = "ButtonLinea"
        Me.ButtonLinea.Size = New System.Drawing.Size(280, 40)
        Me.ButtonLinea.TabIndex = 3
        Me.ButtonLinea.Tag = "3"
        Me.ButtonLinea.Text = "La linea dei numeri"
        '
        'ButtonDadi
        '
        Me.ButtonDadi.Location = New System.Drawing.Point(24, 208)
        Me.ButtonDadi.Name = "ButtonDadi"
        Me.ButtonDadi.Size = New System.Drawing.Size(280, 40)
        Me.ButtonDadi.TabIndex = 4
        Me.ButtonDadi.Tag = "4"
        Me.ButtonDadi.Text = "I dadi"
        '
        'ButtonTutti
        '
        Me.ButtonTutti.Location = New System.Drawing.Point(24, 256)
        Me.ButtonTutti.Name = "ButtonTutti"
        Me.ButtonTutti.Size = New System.Drawing.Size(280, 40)
        Me.ButtonTutti.TabIndex = 5
        Me.ButtonTutti.Tag = "5"
        Me.ButtonTutti.Text = "Tutti gli esercizi"
        '
        'FormMenu
        '
        Me.BackColor = System.Drawing.Color.SteelBlue
        Me.ClientSize = New System.Drawing.Size(328, 320)
        Me.Controls.Add(Me.LabelMassimo)
        Me.Controls.Add(Me.NumericUpDownMassimo)
        Me.Controls.Add(Me.ButtonCase)
        Me.Controls.Add(Me.ButtonLibro)
        Me.Controls.Add(Me.ButtonLinea)
        Me.Controls.Add(Me.ButtonDadi)
        Me.Controls.Add(Me.ButtonTutti)
        Me.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FormMenu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.NumericUpDownMassimo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelMassimo As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownMassimo As System.Windows.Forms.NumericUpDown
    Friend WithEvents ButtonCase As System.Windows.Forms.Button
    Friend WithEvents ButtonLibro As System.Windows.Forms.Button
    Friend WithEvents ButtonLinea As System.Windows.Forms.Button
    Friend WithEvents ButtonDadi As System.Windows.Forms.Button
    Friend WithEvents ButtonTutti As System.Windows.Forms.Button

End Class
