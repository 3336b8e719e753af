<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated(), _
    System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Naming", "CA1726")> _
Partial Class btnOrd
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents ErrorProv As System.Windows.Forms.ErrorProvider
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ctxtNombre As ControlTextBoxStringNup.clase_TextBoxStringNup
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txtClaveVip As System.Windows.Forms.TextBox
    Friend WithEvents ctxtClaveGrupo As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblGrupo As System.Windows.Forms.Label
    Friend WithEvents dtpFechaAlta As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents mnuVip As System.Windows.Forms.MenuItem
    Friend WithEvents cmnVip As System.Windows.Forms.ContextMenu
    Friend WithEvents lblDias As System.Windows.Forms.Label
    Friend WithEvents cmnConGrupo As System.Windows.Forms.MenuItem
    Friend WithEvents cmnGpo As System.Windows.Forms.ContextMenu
    Friend WithEvents lblReg As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents grdCli As System.Windows.Forms.DataGrid
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents Cve As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Nombre As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ctxtEmail As ControlTextBoxStringNup.clase_TextBoxStringNup
    Friend WithEvents ImportarCert As System.Windows.Forms.ToolBarButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtNip As ControlTextBoxStringNup.clase_TextBoxStringNup
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtImp As System.Windows.Forms.TextBox
    Friend WithEvents chkImpTod As System.Windows.Forms.CheckBox
    Friend WithEvents CrearQRC As System.Windows.Forms.ToolBarButton
    Friend WithEvents CrearQr As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents chkComAut As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents nudMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnAltAut As System.Windows.Forms.Button
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents NuevoToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents GuardarToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents CortarToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EnviarToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents CrearToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ImportarToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents cmnAltaGrupo As System.Windows.Forms.MenuItem

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(btnOrd))
        Me.cmnConGrupo = New System.Windows.Forms.MenuItem()
        Me.cmnGpo = New System.Windows.Forms.ContextMenu()
        Me.cmnAltaGrupo = New System.Windows.Forms.MenuItem()
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.ErrorProv = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.mnuVip = New System.Windows.Forms.MenuItem()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chkComAut = New System.Windows.Forms.CheckBox()
        Me.txtImp = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtNip = New ControlTextBoxStringNup.clase_TextBoxStringNup()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ctxtEmail = New ControlTextBoxStringNup.clase_TextBoxStringNup()
        Me.chkImpTod = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblDias = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblGrupo = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ctxtClaveGrupo = New ControlTextBoxString.clase_TextBoxString()
        Me.ctxtNombre = New ControlTextBoxStringNup.clase_TextBoxStringNup()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtClaveVip = New System.Windows.Forms.TextBox()
        Me.cmnVip = New System.Windows.Forms.ContextMenu()
        Me.dtpFechaAlta = New System.Windows.Forms.DateTimePicker()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblReg = New System.Windows.Forms.Label()
        Me.nudMax = New System.Windows.Forms.NumericUpDown()
        Me.btnAltAut = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.grdCli = New System.Windows.Forms.DataGrid()
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle()
        Me.Cve = New DataGridTextBoxColumnNoActiveCell()
        Me.Nombre = New DataGridTextBoxColumnNoActiveCell()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.NuevoToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.GuardarToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.CortarToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.EnviarToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.CrearToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ImportarToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.PicLogo = New System.Windows.Forms.PictureBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.nudMax, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.grdCli, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmnConGrupo
        '
        Me.cmnConGrupo.Index = 0
        Me.cmnConGrupo.Text = "Consultar grupos"
        '
        'cmnGpo
        '
        Me.cmnGpo.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cmnConGrupo, Me.cmnAltaGrupo})
        '
        'cmnAltaGrupo
        '
        Me.cmnAltaGrupo.Index = 1
        Me.cmnAltaGrupo.Text = "Alta de grupos"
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
        Me.imlToolBar.Images.SetKeyName(11, "QRCode.jpg")
        Me.imlToolBar.Images.SetKeyName(12, "EMAIL1.ICO")
        Me.imlToolBar.Images.SetKeyName(13, "MAIL01A.ICO")
        '
        'ErrorProv
        '
        Me.ErrorProv.ContainerControl = Me
        '
        'mnuVip
        '
        Me.mnuVip.Index = 0
        Me.mnuVip.Text = "Consultar certificados"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Controls.Add(Me.txtNip)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.ctxtEmail)
        Me.GroupBox2.Controls.Add(Me.chkImpTod)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.lblDias)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.lblGrupo)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.ctxtClaveGrupo)
        Me.GroupBox2.Controls.Add(Me.ctxtNombre)
        Me.GroupBox2.Controls.Add(Me.Label25)
        Me.GroupBox2.Controls.Add(Me.Label26)
        Me.GroupBox2.Controls.Add(Me.txtClaveVip)
        Me.GroupBox2.Controls.Add(Me.dtpFechaAlta)
        Me.GroupBox2.Location = New System.Drawing.Point(9, 47)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(394, 515)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(119, 197)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(84, 16)
        Me.Label5.TabIndex = 113
        Me.Label5.Text = "Antigüedad"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkComAut)
        Me.GroupBox3.Controls.Add(Me.txtImp)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.ForeColor = System.Drawing.Color.Red
        Me.GroupBox3.Location = New System.Drawing.Point(14, 256)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(374, 49)
        Me.GroupBox3.TabIndex = 112
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Sólo para compra automática"
        '
        'chkComAut
        '
        Me.chkComAut.AutoSize = True
        Me.chkComAut.ForeColor = System.Drawing.Color.Black
        Me.chkComAut.Location = New System.Drawing.Point(6, 22)
        Me.chkComAut.Name = "chkComAut"
        Me.chkComAut.Size = New System.Drawing.Size(117, 17)
        Me.chkComAut.TabIndex = 109
        Me.chkComAut.Text = "Compra automática"
        Me.ToolTip1.SetToolTip(Me.chkComAut, "Certificado para compra automática")
        Me.chkComAut.UseVisualStyleBackColor = True
        '
        'txtImp
        '
        Me.txtImp.Location = New System.Drawing.Point(213, 19)
        Me.txtImp.MaxLength = 10
        Me.txtImp.Name = "txtImp"
        Me.txtImp.Size = New System.Drawing.Size(59, 20)
        Me.txtImp.TabIndex = 6
        Me.txtImp.Text = "999999.99"
        Me.txtImp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtImp, "Importe a registrar")
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(159, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(51, 20)
        Me.Label3.TabIndex = 109
        Me.Label3.Text = "Importe"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNip
        '
        Me.txtNip.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.txtNip.Location = New System.Drawing.Point(312, 215)
        Me.txtNip.MaxLength = 4
        Me.txtNip.Name = "txtNip"
        Me.txtNip.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtNip.Size = New System.Drawing.Size(47, 20)
        Me.txtNip.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txtNip, "Nip")
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(309, 199)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 16)
        Me.Label4.TabIndex = 111
        Me.Label4.Text = "NIP"
        '
        'ctxtEmail
        '
        Me.ctxtEmail.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.ctxtEmail.Location = New System.Drawing.Point(14, 126)
        Me.ctxtEmail.MaxLength = 80
        Me.ctxtEmail.Name = "ctxtEmail"
        Me.ctxtEmail.Size = New System.Drawing.Size(345, 20)
        Me.ctxtEmail.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.ctxtEmail, "Correo electrónico")
        '
        'chkImpTod
        '
        Me.chkImpTod.AutoSize = True
        Me.chkImpTod.ForeColor = System.Drawing.Color.Red
        Me.chkImpTod.Location = New System.Drawing.Point(20, 327)
        Me.chkImpTod.Name = "chkImpTod"
        Me.chkImpTod.Size = New System.Drawing.Size(222, 17)
        Me.chkImpTod.TabIndex = 108
        Me.chkImpTod.Text = "Importar certificados de cualquier longitud"
        Me.chkImpTod.UseVisualStyleBackColor = True
        Me.chkImpTod.Visible = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(11, 108)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 16)
        Me.Label2.TabIndex = 108
        Me.Label2.Text = "E-mail"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(11, 197)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 16)
        Me.Label1.TabIndex = 107
        Me.Label1.Text = "Fecha alta"
        '
        'lblDias
        '
        Me.lblDias.ForeColor = System.Drawing.Color.DimGray
        Me.lblDias.Location = New System.Drawing.Point(116, 215)
        Me.lblDias.Name = "lblDias"
        Me.lblDias.Size = New System.Drawing.Size(47, 20)
        Me.lblDias.TabIndex = 106
        Me.lblDias.Text = "1"
        Me.lblDias.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblDias, "Días de antigüedad")
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(162, 215)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 20)
        Me.Label6.TabIndex = 105
        Me.Label6.Text = "Días"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label6, "Días")
        '
        'lblGrupo
        '
        Me.lblGrupo.ForeColor = System.Drawing.Color.DimGray
        Me.lblGrupo.Location = New System.Drawing.Point(50, 171)
        Me.lblGrupo.Name = "lblGrupo"
        Me.lblGrupo.Size = New System.Drawing.Size(309, 20)
        Me.lblGrupo.TabIndex = 73
        Me.lblGrupo.Text = "GRUPO"
        Me.lblGrupo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblGrupo, "Nombre del grupo")
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(11, 153)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(62, 20)
        Me.Label7.TabIndex = 70
        Me.Label7.Text = "Grupo"
        '
        'ctxtClaveGrupo
        '
        Me.ctxtClaveGrupo.ContextMenu = Me.cmnGpo
        Me.ctxtClaveGrupo.Location = New System.Drawing.Point(14, 171)
        Me.ctxtClaveGrupo.MaxLength = 3
        Me.ctxtClaveGrupo.Name = "ctxtClaveGrupo"
        Me.ctxtClaveGrupo.Size = New System.Drawing.Size(32, 20)
        Me.ctxtClaveGrupo.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.ctxtClaveGrupo, "Grupo")
        '
        'ctxtNombre
        '
        Me.ctxtNombre.Location = New System.Drawing.Point(14, 81)
        Me.ctxtNombre.MaxLength = 80
        Me.ctxtNombre.Name = "ctxtNombre"
        Me.ctxtNombre.Size = New System.Drawing.Size(345, 20)
        Me.ctxtNombre.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.ctxtNombre, "Nombre del cliente Vip o Certificado")
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(11, 63)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(62, 16)
        Me.Label25.TabIndex = 30
        Me.Label25.Text = "Nombre"
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(11, 18)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(62, 16)
        Me.Label26.TabIndex = 29
        Me.Label26.Text = "Cetificado"
        Me.ToolTip1.SetToolTip(Me.Label26, "Número")
        '
        'txtClaveVip
        '
        Me.txtClaveVip.ContextMenu = Me.cmnVip
        Me.txtClaveVip.Location = New System.Drawing.Point(14, 36)
        Me.txtClaveVip.MaxLength = 40
        Me.txtClaveVip.Name = "txtClaveVip"
        Me.txtClaveVip.Size = New System.Drawing.Size(107, 20)
        Me.txtClaveVip.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtClaveVip, "Clave de cliente Vip")
        '
        'cmnVip
        '
        Me.cmnVip.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuVip})
        '
        'dtpFechaAlta
        '
        Me.dtpFechaAlta.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFechaAlta.Location = New System.Drawing.Point(14, 215)
        Me.dtpFechaAlta.Name = "dtpFechaAlta"
        Me.dtpFechaAlta.Size = New System.Drawing.Size(88, 20)
        Me.dtpFechaAlta.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.dtpFechaAlta, "Fecha de alta")
        Me.dtpFechaAlta.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'lblReg
        '
        Me.lblReg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblReg.Location = New System.Drawing.Point(796, 565)
        Me.lblReg.Name = "lblReg"
        Me.lblReg.Size = New System.Drawing.Size(40, 16)
        Me.lblReg.TabIndex = 107
        Me.lblReg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblReg, "Registros")
        '
        'nudMax
        '
        Me.nudMax.Location = New System.Drawing.Point(6, 15)
        Me.nudMax.Name = "nudMax"
        Me.nudMax.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.nudMax.Size = New System.Drawing.Size(41, 20)
        Me.nudMax.TabIndex = 149
        Me.nudMax.Visible = False
        Me.ToolTip1.SetToolTip(Me.nudMax, "Certificados")
        Me.nudMax.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'btnAltAut
        '
        Me.btnAltAut.BackgroundImage = CType(resources.GetObject("btnAltAut.BackgroundImage"), System.Drawing.Image)
        Me.btnAltAut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnAltAut.Location = New System.Drawing.Point(53, 10)
        Me.btnAltAut.Name = "btnAltAut"
        Me.btnAltAut.Size = New System.Drawing.Size(48, 30)
        Me.btnAltAut.TabIndex = 150
        Me.btnAltAut.Text = "Alta"
        Me.ToolTip1.SetToolTip(Me.btnAltAut, "Alta automática de certificados")
        Me.btnAltAut.UseVisualStyleBackColor = True
        Me.btnAltAut.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.grdCli)
        Me.GroupBox1.Location = New System.Drawing.Point(408, 47)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(440, 515)
        Me.GroupBox1.TabIndex = 79
        Me.GroupBox1.TabStop = False
        '
        'grdCli
        '
        Me.grdCli.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdCli.CaptionForeColor = System.Drawing.Color.White
        Me.grdCli.CaptionVisible = False
        Me.grdCli.DataMember = ""
        Me.grdCli.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdCli.Location = New System.Drawing.Point(8, 13)
        Me.grdCli.Name = "grdCli"
        Me.grdCli.ReadOnly = True
        Me.grdCli.Size = New System.Drawing.Size(423, 496)
        Me.grdCli.TabIndex = 57
        Me.grdCli.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.AlternatingBackColor = System.Drawing.SystemColors.InactiveBorder
        Me.DataGridTableStyle1.DataGrid = Me.grdCli
        Me.DataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.Cve, Me.Nombre})
        Me.DataGridTableStyle1.HeaderBackColor = System.Drawing.Color.DodgerBlue
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.Window
        Me.DataGridTableStyle1.MappingName = "tabCli"
        Me.DataGridTableStyle1.ReadOnly = True
        Me.DataGridTableStyle1.RowHeadersVisible = False
        '
        'Cve
        '
        Me.Cve.Format = ""
        Me.Cve.FormatInfo = Nothing
        Me.Cve.HeaderText = "  Certificado"
        Me.Cve.MappingName = "aCve"
        Me.Cve.NullText = ""
        Me.Cve.ReadOnly = True
        Me.Cve.Width = 110
        '
        'Nombre
        '
        Me.Nombre.Format = ""
        Me.Nombre.FormatInfo = Nothing
        Me.Nombre.HeaderText = "Nombre del cliente"
        Me.Nombre.MappingName = "aNom"
        Me.Nombre.NullText = ""
        Me.Nombre.ReadOnly = True
        Me.Nombre.Width = 298
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(22, 22)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NuevoToolStripButton, Me.GuardarToolStripButton, Me.CortarToolStripButton, Me.ToolStripSeparator3, Me.EnviarToolStripButton, Me.CrearToolStripButton, Me.ImportarToolStripButton1})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(855, 44)
        Me.ToolStrip1.TabIndex = 159
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'NuevoToolStripButton
        '
        Me.NuevoToolStripButton.Image = CType(resources.GetObject("NuevoToolStripButton.Image"), System.Drawing.Image)
        Me.NuevoToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NuevoToolStripButton.Name = "NuevoToolStripButton"
        Me.NuevoToolStripButton.Size = New System.Drawing.Size(46, 41)
        Me.NuevoToolStripButton.Text = "&Nuevo"
        Me.NuevoToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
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
        'CortarToolStripButton
        '
        Me.CortarToolStripButton.Image = CType(resources.GetObject("CortarToolStripButton.Image"), System.Drawing.Image)
        Me.CortarToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CortarToolStripButton.Name = "CortarToolStripButton"
        Me.CortarToolStripButton.Size = New System.Drawing.Size(43, 41)
        Me.CortarToolStripButton.Text = "&Borrar"
        Me.CortarToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 44)
        '
        'EnviarToolStripButton
        '
        Me.EnviarToolStripButton.Image = CType(resources.GetObject("EnviarToolStripButton.Image"), System.Drawing.Image)
        Me.EnviarToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.EnviarToolStripButton.Name = "EnviarToolStripButton"
        Me.EnviarToolStripButton.Size = New System.Drawing.Size(43, 41)
        Me.EnviarToolStripButton.Text = "&Enviar"
        Me.EnviarToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.EnviarToolStripButton.ToolTipText = "Enviar QRCode por correo electrónico"
        '
        'CrearToolStripButton
        '
        Me.CrearToolStripButton.Image = CType(resources.GetObject("CrearToolStripButton.Image"), System.Drawing.Image)
        Me.CrearToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CrearToolStripButton.Name = "CrearToolStripButton"
        Me.CrearToolStripButton.Size = New System.Drawing.Size(39, 41)
        Me.CrearToolStripButton.Text = "&Crear"
        Me.CrearToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.CrearToolStripButton.ToolTipText = "Crear nuevo certificado"
        '
        'ImportarToolStripButton1
        '
        Me.ImportarToolStripButton1.Image = CType(resources.GetObject("ImportarToolStripButton1.Image"), System.Drawing.Image)
        Me.ImportarToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ImportarToolStripButton1.Name = "ImportarToolStripButton1"
        Me.ImportarToolStripButton1.Size = New System.Drawing.Size(57, 41)
        Me.ImportarToolStripButton1.Text = "Importar"
        Me.ImportarToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ImportarToolStripButton1.ToolTipText = "Importar certificados"
        Me.ImportarToolStripButton1.Visible = False
        '
        'PicLogo
        '
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(12, 613)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(52, 22)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 198
        Me.PicLogo.TabStop = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.nudMax)
        Me.GroupBox4.Controls.Add(Me.btnAltAut)
        Me.GroupBox4.Location = New System.Drawing.Point(416, 568)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(107, 47)
        Me.GroupBox4.TabIndex = 199
        Me.GroupBox4.TabStop = False
        '
        'btnOrd
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(855, 647)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.lblReg)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "btnOrd"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Certificados - Alta de certificados"
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.nudMax, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.grdCli, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
