Imports System.Data.SqlClient
Imports System.IO
Imports System.ComponentModel

Public Class btnOrd
    Inherits System.Windows.Forms.Form

    Dim claExhibeLogo As New claseExhibeLogo

    'Define objetos
    Dim cnnBDCli As New SqlClient.SqlConnection
    ''' <summary>
    ''' cnnBDGpo serves only Leer_Grupo, cnnBDCdx only Leer_Cardex, and cnnBDFol the folio routines.
    ''' cnnBDCli above is shared by the single-record routines and by the batch loops. The
    ''' single-record routines open and close it each time; the import and automatic-alta loops keep
    ''' it open for the whole run.
    ''' </summary>
    Dim cnnBDGpo As New SqlClient.SqlConnection
    Dim cnnBDCdx As New SqlClient.SqlConnection
    Dim cnnBDFol As New SqlClient.SqlConnection

    'Clientes
    Private dapCli As New SqlClient.SqlDataAdapter
    Private cmdCli As New SqlClient.SqlCommand
    Private darCli As SqlClient.SqlDataReader
    ''' <summary>
    ''' davCli is the grid's data source; grdCli_MouseClick indexes it by the grid's current row to
    ''' get the certificate key.
    ''' </summary>
    Private davCli As New DataView
    Private datCli As New DataTable
    Private dasCli As New DataSet

    Private strCli As String

    'Grupos
    Private dapGpo As New SqlClient.SqlDataAdapter
    Private darGpo As SqlClient.SqlDataReader
    Private cmdGpo As New SqlClient.SqlCommand

    Private strGpo As String

    'Cardex
    Private dapCdx As New SqlClient.SqlDataAdapter
    Private cmdCdx As New SqlClient.SqlCommand
    Private darCdx As SqlClient.SqlDataReader
    Private dasCdx As New DataSet

    Private strCdx As String

    ''' <summary>
    ''' strDatos holds the SQL text that Actualiza_datos or Actualiza_datos2 executes, so callers
    ''' must set it immediately before each call.
    ''' </summary>
    Private strDatos As String
    Private cmdDatos As New SqlClient.SqlCommand

    Private strFol As String
    Private cmdFol As New SqlClient.SqlCommand

    ''' <summary>
    ''' bolExiste is set only by Leer_Cardex: True when the on-screen certificate has at least one
    ''' CerCdx row, which blocks deletion.
    ''' </summary>
    Private bolExiste As Boolean

    'Forms
    Dim frmConCliente As New frmCrt_ConsultaCertificados
    Dim frmConGrupo As New frmCrt_ConsultaGrupos
    Dim frmAltaGrupo As New frmCrt_AltaGrupos

    'Declara otras variables
    Dim strClaveEstado As String
    Dim strFecNacg As String
    Dim strFecAltg As String
    Dim strSexo As String
    Dim strEdoCivil As String
    Dim strStatus As String

    ''' <summary>
    ''' bolExisteVip is set by Leer_Cliente and Leer_Cliente2. Proceso_grabar chooses UPDATE or
    ''' INSERT from it, so it must reflect the key currently on screen.
    ''' </summary>
    Dim bolExisteVip As Boolean
    Dim bolExistCiu As Boolean
    Dim bolExisteEdo As Boolean
    Dim bolExisteGpo As Boolean
    Dim bolPsw As Boolean
    Dim bolExisteCiudad As Boolean

    Dim intMensaje As Integer
    Dim Respuesta As Object
    ''' <summary>
    ''' bolError is set by Actualiza_datos2 and Genera_Folio2 but never cleared by them; batch
    ''' callers reset it before each unit of work and test it after.
    ''' </summary>
    Dim bolError As Boolean
    Dim intI As Integer

    Dim strTemporal As String
    Dim strGrupo As String

    ''' <summary>
    ''' Msg_Error fills indices 0 to 7 at load; the remaining slots stay Nothing.
    ''' </summary>
    Dim MsgErr(10) As String

    Dim strTipoC As String

    Dim strNom As String
    Dim strDom As String
    Dim strCol As String
    Dim strCp As String
    Dim strCiu As String
    Dim strEdo As String
    Dim strTel As String
    Dim strCel As String
    Dim strEma As String
    Dim strGpoX As String
    Dim strTarj As String
    Dim strEmail As String

    'Variables para importación de certificados
    Dim opfExplorador As New OpenFileDialog
    Dim stmRuta As Stream
    ''' <summary>
    ''' intErr counts lines written to the error report, intKont counts lines of the input file, and
    ''' intAlt counts rows accepted by Registrar_Cardex.
    ''' </summary>
    Dim intErr As Integer
    Dim intKont As Integer
    Dim intAlt As Integer
    Dim strTxt As String
    Dim strLinea As String
    Dim strArch As String
    Dim strPf As String
    Dim strMsg As String
    Dim strLinea2 As String

    ''' <summary>
    ''' Mid(CurDir, 1, 2) takes the drive part of the current directory, e.g. "D:" from "D:\Apps",
    ''' so these paths sit on the same drive as the working folder.
    ''' </summary>
    Dim strPathDocs As String = Mid(CurDir, 1, 2) + "\SierraDocs\Pdv\Archivos\"
    Dim strPathArchErr As String = Mid(CurDir, 1, 2) + "\SierraDocs\Pdv\CertificadosErr.txt"
    Dim strPathErr As String = Mid(CurDir, 1, 2) + "\SierraDocs\Pdv\"

    Dim proLoc As New Process
    ''' <summary>
    ''' Appended to strPf in Exhibe_Errores to locate the editor that opens the error report.
    ''' </summary>
    Dim strDirUti As String = "\Utilerias SIERRA"

    Dim strCon As String
    Dim strNumCer As String
    Dim strFechaG As String
    Dim strPsw As String
    Dim strImp As String
    Dim strNip As String
    Dim strCodBar As String
    Dim strNomCer As String

    ''' <summary>
    ''' Only decImp1 decides whether a cardex row is written during import; decImp2 to decImp4 are
    ''' parsed with a 0 fallback.
    ''' </summary>
    Dim decImp1 As Decimal
    Dim decImp2 As Decimal
    Dim decImp3 As Decimal
    Dim decImp4 As Decimal
    Dim decImp As Decimal
    Dim datFec As Date

    'Variables para envío de email
    Dim bolInter As Boolean
    ''' <summary>
    ''' bolInter becomes True only after SmtpClient.Send returns and gates the audit entry; bolEmail
    ''' records whether the QR attachment could be added.
    ''' </summary>
    Dim bolSsl As Boolean
    Dim bolEmail As Boolean
    Dim bolAut As Boolean

    'Variables para generar licencia
    Dim bolOK As Boolean
    Dim intSsl As Integer
    Dim intK As Integer
    Dim intSum As Integer
    Dim intSup As Integer
    Dim intDig As Integer
    ''' <summary>
    ''' intFolio is the scalar returned by the folio procedure, and 0 marks a failed read.
    ''' </summary>
    Dim intFolio As Integer
    Dim intPc As Integer
    Dim intJ As Integer
    ''' <summary>
    ''' strCven ends up as the 16-digit certificate key built by Calcular_DigVer, including its
    ''' check digit.
    ''' </summary>
    Dim strCven As String
    Dim strFoln As String
    Dim strFecn As String
    Dim strSuma As String
    ''' <summary>
    ''' strVec is the 100-character flag vector stored in CerCer; only its first character is read
    ''' or written here, mirrored by strSta and chkComAut.
    ''' </summary>
    Dim strVec As String
    Dim strSta As String

    'Define actividad para bitácora de seguridad
    Dim claRegSeg As New claseRegistraSeguridad

    ''' <summary>
    ''' The order of steps matters here. Error texts are loaded before any validation can show them.
    ''' Inicializar_camposTxt clears the fields and loads the grid before the grid is registered in
    ''' mGrd and resized.
    ''' </summary>
    Private Sub btnOrd_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Obtiene la carpeta de programas
        strPf = System.Environment.GetEnvironmentVariable("processor_architecture")
        ' On a 64-bit processor the 32-bit program folder variable is used; strPf later prefixes
        ' the editor path in Exhibe_Errores.
        If strPf = "AMD64" Then
            strPf = System.Environment.GetEnvironmentVariable("programfiles(x86)")
        Else
            strPf = System.Environment.GetEnvironmentVariable("programfiles")
        End If
        'Inicializa
        bolOK = True
        ' Clearing modClaveCer lets the search dialog signal a selection by filling it.
        modClaveCer = ""
        strGrupo = ""
        strTipoC = " "
        bolAut = False

        Msg_Error()
        Inicializar_camposTxt()

        ' Cambia el tamaño y exhibe datos en el grid
        Dim claseFormulario As New claseResizeForm
        claseFormulario.ResizeForm(Me, mWidht, mHeight)
        'GridPointer que se utiliza para otros procedimientos
        mGrd = grdCli
        claseFormulario.ResizeGrid()
        'Centra el formulario
        CenterToScreen()

        'Exhibe logotipo
        Dim claLogoSierra As New claseLogoSierra
        claLogoSierra.clase_ExhibeLogo()

        ' Logo and icon loading failures are ignored so the form still opens.
        Try
            PicLogo.Image = claLogoSierra.clase_picLogo1c

        Catch ex As Exception

        End Try

        Try
            Me.Icon = claLogoSierra.clase_icon
        Catch ex As Exception

        End Try

        txtClaveVip.Focus()

    End Sub
    Private Sub mnuVip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuVip.Click
        'Secuencia para consulta de clientes
        Proceso_consultarClientes()

        If modClaveCer <> "" Then
            txtClaveVip.Text = modClaveCer
        End If

    End Sub
    Private Sub cmnConGrupo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnConGrupo.Click
        'Secuencia para consulta de grupos            
        Proceso_consultarGrupos()
        ctxtClaveGrupo.Focus()

    End Sub
    Private Sub cmnAltaGrupo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnAltaGrupo.Click
        ' Secuencia para alta de grupos
        Cursor.Current = Cursors.WaitCursor

        ' frmAltaGrupo is created once with the form and reused for every modal show.
        frmAltaGrupo.ShowDialog()

        Cursor.Current = Cursors.Default

        ctxtClaveGrupo.Focus()

    End Sub

    ''' <summary>
    ''' Down or Enter confirms the key. The key box and Crear button are locked only if
    ''' Proceso_claveCliente accepted the key, so an empty or non-numeric entry leaves the user in
    ''' the key box.
    ''' </summary>
    Private Sub txtClaveVip_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtClaveVip.KeyDown
        If (e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter) Then
            Proceso_claveCliente()
            If bolOK Then
                txtClaveVip.Enabled = False
                CrearToolStripButton.Enabled = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Up or Escape on the name field abandons the record without saving and returns to key entry.
    ''' </summary>
    Private Sub ctxtNombre_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ctxtNombre.KeyUp
        If (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape) Then
            'Codigo para detectar edición del ultimo control de una ventana
            Inicializar_camposTxt()
            ActivarInactivar_Campos(False)
            txtClaveVip.Enabled = True
            CrearToolStripButton.Enabled = True
            txtClaveVip.Focus()
        End If
    End Sub

    Private Sub ctxtClaveGrupo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctxtClaveGrupo.TextChanged
        ' Group keys are three characters, so the lookup runs as soon as the third one is typed;
        ' typing "0", "00", "000" triggers a single lookup on "000".
        If Len(ctxtClaveGrupo.Text) = 3 Then
            Proceso_claveGrupo()
        End If
    End Sub

    Private Sub ctxtClaveGrupo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ctxtClaveGrupo.KeyDown
        If (e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter) Then
            Proceso_claveGrupo()
        End If
    End Sub
    ''' <summary>
    ''' Any change, including the assignments made by Leer_Cliente and Inicializar_camposTxt,
    ''' refreshes the days label.
    ''' </summary>
    Private Sub dtpFechaAlta_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpFechaAlta.ValueChanged
        Calcular_dias()
    End Sub
    Private Sub grdCli_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdCli.MouseClick
        'Evento que sucede al dar clic un renglón del gridview
        'El DataGrid de Mono deja el renglón 0 como actual en una vista vacía: se revisa también la cuenta
        If grdCli.CurrentRowIndex <> -1 And davCli.Count > 0 Then
            grdCli.Select(grdCli.CurrentRowIndex)
            'Rutina para que solo se dispare el evento con clic en celda y no en division de columnas
            txtClaveVip.Text = davCli(grdCli.CurrentRowIndex).Item("aCve").ToString.Trim()
            Proceso_Cliente()
        End If
    End Sub
    ''' <summary>
    ''' Loads the clicked certificate and switches the form to edit mode with the key box locked,
    ''' skipping the key parsing done by Proceso_claveCliente.
    ''' </summary>
    Private Sub Proceso_Cliente()
        'Sigue el proceso cuando se da selecciona un row del grdCli

        'Lee el cliente
        Leer_Cliente()

        If bolExiste Then
            CortarToolStripButton.Enabled = True
        Else
            CortarToolStripButton.Enabled = False
        End If

        GuardarToolStripButton.Enabled = True
        txtClaveVip.Enabled = False
        ActivarInactivar_Campos(True)
        CrearToolStripButton.Enabled = False
        ctxtNombre.Focus()

    End Sub
    ''' <summary>
    ''' Reads one CerCer row by key on its own connection. Ordinals 1 to 7 follow the INSERT order
    ''' in Proceso_grabar: name, alta date, group, email, flag vector, amount, NIP. Each column has
    ''' its own fallback, so a NULL leaves a default (group "000", amount "0.00", vector of 100
    ''' zeros) instead of aborting the read.
    ''' </summary>
    Private Sub Leer_Cliente()
        'Lee los datos del cliente vip
        Try

            bolExisteVip = False

            ctxtNombre.Text = ""

            cnnBDCli.ConnectionString = modstrcnnBDCer
            cnnBDCli.Open()

            strCli = "SELECT * FROM CerCer WHERE CerCer_Cve = " + PreparaStr(txtClaveVip.Text)
            cmdCli = New SqlCommand(strCli, cnnBDCli)
            dapCli.SelectCommand = New SqlClient.SqlCommand(strCli, cnnBDCli)
            darCli = cmdCli.ExecuteReader()

            If darCli.HasRows Then
                If darCli.Read Then

                    Try
                        ctxtNombre.Text = darCli.GetString(1).Trim()
                    Catch ex As Exception
                        ctxtNombre.Text = ""
                    End Try
                    Try
                        ' Setting today first means a failed read still leaves a valid date; each
                        ' assignment fires dtpFechaAlta_ValueChanged and refreshes the days label.
                        dtpFechaAlta.Value = Date.Today
                        dtpFechaAlta.Value = darCli.GetDateTime(2)
                    Catch ex As Exception
                        dtpFechaAlta.Value = Date.Today
                    End Try

                    Try
                        ctxtClaveGrupo.Text = darCli.GetString(3).Trim()
                    Catch ex As Exception
                        ctxtClaveGrupo.Text = "000"
                    End Try
                    Try
                        ctxtEmail.Text = darCli.GetString(4).Trim()
                    Catch ex As Exception
                        ctxtEmail.Text = ""
                    End Try
                    Try
                        strVec = darCli.GetString(5).Trim()
                    Catch ex As Exception
                        strVec = StrDup(100, "0")
                    End Try

                    ' Only the first flag character drives the checkbox; any other character
                    ' leaves strSta as it was from the previous record.
                    Select Case Mid(strVec, 1, 1)
                        Case "0"
                            strSta = "0"
                        Case "1"
                            strSta = "1"
                    End Select

                    ' CBool turns "0" into False and "1" into True.
                    chkComAut.Checked = CBool(strSta)

                    Try
                        txtImp.Text = Format(darCli.GetDecimal(6), "#,##0.00")
                    Catch ex As Exception
                        txtImp.Text = "0.00"
                    End Try
                    Try
                        txtNip.Text = darCli.GetString(7).Trim()
                    Catch ex As Exception
                        txtNip.Text = ""
                    End Try

                    ' bolExisteVip is set only after a row is read, so an unknown key leaves it
                    ' False and the next save INSERTs.
                    bolExisteVip = True

                End If
            End If

        Catch ex As Exception

            MessageBox.Show(ex.Message)
        Finally
            ' The Finally closes the reader before the connection and runs on success and failure
            ' alike, so cnnBDCli is closed for the next routine that opens it.
            cmdCli.Dispose()
            dapCli.Dispose()
            If darCli IsNot Nothing Then darCli.Close()
            cnnBDCli.Close()
            cnnBDCli.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Existence check on strNumCer used by Registrar_certificados; it reuses cnnBDCli, which that
    ''' caller has already opened, and never closes it.
    ''' </summary>
    Private Sub Leer_Cliente2()
        'Lee los datos del cliente vip
        Try
            bolExisteVip = False

            strCli = "SELECT * FROM CerCer WHERE CerCer_Cve = " + PreparaStr(strNumCer)
            cmdCli = New SqlCommand(strCli, cnnBDCli)
            dapCli.SelectCommand = New SqlClient.SqlCommand(strCli, cnnBDCli)
            darCli = cmdCli.ExecuteReader()

            If darCli.HasRows Then
                If darCli.Read Then

                    bolExisteVip = True

                End If
            End If

        Catch ex As Exception

            MessageBox.Show(ex.Message)
        Finally
            cmdCli.Dispose()
            dapCli.Dispose()
            ' The reader must be closed because the caller next runs an INSERT on the same
            ' connection, and a SqlConnection allows only one open reader unless multiple active
            ' result sets are enabled.
            If darCli IsNot Nothing Then darCli.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Shows the certificate search dialog modally; the dialog reports its choice through
    ''' modClaveCer, and an empty value means nothing was chosen.
    ''' </summary>
    Private Sub Proceso_consultarClientes()
        'Secuencia para consulta de clientes vip

        Cursor.Current = Cursors.WaitCursor

        frmConCliente.ShowDialog()

        Cursor.Current = Cursors.Default


        If modClaveCer = "" Then
            txtClaveVip.Focus()
        Else
            txtClaveVip.Text = modClaveCer
            ActivarInactivar_Campos(True)
            Leer_Cliente()
            txtClaveVip.Enabled = False
            CrearToolStripButton.Enabled = False
            ctxtNombre.Focus()
            ctxtNombre.Text = Trim(ctxtNombre.Text)
            ctxtNombre.SelectAll()
        End If

    End Sub
    ''' <summary>
    ''' Saves the on-screen certificate. It validates, copies the controls into fields through
    ''' Asignar_Campos, then UPDATEs or INSERTs depending on bolExisteVip from the last read. It
    ''' writes an audit entry, and resets the form whether or not the save succeeded.
    ''' </summary>
    Private Sub Proceso_grabar()
        'Graba cliente vip

        If ValidaCampos() = False Then Exit Sub

        Asignar_Campos()

        Try

            If bolExisteVip Then

                Try
                    ' The Mid statement overwrites only the first character of the stored vector
                    ' with the checkbox flag, keeping the other 99 as read; when strVec is empty
                    ' it throws, and that is ignored.
                    Mid(strVec, 1, 1) = strSta
                Catch ex As Exception

                End Try

                ' Each value passes through PreparaStr, which quotes it and doubles apostrophes,
                ' or emits NULL for blank text; decImp is converted to text before quoting.
                strCli = "UPDATE CerCer SET CerCer_Nom = " + PreparaStr(strNom) + " ," +
                                            "CerCer_FecAlt = " + PreparaStr(strFecAltg) + " ," +
                                            "CerCer_Gpo = " + PreparaStr(strGpoX) + " ," +
                                            "CerCer_Ema = " + PreparaStr(strEmail) + " ," +
                                            "CerCer_Imp = " + PreparaStr(decImp) + " ," +
                                            "CerCer_Vec = " + PreparaStr(strVec) + " ," +
                                            "CerCer_Nip = " + PreparaStr(strNip) +
                   " WHERE CerCer_Cve = " + PreparaStr(txtClaveVip.Text)

                dapCli.UpdateCommand = New SqlCommand(strCli, cnnBDCli)

                strDatos = strCli
                Actualiza_datos()

                modClaveCer = txtClaveVip.Text

                ' strTipo and strActividad are shared fields read by Registra_seguridad, so they
                ' must be set right before each call.
                strTipo = "M"
                strActividad = "Modificación: Certificado, " + txtClaveVip.Text + ", " + ctxtNombre.Text
                Registra_seguridad()
                Beep()

            Else
                ' A new row starts from a vector of 100 zeros and then gets the flag in position
                ' 1; a checked box gives "1" followed by 99 zeros.
                strVec = StrDup(100, "0")

                Try
                    Mid(strVec, 1, 1) = strSta
                Catch ex As Exception

                End Try


                ' Values follow CerCer's column order with no column list, so this statement must
                ' change together with the table layout and with the ordinals in Leer_Cliente.
                strCli = "INSERT INTO CerCer VALUES (" +
                          PreparaStr(txtClaveVip.Text) + "," +
                          PreparaStr(strNom) + "," +
                          PreparaStr(strFecAltg) + "," +
                          PreparaStr(strGpoX) + "," +
                          PreparaStr(strEmail) + "," +
                          PreparaStr(strVec) + "," +
                          PreparaStr(decImp) + "," +
                          PreparaStr(strNip) + ")"

                dapCli.InsertCommand = New SqlCommand(strCli, cnnBDCli)

                strDatos = strCli
                Actualiza_datos()

                strTipo = "A"
                strActividad = "Alta: Cliente, " + txtClaveVip.Text + ", " + ctxtNombre.Text
                Registra_seguridad()
                Beep()

            End If

        Catch ex As Exception

            MessageBox.Show("Error al grabar cliente: " + Err.Number.ToString + " " + Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            dapCli.Dispose()
        End Try

        ' Runs after success or failure, so the form always returns to key entry and the grid is
        ' reloaded.
        Inicializar_camposTxt()
        ActivarInactivar_Campos(False)

        txtClaveVip.Enabled = True
        CrearToolStripButton.Enabled = True

        txtClaveVip.Focus()

    End Sub
    ''' <summary>
    ''' Copies the edit controls into the fields used to build SQL: a non-numeric amount becomes 0
    ''' and the checkbox becomes "1" or "0" in strSta.
    ''' </summary>
    Private Sub Asignar_Campos()

        Try
            strNom = ctxtNombre.Text.Trim
        Catch ex As Exception
            strNom = ""
        End Try

        Try
            strEmail = ctxtEmail.Text.Trim
        Catch ex As Exception
            strEmail = ""
        End Try
        Try
            strGpoX = ctxtClaveGrupo.Text.Trim
        Catch ex As Exception
            strGpoX = ""
        End Try

        ' The alta date is sent as eight digits, year, month and day, with no separators, and the
        ' time part dropped.
        strFecAltg = Format(dtpFechaAlta.Value.Date, "yyyyMMdd")

        Try
            decImp = CDec(txtImp.Text)
        Catch ex As Exception
            decImp = 0
        End Try

        Try
            strNip = txtNip.Text
        Catch ex As Exception
            strNip = ""
        End Try

        Select Case chkComAut.Checked
            Case False
                strSta = "0"
            Case True
                strSta = "1"
        End Select

    End Sub
    ''' <summary>
    ''' Discards edits without touching the database; Inicializar_camposTxt still reloads the grid.
    ''' </summary>
    Private Sub Proceso_cancelar()
        'Sigue los pasos para cancelar la edición del registro

        Inicializar_camposTxt()
        ActivarInactivar_Campos(False)

        txtClaveVip.Enabled = True
        CrearToolStripButton.Enabled = True

        txtClaveVip.Focus()

    End Sub
    ''' <summary>
    ''' Asks for confirmation first and then rechecks CerCdx. The DELETE runs only when the answer
    ''' is Yes and no cardex rows exist, and the form is reset in every case.
    ''' </summary>
    Private Sub Proceso_borrar()

        'Exhibe mensaje
        intMensaje = 1
        Exhibe_mensaje()

        Leer_Cardex()

        If Not bolExiste Then
            ' Respuesta holds the button pressed in Exhibe_mensaje case 1.
            If Respuesta = MsgBoxResult.Yes Then
                Try

                    strCli = "DELETE CerCer WHERE CerCer_Cve = " + PreparaStr(txtClaveVip.Text)
                    dapCli.DeleteCommand = New SqlCommand(strCli, cnnBDCli)
                    strDatos = strCli

                    Actualiza_datos()

                    dapCli.Dispose()
                    strTipo = "B"
                    strActividad = "Baja: Certificado, " + txtClaveVip.Text + ", " + ctxtNombre.Text
                    Registra_seguridad()
                    Beep()

                Catch ex As Exception

                    MessageBox.Show("Error al borrar certificado: " + Err.Number.ToString + " " + Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                Finally
                    dapCli.Dispose()
                End Try


            End If
        Else
            MessageBox.Show("Este registro tiene movimientos. ", "No se permite la baja... ", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

        Inicializar_camposTxt()
        ActivarInactivar_Campos(False)

        txtClaveVip.Enabled = True
        CrearToolStripButton.Enabled = True

        txtClaveVip.Focus()

    End Sub
    ''' <summary>
    ''' Turns typed or scanned input into a numeric key of at most 16 digits, then loads that
    ''' certificate. Input starting with ";" keeps characters 2 to 17, so ";1234567890123456?" gives
    ''' "1234567890123456". With "%" and a "?" at position 9 it keeps characters 2 to 8, so
    ''' "%1234567?" gives "1234567". Any other "%" input keeps the text before the first "^" from
    ''' its third character on. Anything else is only trimmed.
    ''' </summary>
    Private Sub Proceso_claveCliente()
        'Proceso posterior del ingreso a la clave de cliente

        'Clave de vip   

        bolOK = False
        ' bolOK stays False on every early exit, so txtClaveVip_KeyDown does not lock the key box.
        If Not Valida_Vip() Then Exit Sub

        Select Case Mid(txtClaveVip.Text, 1, 1)

            Case ";"

                Try
                    strTarj = Mid(txtClaveVip.Text, 2, 16)
                Catch ex As Exception
                    strTarj = ""
                End Try

            Case "%"
                Select Case Mid(txtClaveVip.Text, 9, 1)
                    Case "?"
                        Try
                            strTarj = Mid(txtClaveVip.Text, 2, 7)
                        Catch ex As Exception
                            strTarj = ""
                        End Try

                    Case Else
                        Dim aSepVIP() As String
                        aSepVIP = Split(txtClaveVip.Text, "^")
                        strTarj = Mid(aSepVIP(0), 3)
                End Select

            Case Else
                Try
                    strTarj = txtClaveVip.Text.Trim
                Catch ex As Exception
                    txtClaveVip.Text = ""
                End Try

        End Select

        ' A longer key keeps its last 16 characters; for a 20-character value Mid starts at 20 -
        ' 15 = 5, dropping the first four.
        If Len(strTarj) > 16 Then
            strTarj = Mid(strTarj, Len(strTarj) - 15)
        End If

        ' IsNumeric rejects keys that still hold letters or separators from the reader formats.
        If Not IsNumeric(strTarj) Then
            Beep()
            MessageBox.Show("Certificado no válido.", "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtClaveVip.Text = ""
            bolOK = False
            Exit Sub
        End If

        txtClaveVip.Text = strTarj
        bolOK = True

        ActivarInactivar_Campos(True)

        Leer_Cliente()

        ctxtNombre.Focus()

    End Sub
    ''' <summary>
    ''' Runs strDatos on its own short-lived connection and reports failure in a message box; used
    ''' for single-record saves and deletes.
    ''' </summary>
    Private Sub Actualiza_datos()

        Try

            cnnBDCli.ConnectionString = modstrcnnBDCer
            cnnBDCli.Open()

            cmdDatos = New SqlClient.SqlCommand(strDatos, cnnBDCli)
            cmdDatos.ExecuteNonQuery()

        Catch ex As Exception
            MessageBox.Show("Error al actualizar datos:" + Err.Number.ToString + " " + Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()
            cnnBDCli.Close()
            cnnBDCli.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Batch variant for the import and automatic-alta loops. It runs strDatos on cnnBDCli, which
    ''' the caller keeps open. It reports failure through bolError and strMsg instead of a dialog,
    ''' so the loop can log and go on or stop.
    ''' </summary>
    Private Sub Actualiza_datos2()

        Try
            cmdDatos = New SqlClient.SqlCommand(strDatos, cnnBDCli)
            cmdDatos.ExecuteNonQuery()

        Catch ex As Exception
            bolError = True
            strMsg = ex.Message
        Finally
            cmdDatos.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Returns the form to key-entry state: it clears values and error marks, disables the edit
    ''' controls, and enables only Crear. It then reloads the grid from the database and focuses the
    ''' key box.
    ''' </summary>
    Private Sub Inicializar_camposTxt()
        ErrorProv.SetError(txtNip, "")
        ErrorProv.SetError(ctxtEmail, "")

        txtClaveVip.Text = ""
        ctxtNombre.Text = ""
        ctxtEmail.Text = ""
        txtImp.Text = ""
        txtNip.Text = ""

        chkComAut.Checked = False

        ctxtClaveGrupo.Text = ""
        lblGrupo.Text = ""
        dtpFechaAlta.Value = Date.Today
        lblDias.Text = ""

        ActivarInactivar_Campos(False)
        txtClaveVip.Enabled = True

        ActivarInactivar_Campos(False)

        ErrorProv.SetError(txtClaveVip, "")
        ErrorProv.SetError(ctxtNombre, "")
        ErrorProv.SetError(ctxtEmail, "")
        ErrorProv.SetError(ctxtClaveGrupo, "")


        GuardarToolStripButton.Enabled = False
        CortarToolStripButton.Enabled = False
        EnviarToolStripButton.Enabled = False

        ' Crear must be re-enabled after ActivarInactivar_Campos(False), because that call
        ' disables it along with the other buttons.
        CrearToolStripButton.Enabled = True

        Exhibe_grid()

        txtClaveVip.Focus()

    End Sub
    ''' <summary>
    ''' Switches all edit controls and all four toolbar buttons together, Crear included; callers
    ''' that need Crear in the opposite state set it afterwards.
    ''' </summary>
    Private Sub ActivarInactivar_Campos(ByVal bolValor As Boolean)
        ctxtNombre.Enabled = bolValor
        ctxtEmail.Enabled = bolValor
        txtImp.Enabled = bolValor
        txtNip.Enabled = bolValor

        chkComAut.Enabled = bolValor

        ctxtClaveGrupo.Enabled = bolValor
        dtpFechaAlta.Enabled = bolValor

        GuardarToolStripButton.Enabled = bolValor
        CortarToolStripButton.Enabled = bolValor
        EnviarToolStripButton.Enabled = bolValor
        CrearToolStripButton.Enabled = bolValor

    End Sub
    ''' <summary>
    ''' Rebinds the grid to a fresh DataSet filled from vwCer on every call, so saved or imported
    ''' rows appear; lblReg shows the row count of the view.
    ''' </summary>
    Private Sub Exhibe_grid()
        Try

            cnnBDCli.ConnectionString = modstrcnnBDCer
            cnnBDCli.Open()

            'Clientes
            strCli = "SELECT * FROM vwCer "
            dapCli.SelectCommand = New SqlClient.SqlCommand(strCli, cnnBDCli)

            dasCli = New DataSet
            dapCli.Fill(dasCli, "tabCli")

            datCli = dasCli.Tables("tabCli")

            If Not dasCli Is Nothing Then

                davCli = dasCli.Tables("tabCli").DefaultView
                'Sin el renglón nuevo, el DataGrid de Mono no abre celda de edición en una vista vacía
                davCli.AllowNew = False

                grdCli.DataSource = davCli
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCli.Dispose()
            dasCli.Dispose()
            cnnBDCli.Close()
            cnnBDCli.Dispose()
        End Try

        ' Sorting and counting run after the Finally, so on a failed load they act on the previous
        ' view; the view must have an aOrd column.
        davCli.Sort = "aOrd"
        lblReg.Text = davCli.Count.ToString

    End Sub
    ''' <summary>
    ''' Builds a SQL literal. Blank or whitespace-only text becomes the unquoted word NULL;
    ''' otherwise apostrophes are doubled and the trimmed value is wrapped in quotes, so " ab'c "
    ''' becomes 'ab''c'. Numeric arguments arrive already converted to text, so PreparaStr(0) gives
    ''' '0'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        'Agrega apóstrofes a los campos tipo string
        If strValor.Trim = "" Then
            PreparaStr = "NULL"
            Exit Function
        End If
        strValor = Replace(strValor, "'", "''")
        PreparaStr = "'" + strValor.Trim + "'"
    End Function
    ''' <summary>
    ''' Sets bolExiste when CerCdx has any row for the on-screen key; only HasRows is tested, and no
    ''' row is read.
    ''' </summary>
    Private Sub Leer_Cardex()
        'Lee archivo de cardex 
        Try
            bolExiste = False

            cnnBDCdx.ConnectionString = modstrcnnBDCer
            cnnBDCdx.Open()

            strCdx = "SELECT * FROM CerCdx WHERE CerCdx_Cve = " + PreparaStr(txtClaveVip.Text)
            cmdCdx = New SqlCommand(strCdx, cnnBDCdx)
            dapCdx.SelectCommand = New SqlClient.SqlCommand(strCdx, cnnBDCdx)
            darCdx = cmdCdx.ExecuteReader()

            If darCdx.HasRows Then
                bolExiste = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            cmdCdx.Dispose()
            dapCdx.Dispose()
            If darCdx IsNot Nothing Then darCdx.Close()
            cnnBDCdx.Close()
            cnnBDCdx.Dispose()
        End Try

    End Sub
    Private Sub Proceso_claveGrupo()
        'Lee los datos del Grupo 
        Leer_Grupo()

    End Sub
    ''' <summary>
    ''' intMensaje selects the dialog: case 1 stores the answer in Respuesta for Proceso_borrar, and
    ''' case 2 only informs.
    ''' </summary>
    Private Sub Exhibe_mensaje()

        Select Case intMensaje
            Case 1
                Respuesta = MessageBox.Show("Desea borrar el registro?", "Aviso!", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            Case 2
                MessageBox.Show("El registro está relacionado", "Opción no permitida!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Select

    End Sub
    ''' <summary>
    ''' Checks fields in screen order and stops at the first failure, marking that control through
    ''' ErrorProv. The group is looked up again so a key entered without the lookup firing is still
    ''' verified. The NIP may be empty; otherwise only its length is checked and must be exactly
    ''' four.
    ''' </summary>
    Private Function ValidaCampos() As Boolean
        'Valida la captura de campos

        If ctxtNombre.Text = "" Then
            Beep()
            ErrorProv.SetError(ctxtNombre, MsgErr(0))
            Return False
        Else
            ErrorProv.SetError(ctxtNombre, "")
        End If

        'Clave de grupo
        If ctxtClaveGrupo.Text = "" Then
            Beep()
            ErrorProv.SetError(ctxtClaveGrupo, MsgErr(0))
            Return False
        Else
            ErrorProv.SetError(ctxtClaveGrupo, "")
        End If

        'Cuando se cambia la clave de grupo, ejecuta el proceso
        Leer_Grupo()
        ' An empty label means Leer_Grupo found no CerGpo row; "000" is still accepted and given a
        ' fixed label.
        If lblGrupo.Text = "" Then
            If ctxtClaveGrupo.Text = "000" Then
                lblGrupo.Text = "GRUPO 000"
            Else
                Beep()
                ErrorProv.SetError(ctxtClaveGrupo, MsgErr(6))
                Return False
            End If
        Else
            ErrorProv.SetError(ctxtClaveGrupo, "")
        End If

        'NIP
        If txtNip.Text = "" Then
        Else
            If Len(txtNip.Text) <> 4 Then
                Beep()
                ErrorProv.SetError(txtNip, "Debe ser de 4 digitos")
                Return False
            Else
                ErrorProv.SetError(txtNip, "")
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Fills the texts that validation routines pass to ErrorProv by index.
    ''' </summary>
    Private Sub Msg_Error()
        MsgErr(0) = "Este campo requiere información"
        MsgErr(1) = "No se permite la comilla"
        MsgErr(2) = "Sólo números"
        MsgErr(3) = "Sólo letras"
        MsgErr(4) = "Seleccione una fecha"
        MsgErr(5) = "Opción inválida"
        MsgErr(6) = "No existe la clave de ciudad"
        MsgErr(7) = "No existe la tabla de iva"

    End Sub
    ''' <summary>
    ''' Only rejects an empty key; format checks happen afterwards in Proceso_claveCliente.
    ''' </summary>
    Private Function Valida_Vip() As Boolean
        If txtClaveVip.Text = "" Then
            Beep()
            ErrorProv.SetError(txtClaveVip, MsgErr(0))
            ActivarInactivar_Campos(False)
            txtClaveVip.Focus()
            Return False
        Else
            ErrorProv.SetError(txtClaveVip, "")
        End If
        Return True
    End Function

    ''' <summary>
    ''' Copies the current user, strTipo and strActividad into the audit object and writes one
    ''' entry. The types used here are A for alta, M for modification, B for deletion and P for
    ''' automatic alta.
    ''' </summary>
    Private Sub Registra_seguridad()
        ' Ejecuta el registro de bitácora de seguridad

        claRegSeg.NumeroUsuario = modClaveUsuarioAcceso
        claRegSeg.NombreUsuario = modNombreUsuarioAcceso

        claRegSeg.Tipo = strTipo
        claRegSeg.Actividad = strActividad

        claRegSeg.Registra_Seguridad()

    End Sub

    ''' <summary>
    ''' Reads the group description for ctxtClaveGrupo into lblGrupo; an unknown key leaves the
    ''' label empty, which ValidaCampos treats as not found.
    ''' </summary>
    Private Sub Leer_Grupo()
        'Lee los datos del Grupo             
        Try
            bolExisteGpo = False
            lblGrupo.Text = ""

            cnnBDGpo.ConnectionString = modstrcnnBDCer
            cnnBDGpo.Open()

            strGpo = "SELECT * FROM CerGpo WHERE CerGpo_Cve = " + PreparaStr(ctxtClaveGrupo.Text)
            cmdGpo = New SqlCommand(strGpo, cnnBDGpo)
            dapGpo.SelectCommand = New SqlClient.SqlCommand(strGpo, cnnBDGpo)
            darGpo = cmdGpo.ExecuteReader()

            If darGpo.HasRows Then
                If darGpo.Read Then

                    Try
                        lblGrupo.Text = darGpo.GetString(1).Trim()
                    Catch ex As Exception
                        lblGrupo.Text = ""
                    End Try

                    bolExisteGpo = True

                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            cmdGpo.Dispose()
            dapGpo.Dispose()
            If darGpo IsNot Nothing Then darGpo.Close()
            cnnBDGpo.Close()
            cnnBDGpo.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Follows the same pattern as the certificate search: the dialog returns its choice in
    ''' modClaveGrupo, and a non-empty value is shown and looked up.
    ''' </summary>
    Private Sub Proceso_consultarGrupos()
        'Secuencia para consulta de Grupos vip

        Cursor.Current = Cursors.WaitCursor

        frmConGrupo.ShowDialog()

        Cursor.Current = Cursors.Default


        If modClaveGrupo = "" Then
            ctxtClaveGrupo.Focus()
        Else
            ' Setting the text also fires ctxtClaveGrupo_TextChanged, which runs its own lookup
            ' when the key has three characters.
            ctxtClaveGrupo.Text = modClaveGrupo
            Leer_Grupo()
        End If

    End Sub

    ''' <summary>
    ''' Counts days from the alta date to today; an alta ten days ago shows 10, and a future date
    ''' shows a negative number.
    ''' </summary>
    Private Sub Calcular_dias()
        lblDias.Text = DateDiff(DateInterval.Day, dtpFechaAlta.Value, Date.Today)
    End Sub

#Region "Importación de certificados"

    ''' <summary>
    ''' Imports the CSV at strTxt, whose lines carry a first field, the certificate number, an
    ''' amount, three more amounts and a date. Rows failing checks go to the error report. New
    ''' numbers are inserted into CerCer with blank data, while existing ones are only reported.
    ''' Both kinds then go through Registrar_Cardex. File 3 is the report and file 2 the input; both
    ''' files and cnnBDCli stay open for the whole loop.
    ''' </summary>
    Private Sub Registrar_certificados()

        strArch = "CertificadosErr.txt"

        intErr = 0

        intAlt = 0

        Try
            ' Any previous report is removed; a missing file raises an error that is ignored.
            Kill(strPathArchErr)
        Catch ex As Exception
        End Try

        Try
            FileOpen(3, strPathArchErr, OpenMode.Output)

            FileOpen(2, strTxt, OpenMode.Input)

            strMsg = "REGISTROS  CON  ERROR"
            Crear_ArchivoTxt()

            'devuelve el control de Forms, que tiene el puntero
            Cursor.Current = Cursors.WaitCursor

            cnnBDCli.ConnectionString = modstrcnnBDCer
            cnnBDCli.Open()

            Do While Not EOF(2)
                strLinea = LineInput(2)

                Dim aReg() As String
                aReg = Split(strLinea, ",")

                Try
                    strCon = aReg(0).Trim
                Catch ex As Exception
                    strCon = ""
                End Try


                Try
                    strNumCer = aReg(1).Trim

                Catch ex As Exception
                    strNumCer = ""
                End Try

                ' A 9-character number loses its first and last characters, so ";1234567?" becomes
                ' "1234567".
                If Len(strNumCer) = 9 Then
                    strNumCer = Mid(strNumCer, 2, 7)
                End If

                ' Any remaining ";" or "?" characters are stripped wherever they appear.
                Try
                    strNumCer = Replace(strNumCer, ";", "")
                Catch ex As Exception
                End Try
                Try
                    strNumCer = Replace(strNumCer, "?", "")
                Catch ex As Exception
                End Try

                If strNumCer = "" Then
                    strMsg = strImp + " Certificado en blanco"
                    Asignar_Mensaje()
                    Continue Do
                End If

                Try
                    decImp1 = CDec(aReg(2))
                Catch ex As Exception
                    decImp1 = 0
                End Try

                'Rutina para validar longitud del certificado. 
                '16 digitos normales
                '20 digitos para arrendadora
                '99 para comprobar que solo sea numerico
                Select Case chkImpTod.Checked
                    Case False
                        ' With chkImpTod unchecked only 16-digit numbers pass; with it checked any
                        ' length goes on to the numeric test. The amount is right-aligned in 18
                        ' columns for the report, so 1500 becomes "1,500.00" preceded by 10
                        ' spaces.
                        If Len(strNumCer) <> 16 Then
                            strImp = Format(decImp1, "#,##0.00").Trim()
                            strImp = StrDup(18 - Len(strImp), " ") + strImp
                            strMsg = strImp + " No es de 16 dígitos"
                            Asignar_Mensaje()
                            Continue Do
                        End If
                    Case True
                End Select

                'Rutina para validar que solo sea numérico
                If Not IsNumeric(strNumCer) Then
                    strMsg = "Sólo números"
                    Asignar_Mensaje()
                    Continue Do
                End If

                Try
                    decImp2 = CDec(aReg(3))
                Catch ex As Exception
                    decImp2 = 0
                End Try

                Try
                    decImp3 = CDec(aReg(4))
                Catch ex As Exception
                    decImp3 = 0
                End Try
                Try
                    decImp4 = CDec(aReg(5))
                Catch ex As Exception
                    decImp4 = 0
                End Try

                ' An unreadable or missing date falls back to today at midnight; the value is
                ' stored as "yyyyMMdd HH:mm:ss".
                Try
                    datFec = CDate(aReg(6))
                Catch ex As Exception
                    datFec = Now.Date
                End Try

                strFechaG = Format(datFec, "yyyyMMdd HH:mm:ss")

                ' bolError is reset per row, so a failure on one row does not skip the next.
                bolError = False
                Leer_Cliente2()
                'Si ya existe el vip, solo actualiza cardex
                If bolExisteVip Then

                    ' An existing number is written to the report and raises intErr, yet
                    ' Registrar_Cardex still counts it and may add its amount to the cardex.
                    strMsg = "Ya existe"
                    Asignar_Mensaje()
                    Registrar_Cardex()

                Else

                    'Alta de Cliente Vip
                    strCli = "INSERT INTO CerCer VALUES (" +
                                PreparaStr(strNumCer) + "," +
                                PreparaStr("") + "," +
                                PreparaStr(strFechaG) + "," +
                                PreparaStr("") + "," +
                                PreparaStr("") + "," +
                                PreparaStr(StrDup(100, "0")) + "," +
                                PreparaStr(0) + "," +
                                PreparaStr("") + ")"

                    ' The new row has NULL name, group, email and NIP, a vector of zeros and
                    ' amount '0'; the imported amount goes only to the cardex.
                    dapCli.InsertCommand = New SqlCommand(strCli, cnnBDCli)

                    strDatos = strCli
                    Actualiza_datos2()
                    ' A failed insert writes the database message beside the number and moves to
                    ' the next line without a cardex row.
                    If bolError Then
                        Asignar_Mensaje()
                        Continue Do
                    End If

                    Registrar_Cardex()

                End If

            Loop

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            ' The connection, the cursor and both files are released even if reading stops on an
            ' exception.
            cnnBDCli.Close()
            cnnBDCli.Dispose()

            'restablece el puntero de Forms
            Cursor.Current = Cursors.Default

            FileClose(2)
            FileClose(3)
        End Try

        ' The audit entry reports accepted rows against intKont, which counts every line of the
        ' file, as read by Calcular_registros.
        If intAlt > 0 Then
            strMsg = "Alta de " + intAlt.ToString + " de " + intKont.ToString + " certificados"
            strTipo = "A"
            strActividad = "Importación certificados:  " + strMsg
            Registra_seguridad()
        End If

    End Sub
    ''' <summary>
    ''' Counts the row as accepted first and takes the count back only if the cardex insert fails. A
    ''' row with an amount of zero or less is counted without writing a cardex row. The cardex row
    ''' holds the number, the import date, group "000", three NULLs, the amount, '0' and '0'.
    ''' </summary>
    Private Sub Registrar_Cardex()

        'Incrementa registros aceptados
        intAlt = intAlt + 1

        'Inserta cardex

        If decImp1 > 0 Then

            strCdx = "INSERT INTO CerCdx VALUES (" +
                        PreparaStr(strNumCer) + "," +
                        PreparaStr(strFechaG) + "," +
                        PreparaStr("000") + "," +
                        PreparaStr("") + "," +
                        PreparaStr("") + "," +
                        PreparaStr("") + "," +
                        PreparaStr(decImp1) + "," +
                        PreparaStr(0) + "," +
                        PreparaStr("0") + ")"
            dapCdx.InsertCommand = New SqlCommand(strCdx, cnnBDCli)

            strDatos = strCdx
            Actualiza_datos2()
            If bolError Then
                intAlt = intAlt - 1
                Asignar_Mensaje()
            End If

            dapCdx.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Counts lines of strTxt for the confirmation dialog and the audit text. It uses file number 1
    ''' and closes it before the import opens the same file as number 2.
    ''' </summary>
    Private Sub Calcular_registros()

        FileOpen(1, strTxt, OpenMode.Input)

        intKont = 0

        Do While Not EOF(1)
            strLinea = LineInput(1)
            intKont = intKont + 1
        Loop

        FileClose(1)

    End Sub
    ''' <summary>
    ''' Opens the error report in an external editor under strPf and blocks until the editor closes;
    ''' any failure, such as a missing executable, is shown in a message box.
    ''' </summary>
    Private Sub Exhibe_Errores()

        Try
            proLoc = New Process

            proLoc.StartInfo.FileName = strPf + strDirUti + "\Utilerias de Base de Datos SQL\notepad.exe"
            proLoc.StartInfo.Arguments = strPathArchErr
            proLoc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            proLoc.Start()
            proLoc.WaitForExit()
            proLoc.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try

    End Sub
    ''' <summary>
    ''' Writes strMsg as one line to file 3, which must already be open; Print writes the text and
    ''' PrintLine ends the line.
    ''' </summary>
    Private Sub Crear_ArchivoTxt()

        strLinea2 = ""

        Try
            strLinea2 = strMsg

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        Try
            Print(3, strLinea2)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        PrintLine(3)

    End Sub

    ''' <summary>
    ''' Prefixes strMsg with the certificate number in a fixed 16-column field plus two spaces,
    ''' writes it to the report and counts one error. For example, "1234567" is followed by 9
    ''' padding spaces. Longer numbers are cut to 16 characters only here.
    ''' </summary>
    Private Sub Asignar_Mensaje()

        'Una copia, para que el número de certificado llegue completo al cardex
        Dim strCer As String = strNumCer
        If Len(strCer) > 16 Then
            strCer = Mid(strCer, 1, 16)
        End If

        strCer = strCer + StrDup(16 - Len(strCer), " ")

        strMsg = strCer + "  " + strMsg

        Crear_ArchivoTxt()

        'Incrementa contador de errores
        intErr = intErr + 1

    End Sub

    ''' <summary>
    ''' Enter or Down normalises the amount: "1500.5" becomes "1,500.50", and text CDec cannot read
    ''' becomes "0.00".
    ''' </summary>
    Private Sub txtImp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtImp.KeyDown
        'Evento que sucede al presionar una tecla
        If (e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down) Then
            Try
                decImp = CDec(txtImp.Text)
            Catch ex As Exception
                decImp = 0
            End Try
            txtImp.Text = Format(decImp, "#,##0.00")
            txtImp.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Enter, Tab and Escape characters are swallowed; otherwise only digits, control keys, "." and
    ''' "-" reach the box, so parsing still relies on the CDec fallback in txtImp_KeyDown.
    ''' </summary>
    Private Sub txtImp_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtImp.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
            Exit Sub
        End If
        'Rutina para que solo se permita seleccionar numeros
        If Not Char.IsNumber(e.KeyChar) And Not Char.IsControl(e.KeyChar) And e.KeyChar <> "." And e.KeyChar <> "-" Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Writes a 150 by 150 QR code of strClave with a one-module margin to a fixed file on the
    ''' working drive, deleting the old file first. Enviar_Email attaches that file. Errors are
    ''' swallowed, so a failed write shows up only as a missing attachment.
    ''' </summary>
    Sub Crear_QrImage(ByVal strClave As String)
        'Crea imagen de código de barras QR
        Try
            Kill(Mid(CurDir, 1, 2) + "\SierraDocs\QRcode_CertSierra.jpg")
        Catch ex As Exception

        End Try

        Try
            Dim bw As New ZXing.BarcodeWriter

            bw.Format = ZXing.BarcodeFormat.QR_CODE
            bw.Options.Height = 150
            bw.Options.Width = 150
            bw.Options.Margin = 1
            Dim bmpQr As Bitmap = bw.Write(strClave)
            bmpQr.Save(Mid(CurDir, 1, 2) + "\SierraDocs\QRcode_CertSierra.jpg", Imaging.ImageFormat.Png)
        Catch ex As Exception

        End Try

    End Sub
#End Region
#Region "Envío de email"
    ''' <summary>
    ''' Sends the QR image to mEmail, with an optional copy to mCopia, using mSvrSmtp, mPtoSmtp,
    ''' mSegSmtp and the mDeEmi credentials. The mail goes out only if the attachment could be
    ''' added. bolInter is True only after Send succeeds, and other errors are swallowed.
    ''' </summary>
    Private Sub Enviar_Email()
        'Secuencia para el envio de email
        Cursor.Current = Cursors.WaitCursor

        'Verifica si puede conectarse
        Try
            bolInter = False
            Try
                mNomEmp = modNombreEmpresa
            Catch ex As Exception
                mNomEmp = ""
            End Try

            ' mSegSmtp "1" turns SSL off, while "0" or any other number turns it on; a value CInt
            ' cannot convert ends the routine through the outer Catch without sending.
            intSsl = CInt(mSegSmtp)
            Select Case intSsl
                Case 0
                    bolSsl = True
                Case 1
                    bolSsl = False
                Case Else
                    bolSsl = True
            End Select
            Try
                Dim smtserver As New Net.Mail.SmtpClient
                Dim mailMessage As New Net.Mail.MailMessage
                smtserver.Credentials = New System.Net.NetworkCredential(mDeEmi, mPswEmi)
                smtserver.Port = CInt(mPtoSmtp)
                smtserver.Host = mSvrSmtp
                smtserver.EnableSsl = bolSsl
                With mailMessage
                    .From = New System.Net.Mail.MailAddress(mDeEmi)
                    .To.Add(mEmail)
                    If Len(mCopia) > 0 Then
                        .CC.Add(mCopia)
                    End If
                    .Subject = "Certificado emitido por " + modNombreEmpresa
                    .Body = "Se envía certificado " + strCodBar + " " + strNomCer

                    bolEmail = False
                    mRep = Mid(CurDir, 1, 2) + "\SierraDocs\QRcode_CertSierra.jpg"
                    Try
                        Dim Att = New Net.Mail.Attachment(mRep)
                        .Attachments.Add(Att)
                        bolEmail = True
                    Catch ex As Exception

                    End Try

                End With
                If bolEmail Then
                    Try
                        smtserver.Send(mailMessage)
                        bolInter = True

                    Catch ex As Exception
                        MessageBox.Show("Error al enviar correo: " + ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Finally
                        ' Disposing the attachments releases the QR file so Crear_QrImage can
                        ' delete it on the next send.
                        mailMessage.Attachments.Dispose()
                    End Try
                End If
            Catch ex As Exception

            End Try

        Catch ex As Exception

        End Try

        'devuelve el control de Forms, que tiene el puntero
        Cursor.Current = Cursors.Default

    End Sub
#End Region
#Region "Licencia"
    ''' <summary>
    ''' Builds a 16-digit certificate key. Four characters of modClaveLicencia from its third, a
    ''' literal "1", its first two characters and the folio padded to 8 digits give 15 digits; a
    ''' check digit then goes after the seventh. Genera_Folio opens its own connection;
    ''' Genera_Folio2, used when bolAut is True, needs cnnBDFol already open.
    ''' </summary>
    Private Sub Calcular_DigVer()
        'Calcula digito verificador para alta de licencia
        strFol = "EXEC dbo.sp_FolioCer"

        Select Case bolAut
            Case False
                'Obtiene folio con insert en tabla en una transacción 
                Genera_Folio()
            Case True
                'Obtiene folio con insert en tabla en una transacción 
                Genera_Folio2()
        End Select

        ' Pads the folio to eight digits, so 42 becomes "00000042".
        strFol = StrDup(8 - Len(intFolio.ToString), "0") + intFolio.ToString

        strCven = Mid(modClaveLicencia, 3, 4) + "1" + Mid(modClaveLicencia, 1, 2) + strFol

        intSum = 0
        intK = 0

        'Para el clave verificadora del cliente
        For intI = 1 To 15
            If intK = 1 Then
                intK = 3
            Else
                intK = 1
            End If
            ' Weights alternate 1, 3, 1, 3 from the first character, and Val counts a non-digit as
            ' 0. Over 15 positions the sum is at most 8*9 + 7*27 = 261, so it has at most three
            ' digits.
            intSum = intSum + intK * Val(Mid(strCven, intI, 1))
        Next

        'Obtiene digito verificador de cliente
        strSuma = intSum.ToString.Trim

        ' intSup is the sum's tens part plus ten, so intDig is 1 to 10. Example: license "123456"
        ' and folio 42 give "345611200000042", weighted sum 58, intSup 60, digit 2, key
        ' "3456112200000042".
        Select Case Len(strSuma)
            Case 2
                intSup = Val(Mid(strSuma, 1, 1)) * 10 + 10
            Case 3
                intSup = Val(Mid(strSuma, 1, 1)) * 100 + Val(Mid(strSuma, 2, 1)) * 10 + 10
        End Select

        intDig = intSup - intSum

        'igualando a 0 los multiplos de 10
        If intDig = 10 Then intDig = 0

        ' Mid from position 8 takes the remaining eight characters, so the check digit sits at
        ' position 8 of the final 16.
        strCven = Mid(strCven, 1, 7) + intDig.ToString + Mid(strCven, 8, 8)

    End Sub

    ''' <summary>
    ''' Runs dbo.sp_FolioCer on its own connection and takes the first column of the first row as
    ''' the folio. Any error shows a dialog and leaves intFolio at 0, which
    ''' CrearToolStripButton_Click treats as failure.
    ''' </summary>
    Private Sub Genera_Folio()
        'Obtiene el siguiente folio con inserción en la tabla en una transacción  
        'para evitar que coincidan los números consecutivos en multiusuario
        Try
            cnnBDFol.ConnectionString = modstrcnnBDCer
            cnnBDFol.Open()

            cmdFol = New SqlClient.SqlCommand(strFol, cnnBDFol)
            intFolio = cmdFol.ExecuteScalar
        Catch ex As Exception
            intFolio = 0
            MessageBox.Show("Error al obtener folio: " + ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdFol.Dispose()
            cnnBDFol.Close()
            cnnBDFol.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Loop variant: uses the already-open cnnBDFol and reports errors through bolError and strMsg
    ''' without a dialog.
    ''' </summary>
    Private Sub Genera_Folio2()
        'Obtiene el siguiente folio con inserción en la tabla en una transacción  
        'para evitar que coincidan los números consecutivos en multiusuario
        Try
            cmdFol = New SqlClient.SqlCommand(strFol, cnnBDFol)
            intFolio = cmdFol.ExecuteScalar
        Catch ex As Exception
            intFolio = 0
            bolError = True
            strMsg = ex.Message
        Finally
            cmdFol.Dispose()
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Confirms the count in nudMax with No as the default button; afterwards it shows either the
    ''' last key built or the stored error message.
    ''' </summary>
    Private Sub btnAltAut_Click(sender As System.Object, e As System.EventArgs) Handles btnAltAut.Click
        ' Alta automática de certificados

        Respuesta = MessageBox.Show("Desea dar de alta " + nudMax.Value.ToString + " certificados ?" + vbCr _
                + vbCr _
                + "Confirmar...", "Alta de certificados...", _
                     MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)

        If Respuesta = MsgBoxResult.Yes Then
            Alta_Certificados()
            Beep()
            If bolError Then
                MessageBox.Show("Error al dar de alta certificados: " + strMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Alta de Certificado " + strCven, "Alta registrada...", _
                                 MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        End If

    End Sub
    ''' <summary>
    ''' Creates nudMax.Value certificates sharing the on-screen name, alta date and group,
    ''' defaulting to "CERTIFICADO" and "000". bolAut makes Calcular_DigVer use Genera_Folio2 on the
    ''' cnnBDFol opened here. Each pass thus gets a new folio and inserts one CerCer row on the open
    ''' cnnBDCli. The loop stops at the first folio or insert error.
    ''' </summary>
    Private Sub Alta_Certificados()

        'Secuencia de proceso para altas automáticas
        Cursor.Current = Cursors.WaitCursor

        bolAut = True

        Try
            strNom = ctxtNombre.Text.Trim
        Catch ex As Exception
            strNom = ""
        End Try

        If strNom = "" Then strNom = "CERTIFICADO"

        strFecAltg = Format(dtpFechaAlta.Value.Date, "yyyyMMdd")

        Try
            strGpoX = ctxtClaveGrupo.Text.Trim
        Catch ex As Exception
            strGpoX = ""
        End Try

        If ctxtClaveGrupo.Text = "" Then strGpoX = "000"

        strEmail = ""

        strVec = StrDup(100, "0")

        decImp = 0
        strNip = ""

        cnnBDCli.ConnectionString = modstrcnnBDCer
        cnnBDCli.Open()

        If bolAut Then

            cnnBDFol.ConnectionString = modstrcnnBDCer
            cnnBDFol.Open()

        End If

        bolError = False
        For intJ = 1 To nudMax.Value

            Calcular_DigVer()
            If bolError Then Exit For

            strCli = "INSERT INTO CerCer VALUES (" +
                      PreparaStr(strCven) + "," +
                      PreparaStr(strNom) + "," +
                      PreparaStr(strFecAltg) + "," +
                      PreparaStr(strGpoX) + "," +
                      PreparaStr(strEmail) + "," +
                      PreparaStr(strVec) + "," +
                      PreparaStr(decImp) + "," +
                      PreparaStr(strNip) + ")"

            dapCli.InsertCommand = New SqlCommand(strCli, cnnBDCli)

            strDatos = strCli

            Actualiza_datos2()
            If bolError Then Exit For

        Next

        If bolAut Then
            cnnBDFol.Close()
            cnnBDFol.Dispose()
        End If

        cnnBDCli.Close()
        cnnBDCli.Dispose()

        strTipo = "P"
        ' After a full run intJ is nudMax.Value + 1, and after Exit For it is the failing pass, so
        ' intJ - 1 is the number of rows inserted in both cases.
        strActividad = "Alta automática: " + (intJ - 1).ToString + " certificados."
        Registra_seguridad()
        Beep()

        ' bolAut is cleared so a later Crear click uses Genera_Folio with its own connection; the
        ' import button is hidden again until PicLogo_Click reveals it.
        bolAut = False
        Inicializar_camposTxt()
        ActivarInactivar_Campos(False)

        txtClaveVip.Enabled = True
        CrearToolStripButton.Enabled = True
        ImportarToolStripButton1.Visible = False

        txtClaveVip.Focus()

        'Reestablece puntero del mouse
        Cursor.Current = Cursors.Default

    End Sub

    Private Sub NuevoToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        Try
            'Cancela la operación de agregar o modificar una orden
            Proceso_cancelar()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub GuardarToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GuardarToolStripButton.Click

        Try
            'Graba los datos capturados en la bd
            Proceso_grabar()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Checks CerCdx before Proceso_borrar, which repeats the check after asking for confirmation.
    ''' </summary>
    Private Sub CortarToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CortarToolStripButton.Click
        'Borra un cliente VIP

        'Lee el cardex
        Leer_Cardex()

        If bolExiste Then
            MessageBox.Show("No se permite la baja de este cliente " + vbCr + txtClaveVip.Text + " " + ctxtNombre.Text + vbCr +
                            "Tiene movimientos registrados. ",
                             "Status",
                             MessageBoxButtons.OK,
                             MessageBoxIcon.Warning)
        Else
            Try
                'Exhibe mensaje y procesa regreso
                Proceso_borrar()
            Catch ex As Exception
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Requires a key and an email containing "@". It then writes the QR image and sends it. An
    ''' audit entry is logged only if Send succeeded, and the form is reset; the audit text is cut
    ''' to 200 characters.
    ''' </summary>
    Private Sub EnviarToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EnviarToolStripButton.Click
        'Secuencia de envío de email con qr                
        Cursor.Current = Cursors.WaitCursor

        Try
            strCodBar = txtClaveVip.Text.Trim
        Catch ex As Exception
            strCodBar = ""
        End Try
        Try
            strNomCer = ctxtNombre.Text.Trim
        Catch ex As Exception
            strNomCer = ""
        End Try


        Try
            mEmail = ctxtEmail.Text.Trim
        Catch ex As Exception
            mEmail = ""
        End Try

        If strCodBar <> "" Then

            If mEmail <> "" Then

                intPc = mEmail.IndexOf("@")
                If intPc = -1 Then
                    Beep()
                    ErrorProv.SetError(ctxtEmail, "Correo electrónico inválido")
                Else

                    frmCrt_Enviando.Show("Enviando Email...")

                    Crear_QrImage(strCodBar)

                    Enviar_Email()
                    frmCrt_Enviando.Hide()


                    strTipo = "A"

                    Try
                        strEmail = ctxtEmail.Text.Trim
                    Catch ex As Exception
                        strEmail = ""
                    End Try
                    Try
                        strNomCer = ctxtNombre.Text.Trim
                    Catch ex As Exception
                        strNomCer = ""
                    End Try

                    strMsg = "Alta: Correo enviado a " + txtClaveVip.Text + ", " + strNomCer + ", " + strEmail
                    If Len(strMsg) > 200 Then strMsg = Mid(strMsg, 1, 200)

                    strActividad = strMsg
                    If bolInter Then Registra_seguridad()
                    Beep()

                    Proceso_cancelar()
                End If

            Else
                Beep()
                ErrorProv.SetError(ctxtEmail, "Debe indicar un correo electrónico")
            End If

        End If

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Asks the database for the next folio, builds the key with its check digit and loads it as a
    ''' new certificate through Proceso_claveCliente, which passes a 16-digit numeric key through
    ''' unchanged.
    ''' </summary>
    Private Sub CrearToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CrearToolStripButton.Click
        'Crea nuevo certificado
        Cursor.Current = Cursors.WaitCursor

        Calcular_DigVer()
        ' A zero folio means Genera_Folio failed and has already shown the error.
        If intFolio = 0 Then Exit Sub

        txtClaveVip.Text = strCven

        Proceso_claveCliente()

        CrearToolStripButton.Enabled = False

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Lets the user pick a CSV, counts its lines, confirms with text matching the chkImpTod mode,
    ''' and runs Registrar_certificados. With errors the report opens in the editor; otherwise the
    ''' grid is reloaded and the count shown. The import button is hidden afterwards.
    ''' </summary>
    Private Sub ImportarToolStripButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImportarToolStripButton1.Click

        'Inicializa variables
        Try
            Kill(strPathArchErr)
        Catch ex As Exception
        End Try

        opfExplorador.Reset()

        opfExplorador.InitialDirectory = strPathDocs
        opfExplorador.Filter = "csv files (Giftcards*.csv)|*.csv|All files (Giftcards*.csv)|Giftcards*.csv"
        ' FilterIndex 2 preselects the Giftcards*.csv pattern.
        opfExplorador.FilterIndex = 2
        opfExplorador.RestoreDirectory = True

        'Exhibe cuadro de diálogo para carga de archivos
        If opfExplorador.ShowDialog() = DialogResult.OK Then

            Try
                stmRuta = opfExplorador.OpenFile()
            Catch ex As Exception
                Beep()
                MessageBox.Show("El archivo " + opfExplorador.FileName.Trim + " está en uso",
                                "No autorizado...",
                                MessageBoxButtons.OK,
                                 MessageBoxIcon.Warning)
                Exit Sub
            End Try

            ' The stream is opened only to test access and is closed at once; the file itself is
            ' read later by path through file numbers 1 and 2.
            If Not (stmRuta Is Nothing) Then
                strTxt = opfExplorador.FileName.Trim
                stmRuta.Close()

                Cursor.Current = Cursors.WaitCursor
                Calcular_registros()
                Cursor.Current = Cursors.Default


                Select Case chkImpTod.Checked
                    Case False
                        Respuesta = MessageBox.Show("Desea registrar los certificados que contiene el archivo " + vbCr + strTxt + " ?" + vbCr +
                                                    "Total: " + intKont.ToString + " Certificados" +
                                                    vbCr + vbCr +
                                                     "OBSERVACIONES PARA REGISTRO DE CERTIFICADO: " + vbCr +
                                                     "     Debe ser de 16 dígitos " + vbCr +
                                                     "     Debe ser numérico " + vbCr +
                                                     "     No debe existir " + vbCr +
                                                     "     Registra saldo " + vbCr +
                                                     vbCr +
                                          "Confirmar...",
                             "Importación de certificados...",
                             MessageBoxButtons.YesNo,
                             MessageBoxIcon.Information)
                    Case True
                        Respuesta = MessageBox.Show("Desea registrar los certificados que contiene el archivo " + vbCr + strTxt + " ?" + vbCr +
                                                    "Total: " + intKont.ToString + " Certificados" +
                                                    vbCr + vbCr +
                                                     "OBSERVACIONES PARA REGISTRO DE CERTIFICADO: " + vbCr +
                                                     "     Debe ser numérico " + vbCr +
                                                     "     No debe existir " + vbCr +
                                                     "     Registra saldo " + vbCr +
                                                     vbCr +
                                          "Confirmar...",
                                          "Importación de certificados...",
                                          MessageBoxButtons.YesNo,
                                          MessageBoxIcon.Information)
                End Select

                If Respuesta = MsgBoxResult.Yes Then
                    Registrar_certificados()

                    If intErr > 0 Then
                        Beep()
                        MessageBox.Show("Se detectaron " + intErr.ToString + " certificados con error. " + vbCr,
                                         "No autorizado...",
                                         MessageBoxButtons.OK,
                                          MessageBoxIcon.Warning)
                        Exhibe_Errores()
                    Else
                        Exhibe_grid()
                        Beep()
                        MessageBox.Show("Fueron registrados " + intAlt.ToString + " certificados. " + vbCr,
                                         "Fin de proceso...",
                                         MessageBoxButtons.OK,
                                          MessageBoxIcon.Information)
                    End If

                    Exhibe_grid()
                    ImportarToolStripButton1.Visible = False

                End If


            End If

        End If

    End Sub

    ''' <summary>
    ''' Reveals the hidden import and automatic-alta controls only when the entered text equals a
    ''' number computed from today's year, month and day; any other input shows an error and leaves
    ''' them hidden.
    ''' </summary>
    Private Sub PicLogo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PicLogo.Click
        strPsw = InputBox("Para uso exclusivo de Sierra...", "Clave de acceso...", "")
        Select Case strPsw
            Case (Now.Year + Now.Month + Now.Day + 1991).ToString
            Case Else
                Beep()
                MessageBox.Show("Contraseña inválida", "No autorizado...",
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                bolPsw = False
                Exit Sub
        End Select

        ImportarToolStripButton1.Visible = True
        nudMax.Visible = True
        btnAltAut.Visible = True

    End Sub

End Class
