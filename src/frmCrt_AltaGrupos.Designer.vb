<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCrt_AltaGrupos
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents ErrorProv As System.Windows.Forms.ErrorProvider
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ctxtClaveGrupo As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents ctxtNombre As ControlTextBoxStringNup.clase_TextBoxStringNup
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents NuevoToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents GuardarToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ErrorProv = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ctxtClaveGrupo = New ControlTextBoxString.clase_TextBoxString()
        Me.ctxtNombre = New ControlTextBoxStringNup.clase_TextBoxStringNup()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.NuevoToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.GuardarToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.PicLogo = New System.Windows.Forms.PictureBox()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 56)
        Me.Label1.Size = New System.Drawing.Size(50, 20)
        Me.Label1.Text = "Grupo"
        '
        'ctxtClaveGrupo
        '
        Me.ctxtClaveGrupo.Location = New System.Drawing.Point(68, 56)
        Me.ctxtClaveGrupo.MaxLength = 3
        Me.ctxtClaveGrupo.Size = New System.Drawing.Size(32, 20)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 86)
        Me.Label2.Size = New System.Drawing.Size(50, 20)
        Me.Label2.Text = "Nombre"
        '
        'ctxtNombre
        '
        Me.ctxtNombre.Location = New System.Drawing.Point(68, 86)
        Me.ctxtNombre.MaxLength = 50
        Me.ctxtNombre.Size = New System.Drawing.Size(240, 20)
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NuevoToolStripButton, Me.GuardarToolStripButton})
        Me.NuevoToolStripButton.Text = "&Nuevo"
        Me.GuardarToolStripButton.Text = "&Guardar"
        '
        'PicLogo
        '
        Me.PicLogo.Location = New System.Drawing.Point(12, 126)
        Me.PicLogo.Size = New System.Drawing.Size(52, 22)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'frmCrt_AltaGrupos
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(321, 160)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.ctxtNombre)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ctxtClaveGrupo)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCrt_AltaGrupos"
        Me.Text = "Alta de grupos"
    End Sub

End Class
