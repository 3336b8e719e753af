Imports JaltaZo

' btnOrd, "Alta de certificados"
Public Class CertificadosTests

    ''' <summary>
    ''' The key is simulated as typed input: the text is set and then Enter is pressed, which is
    ''' what triggers lookup or validation in the form.
    ''' </summary>
    Private Sub Capturar(frm As btnOrd, clave As String)
        frm.txtClaveVip.Text = clave
        Tecla(frm.txtClaveVip, Keys.Enter)
    End Sub

    ''' <summary>
    ''' Each log row becomes its type and user joined together, and rows are joined with "|", so
    ''' "A7|M7" means two entries: type A then type M, both by user 7.
    ''' </summary>
    Private Function Bitacora() As String
        Return String.Join("|", Renglones("SELECT CerSeg_Tip, CerSeg_Usu FROM CerSeg").Rows.Cast(Of DataRow).Select(Function(r) r(0) & r(1)))
    End Function

    <Fact>
    Public Sub LaClaveCapturadaCargaElCertificadoExistente()
        Correr(Sub()
                   Dim frm = AbrirCertificados()
                   ' Group 001 is added here because only group 000 exists after the base setup,
                   ' and the form must show this group's description.
                   Ejecutar("INSERT INTO CerGpo VALUES ('001', 'EMPLEADOS')")
                   ' The 100-character parameter is stored in the sixth column, and its leading
                   ' "1" is what the form reads as the checked automatic-commission box asserted
                   ' below.
                   Ejecutar("INSERT INTO CerCer VALUES ('1111222233334444', 'JUAN PEREZ', '20261201', '001', 'juan@localhost', @p0, 150.5, '1234')", "1" & StrDup(99, "0"))
                   Capturar(frm, "1111222233334444")
                   Assert.Equal("JUAN PEREZ", frm.ctxtNombre.Text)
                   Assert.Equal("001", frm.ctxtClaveGrupo.Text)
                   Assert.Equal("EMPLEADOS", frm.lblGrupo.Text)
                   Assert.Equal("juan@localhost", frm.ctxtEmail.Text)
                   Assert.Equal(New Date(2026, 12, 1), frm.dtpFechaAlta.Value.Date)
                   Assert.True(frm.chkComAut.Checked)
                   ' The stored amount 150.5 is displayed with two decimals, 150.50.
                   Assert.Equal("150.50", frm.txtImp.Text)
                   Assert.Equal("1234", frm.txtNip.Text)
                   ' A loaded certificate locks its key field, so another key can only be entered
                   ' after Nuevo.
                   Assert.False(frm.txtClaveVip.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub LasBandasDeTarjetaDanLaClave()
        Correr(Sub()
                   Dim frm = AbrirCertificados()
                   ' The key is wrapped in the track 2 card-reader start and end sentinels; only
                   ' the digits between them must remain in the field.
                   Capturar(frm, ";1234567890123456?")
                   Assert.Equal("1234567890123456", frm.txtClaveVip.Text)
                   ' Nuevo unlocks the key field that the previous capture disabled, so each card
                   ' format is tested from a clean state.
                   frm.NuevoToolStripButton.PerformClick()
                   Capturar(frm, "%1234567?")
                   Assert.Equal("1234567", frm.txtClaveVip.Text)
                   frm.NuevoToolStripButton.PerformClick()
                   ' A track 1 reading with format code B keeps only the account number before the
                   ' first caret and drops the name and expiry fields.
                   Capturar(frm, "%B9876543210987654^PEREZ/JUAN^2912")
                   Assert.Equal("9876543210987654", frm.txtClaveVip.Text)
                   Assert.Empty(Mensajes)
               End Sub)
    End Sub

    <Fact>
    Public Sub UnaClaveNoNumericaSeRechazaYUnaVaciaSeSenala()
        Correr(Sub()
                   Dim frm = AbrirCertificados()
                   ' A key with letters shows one message, clears the field and leaves the data
                   ' fields disabled.
                   Capturar(frm, "12AB")
                   Assert.Equal({"Certificado no válido."}, Mensajes)
                   Assert.Equal("", frm.txtClaveVip.Text)
                   Assert.False(frm.ctxtNombre.Enabled)
                   ' An empty key gives no message box; it marks the field through the error
                   ' provider.
                   Capturar(frm, "")
                   Assert.Equal("Este campo requiere información", frm.ErrorProv.GetError(frm.txtClaveVip))
               End Sub)
    End Sub

    <Fact>
    Public Sub SinBaseDeDatosLaClaveAvisaYNoCierraLaVentana()
        Correr(Sub()
                   Dim frm = AbrirCertificados()
                   ' The database is cut off after the form opened, so only the key lookup hits
                   ' the failure; the failure must surface as a message, not close the form.
                   SinBaseDeDatos()
                   Capturar(frm, "1000000000000001")
                   Assert.NotEmpty(Mensajes)
                   Assert.True(frm.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub ElImporteAceptaMilesYCentavos()
        Correr(Sub()
                   Dim frm = AbrirCertificados()
                   Capturar(frm, "5555666677778888")
                   ' The field is emptied first because capturing an unknown key can leave a value
                   ' in the amount.
                   frm.txtImp.Text = ""
                   ' Teclear sends each character through the key handlers, so this checks that
                   ' the filter lets four integer digits, the point and two decimals through.
                   Teclear(frm.txtImp, "1500.75")
                   Assert.Equal("1500.75", frm.txtImp.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub GuardarDaDeAltaUnCertificadoNuevoYLoRegistraEnLaBitacora()
        Correr(Sub()
                   Dim frm = AbrirCertificados()
                   Capturar(frm, "5555666677778888")
                   frm.ctxtNombre.Text = "MARIA LOPEZ"
                   ' Group 000 comes from the base data, so it passes the group-existence check.
                   frm.ctxtClaveGrupo.Text = "000"
                   frm.ctxtEmail.Text = "maria@localhost"
                   frm.txtImp.Text = "200.00"
                   frm.chkComAut.Checked = True
                   frm.txtNip.Text = "4321"
                   frm.GuardarToolStripButton.PerformClick() : Esperar()
                   Dim r As DataRow = Renglones("SELECT * FROM CerCer").Rows(0)
                   ' Column positions in CerCer: 0 key, 1 name, 2 date, 3 group, 4 email, 5 the
                   ' 100-character flags, 6 amount, 7 PIN.
                   Assert.Equal({"5555666677778888", "MARIA LOPEZ", "000", "maria@localhost", "4321"}, {r(0), r(1), r(3), r(4), r(7)})
                   ' A checked automatic-commission box is saved as "1" followed by 99 zeros, the
                   ' same value the load test reads back as checked.
                   Assert.Equal("1" & StrDup(99, "0"), r(5))
                   Assert.Equal(200D, CDec(r(6)))
                   ' A new certificate gets today's date as its registration date.
                   Assert.Equal(Date.Today, r(2))
                   Assert.Equal("A7", Bitacora())
                   Assert.Equal("1", frm.lblReg.Text)
                   ' After saving, the form clears and reopens the key field for the next capture,
                   ' and the record count shows the single inserted row.
                   Assert.True(frm.txtClaveVip.Enabled)
                   Assert.Empty(Mensajes)
               End Sub)
    End Sub

    <Fact>
    Public Sub GuardarModificaElCertificadoCargado()
        Correr(Sub()
                   Dim frm = AbrirCertificados()
                   Certificado("1000000000000001", "ALFA")
                   Capturar(frm, "1000000000000001")
                   frm.ctxtNombre.Text = "ALFA DOS"
                   frm.GuardarToolStripButton.PerformClick() : Esperar()
                   ' The edit updates the existing row in place, so the count stays 1 and the log
                   ' records an M entry rather than an A entry.
                   Assert.Equal("ALFA DOS", Valor("SELECT CerCer_Nom FROM CerCer"))
                   Assert.Equal(1, Valor("SELECT COUNT(*) FROM CerCer"))
                   Assert.Equal("M7", Bitacora())
               End Sub)
    End Sub

    <Fact>
    Public Sub GuardarRechazaNombreVacioGrupoInexistenteYNipIncompleto()
        Correr(Sub()
                   Dim frm = AbrirCertificados()
                   Capturar(frm, "5555666677778888")
                   frm.ctxtClaveGrupo.Text = "000"
                   ' Only the group is filled, so the empty name is the first field rejected and
                   ' nothing reaches the database.
                   frm.GuardarToolStripButton.PerformClick() : Esperar()
                   Assert.Equal("Este campo requiere información", frm.ErrorProv.GetError(frm.ctxtNombre))
                   frm.ctxtNombre.Text = "MARIA"
                   frm.ctxtClaveGrupo.Text = "999"
                   frm.GuardarToolStripButton.PerformClick() : Esperar()
                   ' The group check compares against CerGpo; the expected text is the form's
                   ' exact message for a missing group.
                   Assert.Equal("No existe la clave de ciudad", frm.ErrorProv.GetError(frm.ctxtClaveGrupo))
                   frm.ctxtClaveGrupo.Text = "000"
                   ' A two-digit PIN is rejected because the PIN must have exactly four digits.
                   frm.txtNip.Text = "12"
                   frm.GuardarToolStripButton.PerformClick() : Esperar()
                   Assert.Equal("Debe ser de 4 digitos", frm.ErrorProv.GetError(frm.txtNip))
                   ' After all three failed attempts, no certificate and no log entry exist.
                   Assert.Equal(0, Valor("SELECT COUNT(*) FROM CerCer"))
                   Assert.Equal("", Bitacora())
               End Sub)
    End Sub

    <Fact>
    Public Sub BorrarEliminaSinMovimientosYSeNiegaConMovimientos()
        Correr(Sub()
                   Dim frm = AbrirCertificados()
                   Certificado("1000000000000001", "ALFA")
                   Certificado("2000000000000002", "BETA")
                   ' A CerCdx row (a movement) for BETA makes that certificate undeletable.
                   Ejecutar("INSERT INTO CerCdx VALUES ('2000000000000002', '20261201', '000', NULL, NULL, NULL, 100, 0, '1')")
                   Capturar(frm, "2000000000000002")
                   frm.CortarToolStripButton.PerformClick() : Esperar()
                   ' The refusal comes without a confirmation prompt, so exactly one message is
                   ' shown.
                   Assert.Contains("Tiene movimientos registrados", Mensajes.Single())
                   frm.NuevoToolStripButton.PerformClick()
                   Capturar(frm, "1000000000000001")
                   ' The answer is queued before the click, so the confirmation dialog that
                   ' deletion opens receives Yes.
                   Contestar(DialogResult.Yes)
                   frm.CortarToolStripButton.PerformClick() : Esperar()
                   ' Message 0 is the earlier refusal, so the confirmation question is message 1.
                   Assert.Equal("Desea borrar el registro?", Mensajes(1))
                   Assert.Equal({"2000000000000002"}, Renglones("SELECT CerCer_Cve FROM CerCer").Rows.Cast(Of DataRow).Select(Function(r) r(0)))
                   Assert.Equal("B7", Bitacora())
                   ' The deleted row leaves only BETA, and the grid count is refreshed to 1.
                   Assert.Equal("1", frm.lblReg.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub CrearTomaElSiguienteFolioYArmaLaClaveConLaLicenciaYElDigito()
        Correr(Sub()
                   Dim frm = AbrirCertificados()
                   ' setval to 41 makes the next folio drawn from the sequence 42.
                   Valor("SELECT setval(pg_get_serial_sequence('cerfol', 'cerfol_fol'), 41)")
                   frm.CrearToolStripButton.PerformClick() : Esperar()
                   ' The expected key ends with folio 42 padded to eight digits; the digit before
                   ' it (2) is the check digit, and the leading digits come from the licence, as
                   ' the test name describes.
                   Assert.Equal("3456112200000042", frm.txtClaveVip.Text)
                   ' A created key is handled like a new certificate, so the data fields are
                   ' enabled for entry at once.
                   Assert.True(frm.ctxtNombre.Enabled)
                   frm.ctxtNombre.Text = "NUEVO"
                   frm.ctxtClaveGrupo.Text = "000"
                   frm.GuardarToolStripButton.PerformClick() : Esperar()
                   Assert.Equal("NUEVO", Valor("SELECT CerCer_Nom FROM CerCer WHERE CerCer_Cve = '3456112200000042'"))
               End Sub)
    End Sub

    <Fact>
    Public Sub UnaSumaMultiploDeDiezDaDigitoCero()
        Correr(Sub()
                   Dim frm = AbrirCertificados()
                   ' The next folio is 6; going by the test name, the computed sum is then a
                   ' multiple of ten, so the digit before 00000006 is 0.
                   Valor("SELECT setval(pg_get_serial_sequence('cerfol', 'cerfol_fol'), 5)")
                   frm.CrearToolStripButton.PerformClick() : Esperar()
                   Assert.Equal("3456112000000006", frm.txtClaveVip.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub UnClicEnElGridCargaEseCertificado()
        Correr(Sub()
                   Dim frm = AbrirCertificados("1000000000000001", "ALFA", "2000000000000002", "BETA")
                   ' Row 1 is BETA, because the grid lists ALFA before BETA.
                   frm.grdCli.CurrentRowIndex = 1
                   ' OnMouseClick is raised directly with a left click inside the grid, and the
                   ' handler reads the current row.
                   Evento(frm.grdCli, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 10, 30, 0))
                   Assert.Equal("2000000000000002", frm.txtClaveVip.Text)
                   Assert.Equal("BETA", frm.ctxtNombre.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub UnClicEnElGridVacioNoCargaNada()
        Correr(Sub()
                   Dim frm = AbrirCertificados()
                   frm.grdCli.Focus()
                   ' With no rows, the click must not load anything or lock the key field.
                   Evento(frm.grdCli, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 10, 30, 0))
                   Assert.Equal("", frm.txtClaveVip.Text)
                   Assert.True(frm.txtClaveVip.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub ConsultarCertificadosCargaElElegido()
        Correr(Sub()
                   Dim frm = AbrirCertificados("1000000000000001", "ALFA", "2000000000000002", "BETA")
                   ' Responder's handler receives the dialog that the menu opens; it picks row 1
                   ' and double-clicks it, which returns that certificate to this form.
                   Responder(Sub(f)
                                 Dim c = CType(f, frmCrt_ConsultaCertificados)
                                 Assert.Equal("2", c.lblReg.Text)
                                 c.grdCer.CurrentRowIndex = 1
                                 Evento(c.grdCer, "OnDoubleClick", EventArgs.Empty)
                             End Sub)
                   frm.mnuVip.PerformClick() : Esperar()
                   Assert.Equal("2000000000000002", frm.txtClaveVip.Text)
                   Assert.Equal("BETA", frm.ctxtNombre.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub ConsultarGruposPoneElGrupoElegido()
        Correr(Sub()
                   Dim frm = AbrirCertificados()
                   Ejecutar("INSERT INTO CerGpo VALUES ('001', 'EMPLEADOS')")
                   Capturar(frm, "1000000000000001")
                   Responder(Sub(f)
                                 Dim g = CType(f, frmCrt_ConsultaGrupos)
                                 ' Row 0 is the base group 000, so row 1 is the 001 group inserted
                                 ' above.
                                 g.grdGrupo.CurrentRowIndex = 1
                                 g.InsertarToolStripButton.PerformClick()
                             End Sub)
                   frm.cmnConGrupo.PerformClick() : Esperar()
                   Assert.Equal("001", frm.ctxtClaveGrupo.Text)
                   Assert.Equal("EMPLEADOS", frm.lblGrupo.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub AltaDeGruposAgregaYModificaUnGrupo()
        Correr(Sub()
                   Dim frm = AbrirCertificados()
                   ' One dialog session inserts group 002 and then edits it; retyping the key
                   ' reloads the saved name, which proves the insert.
                   Responder(Sub(f)
                                 Dim g = CType(f, frmCrt_AltaGrupos)
                                 g.ctxtClaveGrupo.Text = "002"
                                 g.ctxtNombre.Text = "CLIENTES"
                                 g.GuardarToolStripButton.PerformClick()
                                 g.ctxtClaveGrupo.Text = "002"
                                 Assert.Equal("CLIENTES", g.ctxtNombre.Text)
                                 g.ctxtNombre.Text = "CLIENTES VIP"
                                 g.GuardarToolStripButton.PerformClick()
                                 g.Close()
                             End Sub)
                   frm.cmnAltaGrupo.PerformClick() : Esperar()
                   Assert.Equal("CLIENTES VIP", Valor("SELECT CerGpo_Des FROM CerGpo WHERE CerGpo_Cve = '002'"))
                   ' The insert and the update each write a log entry, in that order.
                   Assert.Equal("A7|M7", Bitacora())
               End Sub)
    End Sub

    <Fact>
    Public Sub CambiarLaFechaDeAltaMuestraLosDias()
        Correr(Sub()
                   Dim frm = AbrirCertificados()
                   Capturar(frm, "1000000000000001")
                   ' The days label counts from the registration date to today, so a date ten days
                   ' back shows 10.
                   frm.dtpFechaAlta.Value = Date.Today.AddDays(-10)
                   Assert.Equal("10", frm.lblDias.Text)
               End Sub)
    End Sub

End Class
