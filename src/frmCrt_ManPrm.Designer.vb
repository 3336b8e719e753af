<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCrt_ManPrm
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCrt_ManPrm))
        Me.cmbDefOpc = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.PicLogo = New System.Windows.Forms.PictureBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.GuardarToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.CompraToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ProgrmarToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmbDefOpc
        '
        Me.cmbDefOpc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDefOpc.ForeColor = System.Drawing.Color.Red
        Me.cmbDefOpc.FormattingEnabled = True
        Me.cmbDefOpc.Items.AddRange(New Object() {"Cargar importe", "Cargar diferencia"})
        Me.cmbDefOpc.Location = New System.Drawing.Point(157, 70)
        Me.cmbDefOpc.Name = "cmbDefOpc"
        Me.cmbDefOpc.Size = New System.Drawing.Size(108, 21)
        Me.cmbDefOpc.TabIndex = 116
        Me.ToolTip1.SetToolTip(Me.cmbDefOpc, "Opción para compra automática.")
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(14, 70)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(143, 20)
        Me.Label1.TabIndex = 117
        Me.Label1.Text = "Opción compra automática"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'imlToolBar
        '
        Me.imlToolBar.ImageStream = CType(resources.GetObject("imlToolBar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlToolBar.TransparentColor = System.Drawing.Color.Transparent
        Me.imlToolBar.Images.SetKeyName(0, "")
        Me.imlToolBar.Images.SetKeyName(1, "")
        Me.imlToolBar.Images.SetKeyName(2, "")
        Me.imlToolBar.Images.SetKeyName(3, "")
        Me.imlToolBar.Images.SetKeyName(4, "")
        Me.imlToolBar.Images.SetKeyName(5, "")
        Me.imlToolBar.Images.SetKeyName(6, "")
        Me.imlToolBar.Images.SetKeyName(7, "")
        Me.imlToolBar.Images.SetKeyName(8, "")
        Me.imlToolBar.Images.SetKeyName(9, "")
        Me.imlToolBar.Images.SetKeyName(10, "TarjetaDeRegalo.png")
        Me.imlToolBar.Images.SetKeyName(11, "TIMER01.ICO")
        Me.imlToolBar.Images.SetKeyName(12, "GROUP.BMP")
        Me.imlToolBar.Images.SetKeyName(13, "Print.png")
        Me.imlToolBar.Images.SetKeyName(14, "PRINT.BMP")
        '
        'PicLogo
        '
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(12, 178)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(52, 22)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 212
        Me.PicLogo.TabStop = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(22, 22)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GuardarToolStripButton, Me.CompraToolStripButton1, Me.ProgrmarToolStripButton2})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(280, 44)
        Me.ToolStrip1.TabIndex = 213
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'GuardarToolStripButton
        '
        Me.GuardarToolStripButton.Image = CType(resources.GetObject("GuardarToolStripButton.Image"), System.Drawing.Image)
        Me.GuardarToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GuardarToolStripButton.Name = "GuardarToolStripButton"
        Me.GuardarToolStripButton.Size = New System.Drawing.Size(53, 41)
        Me.GuardarToolStripButton.Text = "&Guardar"
        Me.GuardarToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'CompraToolStripButton1
        '
        Me.CompraToolStripButton1.Image = CType(resources.GetObject("CompraToolStripButton1.Image"), System.Drawing.Image)
        Me.CompraToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CompraToolStripButton1.Name = "CompraToolStripButton1"
        Me.CompraToolStripButton1.Size = New System.Drawing.Size(54, 41)
        Me.CompraToolStripButton1.Text = "&Compra"
        Me.CompraToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.CompraToolStripButton1.ToolTipText = "Compra automática manual"
        '
        'ProgrmarToolStripButton2
        '
        Me.ProgrmarToolStripButton2.Image = CType(resources.GetObject("ProgrmarToolStripButton2.Image"), System.Drawing.Image)
        Me.ProgrmarToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ProgrmarToolStripButton2.Name = "ProgrmarToolStripButton2"
        Me.ProgrmarToolStripButton2.Size = New System.Drawing.Size(67, 41)
        Me.ProgrmarToolStripButton2.Text = "&Programar"
        Me.ProgrmarToolStripButton2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ProgrmarToolStripButton2.ToolTipText = "Programar compra automática"
        '
        'frmCrt_ManPrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(280, 212)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbDefOpc)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCrt_ManPrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Certificados Pdv - Parámetros"
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmbDefOpc As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents GuardarToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents CompraToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ProgrmarToolStripButton2 As System.Windows.Forms.ToolStripButton
End Class
