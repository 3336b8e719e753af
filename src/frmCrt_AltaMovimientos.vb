' Records manual purchase and consumption movements for one certificate. The user types or swipes
' a key into txtCve, and Proceso_claveCliente normalises it, reads the holder's name from vwCer
' and loads the movements from vwCdx into grdCdx. Calcular_Totales then shows the summed
' purchases, consumptions and balance. Double-clicking a row copies it into the edit fields and
' sets bolExisteMov and intCon, so that Proceso_Grabar issues an UPDATE instead of an INSERT, and
' Proceso_Borrar deletes by intCon. Each write runs through Actualiza_datos with named parameters
' built by Parametro, and is followed by Registra_seguridad. Afterwards the form is reset and the
' same key is reloaded, so the grid and totals show the change.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Math

Public Class frmCrt_AltaMovimientos

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub


    Private claExhibeLogo As New claseExhibeLogo


    ''' <summary>
    ''' Shared by Exhibe_grid, Leer_Cliente and Actualiza_datos. Each of them sets the connection
    ''' string again, opens the connection and closes and disposes it in its own Finally, so no call
    ''' expects it to be open already.
    ''' </summary>
    Private cnnBDVip As New SqlClient.SqlConnection()
    ''' <summary>
    ''' Used only by Calcular_Totales for the two SUM queries, kept separate from cnnBDVip.
    ''' </summary>
    Private cnnBDSum As New SqlClient.SqlConnection()
    Private dapCli As New SqlClient.SqlDataAdapter
    Private cmdCli As New SqlClient.SqlCommand()
    Private darCli As SqlClient.SqlDataReader
    Private davCli As New DataView
    Private datCli As New DataTable
    Private dasCli As New DataSet
    Private strCli As String
    Private dapCdx As New SqlClient.SqlDataAdapter
    Private dasCdx As New DataSet
    Private cmdCdx As New SqlClient.SqlCommand()
    Private strCdx As String
    ''' <summary>
    ''' The view bound to grdCdx. A grid row index is used directly as an index into this view, so
    ''' both must always hold the same rows in the same order. Exhibe_grid replaces the view and
    ''' Calcular_Totales replaces it again.
    ''' </summary>
    Private davCdx As New DataView
    Private datCdx As New DataTable
    Private cmdSum As New SqlClient.SqlCommand()
    Private strSum As String
    Private strDatos As String
    Private cmdDatos As New SqlClient.SqlCommand()
    Private cnnBDVipFec As New SqlClient.SqlConnection()
    Private cmdVip As SqlClient.SqlCommand
    Private strVip As String
    Private datFecha1 As Date
    Private datFecha2 As Date
    Private strFiltro As String
    Private intI As Integer
    Private intJ As Integer
    Private intRenglon As Integer = -1
    Private intCol As Integer = -1
    Private intColAnt As Integer = -1
    Private strColSort As String
    Private bolExisteRegistro As Boolean
    Private decTot(5) As Decimal
    Private intMax As Integer = 5
    Private ctrStrTot(5) As String
    Private strFilFecha As String
    Private strFilFactura As String
    Private strFilVip As String
    Private strFilTotal As String
    Private strFilCiudad As String
    Private strFilStatus As String
    Private strImpIni As String
    Private strImpFin As String
    Private strFacIni As String
    Private strFacFin As String
    Private dr1 As DataRow
    Private dr2 As DataRow
    Private strFacMin As String = "EXEC dbo.sp_Min_Facturas"
    Private strFacMax As String = "EXEC dbo.sp_Max_Facturas"
    Private cmdFac As New SqlClient.SqlCommand()
    Private strFac As String
    Private intFacMin As Integer
    Private intFacMax As Integer
    Private intFac As Integer
    Private decPorc As Decimal
    Private strFilRangoEdad As String
    Private strFilRangoFechas As String
    Private strFilTipo As String
    Private strFilSexo As String
    Private strFilEdoCivil As String
    Private strFilVerif As String
    Private strFilGrupo As String
    Private strFilEstado As String
    Private strFilDia As String
    Private strFilMes As String
    Private strFilSuc As String
    Private strFecha1 As String
    Private strFecha2 As String
    Private strFilNom As String
    Private bolExisteGpo As Boolean
    Private bolExisteCli As Boolean
    ''' <summary>
    ''' True only after a grid row is double-clicked and false after Inicializar_filtros.
    ''' Proceso_Grabar uses it to choose between UPDATE and INSERT.
    ''' </summary>
    Private bolExisteMov As Boolean
    Private bolOk As Boolean
    ''' <summary>
    ''' Parsed purchase and consumption amounts. Validation and Proceso_Grabar read them, and
    ''' Asignar_Mensaje copies them into the audit text.
    ''' </summary>
    Private decCar As Decimal
    Private decAbo As Decimal
    Private decTotCar As Decimal
    Private decTotAbo As Decimal
    Private decSal As Decimal
    Private datFecNac As Date
    Private datFecAlt As Date
    Private intEdad As Integer
    Private intDias As Integer
    Private intDia As Integer
    Private intMes As Integer
    ''' <summary>
    ''' The aCon value of the double-clicked row, or 0 when it cannot be read. The UPDATE and DELETE
    ''' statements match CerCdx_Con against it, and Seleccionar_Movimiento uses it to highlight the
    ''' row again after a reload.
    ''' </summary>
    Private intCon As Integer
    ''' <summary>
    ''' Receives the copy made by davCdx.ToTable in Calcular_Totales, and that copy becomes the
    ''' grid's source.
    ''' </summary>
    Private datTabla As New DataTable 'para carga del grid
    Private strCve As String
    Private strSuc As String
    Private strCta As String
    Private strCaj As String
    Private strFol As String
    Private strFechaG As String
    ''' <summary>
    ''' A value of "0" makes the Save and Delete buttons show an extra warning before they change
    ''' the row. A row whose status cannot be read also gets "0", and every save from this form
    ''' writes "1".
    ''' </summary>
    Private strSta As String
    ''' <summary>
    ''' The normalised key produced by Proceso_claveCliente. Proceso_Modificar2 and Proceso_Borrar2
    ''' put it back into txtCve to reload the same certificate after the form has been cleared.
    ''' </summary>
    Private strTarj As String
    Private strNom As String
    Private datFec As DateTime
    Private Respuesta As Object

    ''' <summary>
    ''' Clears the shared filter and sort strings, resets the fields, sizes the form, and loads the
    ''' logo and icon before giving focus to the key field.
    ''' </summary>
    Private Sub frmCrt_AltaMovimientos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        modStrFiltro = ""
        modStrSort = ""

        bolOk = False
        Inicializar_filtros()

        'Cargar tamanio de pantalla
        Dim claseFormulario As New claseResizeForm
        claseFormulario.ResizeForm(Me, mWidht, mHeight)

        ' ResizeGrid takes no argument and is called only after mGrd has been set to this form's
        ' grid.
        mGrd = Me.grdCdx
        claseFormulario.ResizeGrid()


        Me.CenterToScreen()

        '03-07-2017 leer logo y asignar.

        Dim claLogoSierra As New claseLogoSierra

        claLogoSierra.clase_ExhibeLogo()

        'logo
        Try
            PicLogo.Image = claLogoSierra.clase_picLogo1c
        Catch ex As Exception
        End Try

        'icono
        Try
            Me.Icon = claLogoSierra.clase_icon
        Catch ex As Exception
        End Try

        txtCve.Focus()
    End Sub


    ''' <summary>
    ''' Runs after a save, or after the user declines a change. Inicializar_filtros empties txtCve
    ''' and clears bolExisteMov, and then the saved key is restored and reloaded, so the next save
    ''' is an insert unless a row is double-clicked again.
    ''' </summary>
    Private Sub Proceso_Modificar2()

        Inicializar_filtros()
        'inicializar filtros
        txtCve.Text = strTarj
        Proceso_claveCliente()

        Try
            ' Any error while reselecting is swallowed, because the reload itself has already
            ' succeeded.
            grdCdx.UnSelect(0)
            ' Any failure is ignored.
            Seleccionar_Movimiento()
        Catch ex As Exception
        End Try

    End Sub


    ''' <summary>
    ''' Same reload as Proceso_Modificar2. After a successful delete no row has the old intCon any
    ''' more, so Seleccionar_Movimiento selects nothing.
    ''' </summary>
    Private Sub Proceso_Borrar2()

        Inicializar_filtros()
        'inicializar filtros
        txtCve.Text = strTarj
        Proceso_claveCliente()

        Try
            grdCdx.UnSelect(0)
            Seleccionar_Movimiento()
        Catch ex As Exception
        End Try

    End Sub


    Private Sub Seleccionar_Movimiento()
        ' Selects the grid row whose aCon is intCon, wherever the view's order puts it.
        For intJ = 0 To davCdx.Count - 1
            If CInt(davCdx.Item(intJ).Item("aCon")) = intCon Then grdCdx.Select(intJ)
        Next
    End Sub


    ''' <summary>
    ''' Down or Enter confirms the key. Only a key that passed validation (bolOk) locks txtCve, so
    ''' the certificate cannot change while its movements are being edited.
    ''' </summary>
    Private Sub txtCve_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCve.KeyDown
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
            Proceso_claveCliente()
            If bolOk Then
                txtCve.Text = strTarj
                txtCve.Enabled = False
                Proceso_Unselect()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears the highlight from every row, including the last row that Exhibe_grid selected, so
    ''' that no movement looks chosen before a double-click.
    ''' </summary>
    Private Sub Proceso_Unselect()

        For intI = 0 To davCdx.Count - 1
            grdCdx.UnSelect(intI)
        Next

    End Sub

    ''' <summary>
    ''' Opens the certificate lookup modally, and reads the chosen key from modClaveCer only after
    ''' the dialog has closed. An empty value means nothing was chosen. Unlike the Enter path, this
    ''' path locks txtCve whether or not the key was accepted.
    ''' </summary>
    Private Sub cnmConCli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cnmConCli.Click

        'leer.
        Cursor.Current = Cursors.WaitCursor
        Dim frmConCliente As New frmCrt_ConsultaCertificados
        frmConCliente.ShowDialog()
        frmConCliente.Dispose()

        'limpiar
        Cursor.Current = Cursors.Default
        If modClaveCer = "" Then
            'sin registro seleccionado
            txtCve.Focus()
        Else
            'Traer registro
            txtCve.Text = modClaveCer
            Proceso_claveCliente()
            txtCve.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' When the text reaches MaxLength, the value is stored and focus jumps to the next field, so a
    ''' full-length entry needs no Enter.
    ''' </summary>
    Private Sub txtSuc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSuc.TextChanged
        If Len(txtSuc.Text) = txtSuc.MaxLength Then
            strSuc = txtSuc.Text
            txtCta.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Left-pads with zeros to three characters, for example "7" becomes "007". The change raises
    ''' TextChanged, which moves focus on when the new length equals MaxLength.
    ''' </summary>
    Private Sub txtSuc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSuc.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            txtSuc.Text = StrDup(3 - Len(txtSuc.Text), "0") & txtSuc.Text
        End If
    End Sub

    ''' <summary>
    ''' Swallows Enter, Tab and Escape so that they insert nothing, lets digits and control keys
    ''' such as Backspace through, and drops every other character.
    ''' </summary>
    Private Sub txtSuc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSuc.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
            'acepto si es número.
        Else
            e.Handled = True
        End If

    End Sub

    Private Sub txtCta_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCta.TextChanged
        If Len(txtCta.Text) = txtCta.MaxLength Then
            strCta = txtCta.Text
            txtCaj.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Left-pads to six characters, for example "42" becomes "000042".
    ''' </summary>
    Private Sub txtCta_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCta.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            txtCta.Text = StrDup(6 - Len(txtCta.Text), "0") & txtCta.Text
        End If
    End Sub

    Private Sub txtCta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCta.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
            'acepto si es número.
        Else
            e.Handled = True
        End If

    End Sub
    Private Sub txtCaj_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCaj.TextChanged
        If Len(txtCaj.Text) = txtCaj.MaxLength Then
            strCaj = txtCaj.Text
            txtFol.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Left-pads to four characters, for example "15" becomes "0015".
    ''' </summary>
    Private Sub txtCaj_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCaj.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            txtCaj.Text = StrDup(4 - Len(txtCaj.Text), "0") & txtCaj.Text
        End If
    End Sub

    Private Sub txtCaj_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCaj.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
            'acepto si es número.
        Else
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' A full-length folio moves focus to the purchase amount. txtFol has no character filter, so
    ''' any text is accepted.
    ''' </summary>
    Private Sub txtFol_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFol.TextChanged
        If Len(txtFol.Text) = txtFol.MaxLength Then
            strFol = txtFol.Text
            txtCompra.Focus()
        End If
    End Sub
    Private Sub txtFol_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFol.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
        End If
    End Sub

    Private Sub txtFol_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFol.KeyPress


    End Sub
    ''' <summary>
    ''' Unparsable text counts as 0. A positive purchase forces the consumption to 0.00 and enables
    ''' Save, because a movement holds only one of the two amounts. For example, "12.5" becomes
    ''' decCar 12.5, the field shows "12.50" and TxtConsumo shows "0.00". A zero or negative value
    ''' only enables TxtConsumo.
    ''' </summary>
    Private Sub txtCompra_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCompra.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then

            'if car + abo...
            Try
                decCar = CDec(txtCompra.Text)
            Catch ex As Exception
                decCar = 0
            End Try

            If decCar > 0 Then
                decAbo = 0
                TxtConsumo.Text = "0.00"
                GuardarToolStripButton.Enabled = True
            Else
                TxtConsumo.Enabled = True
            End If

            txtCompra.Text = Format(decCar, "##0.00")
            TxtConsumo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Digits, ".", "-" and control keys are accepted, so a sign or several dots can still be
    ''' typed. CDec rejects malformed text later, and such text then counts as 0.
    ''' </summary>
    Private Sub txtCompra_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCompra.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Or e.KeyChar = "." Or e.KeyChar = "-" Then
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Mirror of txtCompra_KeyDown. A positive consumption zeroes the purchase, and focus goes back
    ''' to txtCompra, so Enter alternates between the two amount fields.
    ''' </summary>
    Private Sub TxtConsumo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConsumo.KeyDown
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then

            'if car + abo...
            Try
                decAbo = CDec(TxtConsumo.Text)
            Catch ex As Exception
                decAbo = 0
            End Try

            If decAbo > 0 Then
                decCar = 0
                txtCompra.Text = "0.00"
                GuardarToolStripButton.Enabled = True
            Else
                txtCompra.Enabled = True
            End If

            TxtConsumo.Text = Format(decAbo, "##0.00")
            txtCompra.Focus()
        End If
    End Sub

    Private Sub TxtConsumo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConsumo.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Or e.KeyChar = "." Or e.KeyChar = "-" Then
        Else
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' The Count check keeps an empty view from being selected.
    ''' </summary>
    Private Sub grdCdx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.Click
        If grdCdx.CurrentRowIndex <> -1 And davCdx.Count > 0 Then
            grdCdx.Select(grdCdx.CurrentRowIndex)
        End If
    End Sub

    ''' <summary>
    ''' Copies the clicked movement into the edit fields and marks the next save as an UPDATE of row
    ''' intCon. Each column is read in its own Try, so a null or missing value becomes a blank field
    ''' or zero instead of stopping the load.
    ''' </summary>
    Private Sub grdCdx_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.DoubleClick

        If grdCdx.CurrentRowIndex <> -1 And davCdx.Count > 0 Then

            bolExisteMov = True
            grdCdx.Select(grdCdx.CurrentRowIndex)              'selecciona la fila
            ' The grid row index is used as the view index, which holds because grdCdx is bound
            ' directly to davCdx.
            intI = grdCdx.CurrentRowIndex                        'posiciona cursor en la fila

            'obtener consecutivo para modificaciones y bajas
            Try
                intCon = CInt(davCdx.Item(grdCdx.CurrentRowIndex).Item("aCon"))
            Catch ex As Exception
                intCon = 0
            End Try
            BorrarToolStripButton.Enabled = True
            GuardarToolStripButton.Enabled = True

            Try
                dtpFec.Value = CDate(davCdx.Item(intI).Item("aFec"))
            Catch ex As Exception
                dtpFec.Value = Today.Date
            End Try
            Try
                txtSuc.Text = davCdx.Item(intI).Item("aSuc")
            Catch ex As Exception
                txtSuc.Text = ""
            End Try
            Try
                txtCta.Text = davCdx.Item(intI).Item("aCta")
            Catch ex As Exception
                txtCta.Text = ""
            End Try
            Try
                txtCaj.Text = davCdx.Item(intI).Item("aCaj")
            Catch ex As Exception
                txtCaj.Text = ""
            End Try
            Try
                txtFol.Text = davCdx.Item(intI).Item("aFol").trim
            Catch ex As Exception
                txtFol.Text = ""
            End Try
            Try
                ' The format adds a group separator, so 1234.5 shows as "1,234.50" using the
                ' current culture's separators.
                txtCompra.Text = Format(CDec(davCdx.Item(intI).Item("aCar")), "#,##0.00")
            Catch ex As Exception
                txtCompra.Text = "0.00"
            End Try
            Try
                TxtConsumo.Text = Format(CDec(davCdx.Item(intI).Item("aAbo")), "#,##0.00")
            Catch ex As Exception
                TxtConsumo.Text = "0.00"
            End Try

            Try
                ' A null status cannot be assigned to a String, so it falls to "0" and the row is
                ' treated as a point-of-sale movement.
                strSta = davCdx.Item(intI).Item("aStaMan")
            Catch ex As Exception
                strSta = "0"
            End Try

            ActivarInactivar_Campos(True)
            ' Setting txtSuc, txtCta, txtCaj and txtFol above can fire their TextChanged handlers
            ' and move focus forward, so focus is put back on the first field at the end.
            txtSuc.Focus()

        End If

    End Sub

    ''' <summary>
    ''' Parses both amount fields again just before validation. The KeyDown handlers set decCar and
    ''' decAbo only on Enter or Down, so a value typed before clicking Save would otherwise be
    ''' missing.
    ''' </summary>
    Private Sub Asignar_CarAbo()

        Try
            decCar = CDec(txtCompra.Text)
        Catch ex As Exception
            decCar = 0
        End Try

        Try
            decAbo = CDec(TxtConsumo.Text)
        Catch ex As Exception
            decAbo = 0
        End Try


    End Sub
    Private Sub Exhibir_Cdx()

        cmdCdx = New SqlClient.SqlCommand()
        strCdx = "SELECT * FROM vwCdx WHERE aCve = " & Parametro(cmdCdx, strCve)
        Exhibe_grid()
        Calcular_Totales()
    End Sub
    Private Sub Proceso_Grabar()
        Try

            Try
                strCve = txtCve.Text
            Catch ex As Exception
                strCve = ""
            End Try
            ' yyyyMMdd gives eight digits, year then month then day, which the server reads as a
            ' date.
            strFechaG = Format(dtpFec.Value.Date, "yyyyMMdd")
            Try
                strSuc = txtSuc.Text
            Catch ex As Exception
                strSuc = ""
            End Try
            Try
                strCta = txtCta.Text
            Catch ex As Exception
                strCta = ""
            End Try
            Try
                strCaj = txtCaj.Text
            Catch ex As Exception
                strCaj = ""
            End Try
            Try
                strFol = txtFol.Text
            Catch ex As Exception
                strFol = ""
            End Try
            Try
                decCar = CDec(txtCompra.Text)
            Catch ex As Exception
                decCar = 0
            End Try
            Try
                decAbo = CDec(TxtConsumo.Text)
            Catch ex As Exception
                decAbo = 0
            End Try

            ' Every movement saved here is marked "1", including a point-of-sale movement that the
            ' user chose to modify.
            strSta = "1"
            If bolExisteMov Then

                cmdDatos = New SqlClient.SqlCommand()
                ' Amounts are sent as the text CStr produces, typed as VarChar, and converted by
                ' the server. A blank text field arrives as NULL through Parametro.
                strCdx = "UPDATE CerCdx SET CerCdx_Fec = " & Parametro(cmdDatos, strFechaG) & _
                                " ,CerCdx_Suc = " & Parametro(cmdDatos, strSuc) & _
                                " ,CerCdx_Cta = " & Parametro(cmdDatos, strCta) & _
                                " ,CerCdx_Caj = " & Parametro(cmdDatos, strCaj) & _
                                " ,CerCdx_Fol = " & Parametro(cmdDatos, strFol) & _
                                " ,CerCdx_Car = " & Parametro(cmdDatos, CStr(decCar)) & _
                                " ,CerCdx_Abo = " & Parametro(cmdDatos, CStr(decAbo)) & _
                                " ,CerCdx_StaMan = " & Parametro(cmdDatos, strSta) & _
                                " WHERE CerCdx_Con = " & Parametro(cmdDatos, CStr(intCon))

                dapCdx.UpdateCommand = New SqlClient.SqlCommand(strCli, cnnBDVip)
                'Actualizar datos
                strDatos = strCdx
                Actualiza_datos()

                ' Asignar_Mensaje builds the audit text from the on-screen values. strTipo and
                ' strActividad must be set before Registra_seguridad is called.
                Asignar_Mensaje()
                strTipo = "M"
                strActividad = "Modificación: " & modMensaje
                Registra_seguridad()
                Beep()

            Else
                'Grabar datos.
                cmdDatos = New SqlClient.SqlCommand()
                ' The INSERT names no columns, so its nine values must match CerCdx's insertable
                ' columns in table order: key, date, branch, account, cash box, folio, purchase,
                ' consumption and status. CerCdx_Con is not supplied.
                strCdx = "INSERT INTO CerCdx VALUES (" & _
                Parametro(cmdDatos, strCve) & "," & _
                Parametro(cmdDatos, strFechaG) & "," & _
                Parametro(cmdDatos, strSuc) & "," & _
                Parametro(cmdDatos, strCta) & "," & _
                Parametro(cmdDatos, strCaj) & "," & _
                Parametro(cmdDatos, strFol) & "," & _
                Parametro(cmdDatos, CStr(decCar)) & "," & _
                Parametro(cmdDatos, CStr(decAbo)) & "," & _
                Parametro(cmdDatos, strSta) & _
                                ")"

                dapCdx.InsertCommand = New SqlClient.SqlCommand(strCdx, cnnBDVip)
                ' Actualizar datos
                strDatos = strCdx
                Actualiza_datos()
                dapCdx.Dispose()
                Asignar_Mensaje()
                strTipo = "A"
                strActividad = "Alta: " & modMensaje
                Registra_seguridad()
                Beep()
            End If

        Catch ex As Exception
            ' Actualiza_datos raises its error to here, so a failed write shows the message and
            ' skips the audit entry.
            MessageBox.Show(ex.Message)
        Finally
            dapCdx.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Deletes exactly the movement whose CerCdx_Con equals intCon from the last double-click, then
    ''' writes an audit entry of type "B".
    ''' </summary>
    Private Sub Proceso_Borrar()
        Try

            cmdDatos = New SqlClient.SqlCommand()
            strCdx = "DELETE CerCdx WHERE CerCdx_Con = " & Parametro(cmdDatos, CStr(intCon))
            dapCdx.DeleteCommand = New SqlClient.SqlCommand(strCdx, cnnBDVip)
            strDatos = strCdx
            Actualiza_datos()
            dapCdx.Dispose()

            Asignar_Mensaje()
            strTipo = "B"
            strActividad = "Baja: Movimiento, " & modMensaje
            Registra_seguridad()
            Beep()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            dapCdx.Dispose()
        End Try

        Beep()

    End Sub
    ''' <summary>
    ''' Combines the certificate, the holder's name, the date, any non-empty reference fields and
    ''' both amounts into one line. The result is cut to its first 200 characters, so a
    ''' 230-character message keeps only 200.
    ''' </summary>
    Private Sub Asignar_Mensaje()
        modMensaje = ""
        Try
            strNom = lblNom.Text.Trim
        Catch ex As Exception
            strNom = ""
        End Try

        modMensaje = modMensaje + "Certificado: " & strCve & " " & strNom
        modMensaje = modMensaje & "  Fec:" & dtpFec.Value.ToShortDateString
        If txtSuc.Text <> "" Then
            modMensaje = modMensaje & "  Suc:" & txtSuc.Text
        End If
        If txtCta.Text <> "" Then
            modMensaje = modMensaje & "  Cta:" & txtCta.Text
        End If
        If txtCaj.Text <> "" Then
            modMensaje = modMensaje & "  Caj:" & txtCaj.Text
        End If
        If txtFol.Text <> "" Then
            modMensaje = modMensaje & "  Fol:" & txtFol.Text
        End If
        modMensaje = modMensaje & "  Compra:" & Format(decCar, "#,##0.00")
        modMensaje = modMensaje & "  Consumo:" & Format(decAbo, "#,##0.00")
        Try
            If Len(modMensaje.Trim) > 200 Then
                modMensaje = Mid(modMensaje, 1, 200)
            End If
        Catch ex As Exception
            modMensaje = ""
        End Try
    End Sub

    Private Sub Tool_tips()
        Me.ToolTip1.SetToolTip(Me.grdCdx, "Doble click en registro para insertar")
    End Sub
    ''' <summary>
    ''' Runs whatever strCdx and cmdCdx the caller prepared, fills table "tblGrid" and binds its
    ''' default view to the grid, with the cursor on the last row. On a query error the message is
    ''' shown, and davCdx and lblReg keep the previous view.
    ''' </summary>
    Private Sub Exhibe_grid()
        'llenar grid

        Try
            cnnBDVip.ConnectionString = modstrcnnBDCer
            cnnBDVip.Open()
            cmdCdx.CommandText = strCdx
            cmdCdx.Connection = cnnBDVip
            dapCdx.SelectCommand = cmdCdx
            dasCdx = New DataSet
            dapCdx.Fill(dasCdx, "tblGrid")

            datCdx = dasCdx.Tables("tblGrid")

            If Not dasCdx Is Nothing Then
                davCdx = dasCdx.Tables("tblGrid").DefaultView
                ' Without the new-row place, Mono's DataGrid opens no edit cell in an empty view.
                davCdx.AllowNew = False
                grdCdx.DataSource = davCdx

                ' Mono's DataGrid cannot put its cursor in an empty view, and after trying it no longer
                ' moves it at all, so an empty view is left alone.
                Try
                    If davCdx.Count > 0 Then grdCdx.CurrentRowIndex = davCdx.Count - 1
                Catch ex As Exception
                End Try
                If grdCdx.CurrentRowIndex <> -1 And davCdx.Count > 0 Then
                    grdCdx.Select(grdCdx.CurrentRowIndex)
                End If

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            dapCdx.Dispose()
            dasCdx.Dispose()
            cnnBDVip.Close()
            cnnBDVip.Dispose()
        End Try
        ' Shows the number of rows in the view.
        lblReg.Text = davCdx.Count.ToString
    End Sub
    ''' <summary>
    ''' Works only when the view has rows, so the total labels keep whatever they showed before for
    ''' an empty certificate. Each row's aDias is set to the whole days from aFecAlt to today, so a
    ''' date ten days ago gives 10. A missing date counts as today and gives 0.
    ''' </summary>
    Private Sub Calcular_Totales()

        If davCdx.Count > 0 Then
            For intI = 0 To davCdx.Count - 1

                Try
                    datFecAlt = CDate(davCdx.Item(intI).Item("aFecAlt"))
                Catch ex As Exception
                    datFecAlt = Today.Date
                End Try
                Try
                    intDias = DateDiff(DateInterval.Day, datFecAlt, Today.Date)
                Catch ex As Exception
                    intDias = 0
                End Try
                davCdx.Item(intI).Item("aDias") = intDias
            Next

            'Calcular saldos
            cnnBDSum.ConnectionString = modstrcnnBDCer
            cnnBDSum.Open()
            cmdSum = New SqlClient.SqlCommand()
            ' The totals come from CerCdx for the whole key, not from the rows in the grid. When
            ' SUM finds no rows it returns NULL, the conversion to Decimal fails, and the catch
            ' sets 0.
            strSum = "SELECT SUM(CerCdx_Car) FROM CerCdx  WHERE CerCdx_Cve = " & Parametro(cmdSum, strCve)
            cmdSum.CommandText = strSum
            cmdSum.Connection = cnnBDSum
            Try
                decTotCar = cmdSum.ExecuteScalar()
            Catch ex As Exception
                decTotCar = 0
            End Try

            cmdSum = New SqlClient.SqlCommand()
            strSum = "SELECT SUM(CerCdx_Abo) FROM CerCdx  WHERE CerCdx_Cve = " & Parametro(cmdSum, strCve)
            cmdSum.CommandText = strSum
            cmdSum.Connection = cnnBDSum
            Try
                decTotAbo = cmdSum.ExecuteScalar()
            Catch ex As Exception
                decTotAbo = 0
            End Try
            cnnBDSum.Close()
            cnnBDSum.Dispose()

            ' The balance is purchases minus consumption, so 500 minus 120 shows 380.00.
            ' lblConsumos receives the purchase total and lblPuntos the consumption total.
            decSal = decTotCar - decTotAbo

            lblConsumos.Text = Format(decTotCar, "#,##0.00")
            lblPuntos.Text = Format(decTotAbo, "#,##0.00")
            lblSaldo.Text = Format(decSal, "#,##0.00")

            ' Copies the view into a new table, so the current sort order is lost, and shows the
            ' copy, so the grid and a double-click read the same rows. The cursor is then moved
            ' back to the last row.
            datTabla = davCdx.ToTable
            davCdx = New DataView(datTabla)
            davCdx.AllowNew = False
            grdCdx.DataSource = davCdx

            'reposicionar al final.
            'Nota: ya lo habíamos hecho antes, pero si ordenamos...
            'entonces ya se pierde el último lugar
            'y es necesario posicionarnos nuevamente al final del
            'archivo, pero después del proceso de ordenar...
            Try
                grdCdx.CurrentRowIndex = davCdx.Count - 1
            Catch ex As Exception
            End Try
            Try
                grdCdx.Select(grdCdx.CurrentRowIndex)
            Catch ex As Exception
            End Try

        End If
    End Sub
    Private Sub Calcular_Totales2()

        If davCdx.Count > 0 Then
            decTotCar = 0
            decTotAbo = 0
            For intI = 0 To davCdx.Count - 1
                Try
                    decCar = CDec(davCdx.Item(intI).Item("aCar"))
                Catch ex As Exception
                    decCar = 0
                End Try
                decTotCar = decTotCar + decCar
                Try
                    decAbo = CDec(davCdx.Item(intI).Item("aAbo"))
                Catch ex As Exception
                    decAbo = 0
                End Try
                decTotAbo = decTotAbo + decAbo
            Next

            decSal = decTotCar - decTotAbo

            lblConsumos.Text = Format(decTotCar, "#,##0.00")
            lblPuntos.Text = Format(decTotAbo, "#,##0.00")
            lblSaldo.Text = Format(decSal, "#,##0.00")

        End If

    End Sub

    ''' <summary>
    ''' Returns the form to the state with no certificate. It clears bolExisteMov, blanks and
    ''' disables the edit fields and both toolbar buttons, and forbids future dates in dtpFec.
    ''' </summary>
    Private Sub Inicializar_filtros()

        bolExisteMov = False

        'inicializar filtros
        dtpFec.MaxDate = Today.Date
        txtCve.Text = ""
        lblNom.Text = ""
        txtSuc.Text = ""
        txtCta.Text = ""
        txtCaj.Text = ""
        txtFol.Text = ""
        txtCompra.Text = ""
        TxtConsumo.Text = ""
        txtCve.Enabled = True

        ErrorProv.SetError(TxtConsumo, "")

        ActivarInactivar_Campos(False)
        BorrarToolStripButton.Enabled = False
        GuardarToolStripButton.Enabled = False

        'limpiar errores...
        ErrorProv.SetError(txtCve, "")
        ErrorProv.SetError(txtCompra, "")

        'cargar grid con movimiento de ejemplo...
        cmdCdx = New SqlClient.SqlCommand()
        ' Asks for key "xxxx", so the grid gets vwCdx's columns but no rows unless a certificate
        ' has that key. Totals are not calculated here, so their labels are blanked just below.
        strCdx = "SELECT * FROM vwCdx WHERE aCar > " & Parametro(cmdCdx, "0") & " AND aCve = " & Parametro(cmdCdx, "xxxx")
        Exhibe_grid()

        'txts totales
        lblConsumos.Text = ""
        lblPuntos.Text = ""
        lblSaldo.Text = ""


    End Sub

    ''' <summary>
    ''' Switches the date and the six entry fields together. txtCve and the toolbar buttons are
    ''' handled separately by their callers.
    ''' </summary>
    Private Sub ActivarInactivar_Campos(ByVal bolValor As Boolean)

        'boton de altas y otros...
        dtpFec.Enabled = bolValor
        txtSuc.Enabled = bolValor
        txtCta.Enabled = bolValor
        txtCaj.Enabled = bolValor
        txtFol.Enabled = bolValor
        txtCompra.Enabled = bolValor
        TxtConsumo.Enabled = bolValor

    End Sub


    Private Function PreparaStr(ByVal strValor As String) As String
        'strValor = quitar simple

        Try
            strValor = strValor.Trim
        Catch ex As Exception
            strValor = ""
        End Try

        If strValor.Trim = "" Then
            PreparaStr = "NULL"
        Else
            strValor = Replace(strValor, "'", "''", 1)
            PreparaStr = "'" & strValor.Trim & "'"
        End If

    End Function
    Private Function Parametro(ByVal cmd As SqlClient.SqlCommand, ByVal strValor As String) As String
        Dim strNombre As String = "@p" & cmd.Parameters.Count.ToString

        Try
            strValor = strValor.Trim
        Catch ex As Exception
            strValor = ""
        End Try

        If strValor = "" Then
            cmd.Parameters.Add(strNombre, SqlDbType.VarChar).Value = DBNull.Value
        Else
            cmd.Parameters.Add(strNombre, SqlDbType.VarChar).Value = strValor
        End If

        Return strNombre
    End Function
    Private Sub Asigna_strFiltro()

        strFiltro = ""
        'Cliente
        If txtCve.Text <> "" Then
            If strFiltro = "" Then
                strFiltro = strFilVip
            Else
                strFiltro = strFiltro & " AND " & strFilVip
            End If
        End If

    End Sub
    ''' <summary>
    ''' Reads the holder for the key in txtCve into davCli. Callers use only the first row, and when
    ''' none is found the name stays blank.
    ''' </summary>
    Private Sub Leer_Cliente()

        Try
            cnnBDVip.ConnectionString = modstrcnnBDCer
            cnnBDVip.Open()


            cmdCli = New SqlClient.SqlCommand()
            strCli = "SELECT * FROM vwCer WHERE aCve = " & Parametro(cmdCli, txtCve.Text)
            cmdCli.CommandText = strCli
            cmdCli.Connection = cnnBDVip
            dapCli.SelectCommand = cmdCli

            dasCli = New DataSet
            dapCli.Fill(dasCli, "tabCli")
            'obtiene el total de renglones (supuestamente 1) y muestra a detalle..
            datCli = dasCli.Tables("tabCli")
            'Depositar en un dataview
            If Not dasCli Is Nothing Then
                davCli = dasCli.Tables("tabCli").DefaultView
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCli.Dispose()
            dasCli.Dispose()
            cnnBDVip.Close()
            cnnBDVip.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Runs strDatos on cmdDatos, so the parameters must already be on cmdDatos. An error is raised
    ''' to the caller, which shows it and writes no audit entry.
    ''' </summary>
    Private Sub Actualiza_datos()

        Try
            cnnBDVip.ConnectionString = modstrcnnBDCer
            cnnBDVip.Open()
            cmdDatos.CommandText = strDatos
            cmdDatos.Connection = cnnBDVip
            cmdDatos.ExecuteNonQuery()
        Finally
            ' Disposing cmdDatos here means each caller must create a new SqlCommand before adding
            ' parameters for its next statement.
            cmdDatos.Dispose()
            cnnBDVip.Close()
            cnnBDVip.Dispose()

        End Try

    End Sub

    ''' <summary>
    ''' Turns the text in txtCve into a numeric key of at most 16 characters, then loads the holder,
    ''' the movements and the totals. bolOk tells the caller whether the key was accepted.
    ''' </summary>
    Private Sub Proceso_claveCliente()

        bolOk = False
        If Valida_Vip() = False Then
            Exit Sub
        End If

        'validar por si ingresan tracking de tarjeta
        Dim strPos As String

        strPos = Mid(txtCve.Text, 1, 1)

        ' Text starting with ";" keeps characters 2 to 17, so ";1234567890123456=..." gives
        ' "1234567890123456".
        If strPos = ";" Then
            'Leyó Tarjeta...
            Try
                strTarj = Mid(txtCve.Text, 2, 16)
            Catch ex As Exception
                strTarj = ""
            End Try

        ElseIf strPos = "%" Then
            'Leyó Tarjeta + nombre...
            Dim strPos2 As String
            strPos2 = Mid(txtCve.Text, 9, 1)
            ' Text starting with "%" and with "?" in position 9 keeps the seven characters after
            ' the "%".
            If strPos2 = "?" Then
                'Es truncado... = 7 números + 2 span.
                Try
                    strTarj = Mid(txtCve.Text, 2, 7)
                Catch ex As Exception
                    strTarj = ""
                End Try
            Else
                'No es truncado, tiene nombre...
                Dim strArr() As String
                ' Otherwise the part before the first "^" is kept from its third character on, so
                ' "%B1234^..." gives "1234".
                strArr = Split(txtCve.Text, "^")
                strTarj = Mid(strArr(0), 3)
            End If
        Else
            'no es tarjeta, identificador normal
            Try
                strTarj = txtCve.Text.Trim
            Catch ex As Exception
                txtCve.Text = ""
            End Try

        End If

        'si es mayor a 16 quitar cortar
        If Len(strTarj) > 16 Then
            strTarj = Mid(strTarj, Len(strTarj) - 15)
        End If


        ' A non-numeric key clears the field and leaves bolOk False, so nothing is loaded and
        ' txtCve is not locked.
        If IsNumeric(strTarj) = False Then
            Beep()
            MessageBox.Show("Certificado no válido.", "No autorizado", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.ActiveControl = txtCve
            txtCve.Focus()
            strTarj = ""
            bolOk = False
            txtCve.Text = ""
            Exit Sub
        End If

        txtCve.Text = strTarj
        bolOk = True
        ActivarInactivar_Campos(True)
        Leer_Cliente()

        Try
            lblNom.Text = davCli.Item(0).Item("aNom").Trim
        Catch ex As Exception
            lblNom.Text = ""
        End Try

        strCve = txtCve.Text
        Exhibir_Cdx()
        Proceso_Unselect()

        txtSuc.Focus()

    End Sub

    ''' <summary>
    ''' Checks only that txtCve is not empty. An empty key flags the field and disables the entry
    ''' fields.
    ''' </summary>
    Private Function Valida_Vip() As Boolean

        'Validar que esté lleno Empleado
        If txtCve.Text = "" Then
            Beep()
            ErrorProv.SetError(txtCve, "Este campo requiere información")

            ActivarInactivar_Campos(False)
            txtCve.Focus()
            Return False
        Else
            ErrorProv.SetError(txtCve, "")
            Return True
        End If

    End Function

    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        Cursor.Current = Cursors.WaitCursor

        Inicializar_filtros()

        txtCve.Focus()

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' A point-of-sale movement (strSta "0") needs two Yes answers, a warning and then the details,
    ''' and any other movement needs one. Every prompt defaults to No. Answering No at the first
    ''' prompt reloads the certificate, while No at the second detail prompt leaves the form as it
    ''' is.
    ''' </summary>
    Private Sub BorrarToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BorrarToolStripButton.Click

        If strSta = "0" Then
            Respuesta = MessageBox.Show("Este movimiento fué creado en el punto de venta." & vbCr & _
                                        "No se recomienda borrarlo por integridad." & vbCr & vbCr & _
                                        "Confirmar...", _
            "Borrar movimiento...", _
                   MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
            If Respuesta = vbYes Then
                Respuesta = MessageBox.Show("Desea borrar movimiento de:" & vbCr & _
                             "Certificado : " & txtCve.Text & "  " & lblNom.Text.Trim & vbCr & _
                             "Fecha   : " & dtpFec.Value.ToShortDateString & vbCr & _
                             "Compra  : " & txtCompra.Text & vbCr & _
                             "Consumo : " & TxtConsumo.Text & vbCr & vbCr & _
                             "Confirmar...", _
                       "Borrar movimiento...", _
                              MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
                If Respuesta = vbYes Then
                    'Validación final
                    If Respuesta = vbYes Then
                        Proceso_Borrar()
                        Proceso_Borrar2()
                        txtCve.Focus()
                    Else
                        Proceso_Borrar2()
                    End If
                End If
            Else
                Proceso_Borrar2()
            End If
        Else
            Respuesta = MessageBox.Show("Desea borrar movimiento de:" & vbCr & _
                            "Certificado : " & txtCve.Text & "  " & lblNom.Text.Trim & vbCr & _
                            "Fecha   : " & dtpFec.Value.ToShortDateString & vbCr & _
                            "Compra  : " & txtCompra.Text & vbCr & _
                            "Consumo : " & TxtConsumo.Text & vbCr & vbCr & _
                            "Confirmar...", _
                      "Borrar movimiento...", _
                             MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
            If Respuesta = vbYes Then
                'Validación final
                If Respuesta = vbYes Then
                    Proceso_Borrar()
                    Proceso_Borrar2()
                    txtCve.Focus()
                End If
            Else
                Proceso_Borrar2()
            End If
        End If


    End Sub

    ''' <summary>
    ''' Saves only when exactly one amount is non-zero without both being positive. A purchase of
    ''' 100 with a consumption of 20 gives "Debe ser compra o consumo", and two zeros give "La
    ''' compra y el consumo son cero". A point-of-sale movement asks for confirmation first, and
    ''' declining reloads the certificate, which discards the edits.
    ''' </summary>
    Private Sub GuardarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripButton.Click
        'validar si car y abo = 0
        'validar si car y abo <> 0
        Asignar_CarAbo()
        If decCar > 0 And decAbo > 0 Then
            Beep()
            ErrorProv.SetError(TxtConsumo, "Debe ser compra o consumo")
            Exit Sub
        Else
            ErrorProv.SetError(TxtConsumo, "")
        End If
        If decCar = 0 And decAbo = 0 Then
            Beep()
            ErrorProv.SetError(TxtConsumo, "La compra y el consumo son cero")
            Exit Sub
        Else
            ErrorProv.SetError(TxtConsumo, "")
        End If


        If strSta = "0" Then
            Respuesta = MessageBox.Show("Este movimiento fué creado en el punto de venta." & vbCr & _
                                        "No se recomienda modificarlo por integridad." & vbCr & vbCr & _
                                        "Confirmar...", _
            "Modificar movimiento...", _
                   MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
            If Respuesta = vbYes Then
                Proceso_Grabar()
                Proceso_Modificar2()
                txtCve.Focus()
            Else
                Proceso_Modificar2()
                txtCve.Focus()
            End If
        Else
            Proceso_Grabar()
            Proceso_Modificar2()
            txtCve.Focus()
        End If

    End Sub


End Class
