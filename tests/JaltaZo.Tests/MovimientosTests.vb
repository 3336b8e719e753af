Imports JaltaZo

' frmCrt_AltaMovimientos: compras y consumos de un certificado
Public Class MovimientosTests

    ''' <summary>
    ''' Every movement test works on this single certificate key.
    ''' </summary>
    Private Const Clave As String = "1000000000000001"

    ' Un certificado con una compra manual de 500 y un consumo del punto de venta de 120.50
    Private Function Abrir() As frmCrt_AltaMovimientos
        ' The first movement has '1' in its last column and a value of 500 in the purchase
        ' position; the second has '0' there and 120.50 in the consumption position.
        Limpiar()
        Certificado(Clave, "ALFA")
        Ejecutar("INSERT INTO CerCdx VALUES (@p0, '20261201', '001', '000010', '0001', '000100', 500, 0, '1')", Clave)
        Ejecutar("INSERT INTO CerCdx VALUES (@p0, '20261205', '002', NULL, NULL, NULL, 0, 120.5, '0')", Clave)
        Dim frm As New frmCrt_AltaMovimientos
        frm.Show() : Esperar()
        frm.txtCve.Text = Clave
        Tecla(frm.txtCve, Keys.Enter)
        Return frm
    End Function

    ''' <summary>
    ''' The three labels show total purchases, total consumption and their difference: 500.00,
    ''' 120.50 and 379.50 for the data set up in Abrir.
    ''' </summary>
    Private Function Totales(frm As frmCrt_AltaMovimientos) As String
        Return frm.lblConsumos.Text & " " & frm.lblPuntos.Text & " " & frm.lblSaldo.Text
    End Function

    ''' <summary>
    ''' Rows come out in the order of CerCdx_Con as branch,charge,credit,flag, with NULL as empty
    ''' and rows joined by "|".
    ''' </summary>
    Private Function Movimientos() As String
        Return String.Join("|", Renglones("SELECT CerCdx_Suc, CerCdx_Car, CerCdx_Abo, CerCdx_StaMan FROM CerCdx ORDER BY CerCdx_Con").Rows.Cast(Of DataRow).
                           Select(Function(r) String.Join(",", r.ItemArray.Select(Function(v) If(IsDBNull(v), "", CStr(v))))))
    End Function

    ''' <summary>
    ''' The row index is set first because the double-click handler edits the grid's current row.
    ''' </summary>
    Private Sub EditarRenglon(frm As frmCrt_AltaMovimientos, renglon As Integer)
        frm.grdCdx.CurrentRowIndex = renglon
        Evento(frm.grdCdx, "OnDoubleClick", EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub LaClaveMuestraNombreMovimientosYTotales()
        Correr(Sub()
                   Dim frm = Abrir()
                   Assert.Equal("ALFA", frm.lblNom.Text)
                   Dim vista = CType(frm.grdCdx.DataSource, DataView)
                   Assert.Equal(2, vista.Count)
                   ' aDias is the day count from the movement date 2026-12-01 to today, computed
                   ' the same way here.
                   Assert.Equal(CInt(DateDiff(DateInterval.Day, New Date(2026, 12, 1), Date.Today)), CInt(vista(0)("aDias")))
                   Assert.Equal("500.00 120.50 379.50", Totales(frm))
                   Assert.Equal("2", frm.lblReg.Text)
                   Assert.Empty(Mensajes)
               End Sub)
    End Sub

    <Fact>
    Public Sub ClicYDobleClicEnElGridVacioNoEditanNada()
        Correr(Sub()
                   Limpiar()
                   Dim frm As New frmCrt_AltaMovimientos
                   frm.Show() : Esperar()
                   frm.grdCdx.Focus()
                   ' On an empty grid, neither a click nor a double-click selects a row, so delete
                   ' stays disabled and no error appears.
                   Evento(frm.grdCdx, "OnClick", EventArgs.Empty)
                   Evento(frm.grdCdx, "OnDoubleClick", EventArgs.Empty)
                   Assert.False(frm.BorrarToolStripButton.Enabled)
                   Assert.Empty(Mensajes)
               End Sub)
    End Sub

    <Fact>
    Public Sub ConsultaCertificadosCargaElElegido()
        Correr(Sub()
                   Limpiar()
                   Certificado(Clave, "ALFA")
                   Dim frm As New frmCrt_AltaMovimientos
                   frm.Show() : Esperar()
                   Responder(Sub(f)
                                 Dim c = CType(f, frmCrt_ConsultaCertificados)
                                 ' Row 0 is the only certificate, and pressing Insertar returns it
                                 ' to the movements form.
                                 c.grdCer.CurrentRowIndex = 0
                                 c.InsertarToolStripButton.PerformClick()
                             End Sub)
                   frm.cnmConCli.PerformClick() : Esperar()
                   Assert.Equal(Clave, frm.txtCve.Text)
                   Assert.Equal("ALFA", frm.lblNom.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub GuardarRegistraUnaCompraNueva()
        Correr(Sub()
                   Dim frm = Abrir()
                   ' With no row being edited, saving appends a movement: branch 003, a purchase
                   ' of 80 and flag 1 like manual entries.
                   frm.txtSuc.Text = "003"
                   frm.txtCompra.Text = "80"
                   frm.TxtConsumo.Text = "0"
                   frm.GuardarToolStripButton.PerformClick() : Esperar()
                   Assert.Equal("001,500.00,0.00,1|002,0.00,120.50,0|003,80.00,0.00,1", Movimientos())
                   Assert.Equal("A", Valor("SELECT CerSeg_Tip FROM CerSeg"))
                   ' Purchases become 500 + 80 = 580.00, and the balance becomes 580.00 − 120.50 =
                   ' 459.50.
                   Assert.Equal("580.00 120.50 459.50", Totales(frm))
                   Assert.Equal(3, CType(frm.grdCdx.DataSource, DataView).Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub CompraYConsumoAceptanMilesYCentavos()
        Correr(Sub()
                   Dim frm = Abrir()
                   frm.txtCompra.Text = "" : frm.TxtConsumo.Text = ""
                   Teclear(frm.txtCompra, "1500.75")
                   Teclear(frm.TxtConsumo, "1200.50")
                   Assert.Equal("1500.75 1200.50", frm.txtCompra.Text & " " & frm.TxtConsumo.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub DobleClicEnElGridOrdenadoEditaElRenglonQueSeVe()
        Correr(Sub()
                   Dim frm = Abrir()
                   ' Sorting by branch descending puts 002 first, so row 0 on screen is the
                   ' consumption; the edit must follow the view, not the table order.
                   CType(frm.grdCdx.DataSource, DataView).Sort = "aSuc DESC"
                   EditarRenglon(frm, 0)
                   Assert.Equal("002", frm.txtSuc.Text)
                   Assert.Equal("120.50", frm.TxtConsumo.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub GuardarRechazaCompraYConsumoJuntosOAmbosEnCero()
        Correr(Sub()
                   Dim frm = Abrir()
                   ' A movement may not be both a purchase and a consumption, so nonzero values in
                   ' both are rejected.
                   frm.txtCompra.Text = "10"
                   frm.TxtConsumo.Text = "5"
                   frm.GuardarToolStripButton.PerformClick() : Esperar()
                   Assert.Equal("Debe ser compra o consumo", frm.ErrorProv.GetError(frm.TxtConsumo))
                   frm.txtCompra.Text = "0"
                   ' An empty consumption counts as zero, so together with a zero purchase both
                   ' amounts are zero.
                   frm.TxtConsumo.Text = ""
                   frm.GuardarToolStripButton.PerformClick() : Esperar()
                   Assert.Equal("La compra y el consumo son cero", frm.ErrorProv.GetError(frm.TxtConsumo))
                   ' Neither rejected save added a row.
                   Assert.Equal(2, Valor("SELECT COUNT(*) FROM CerCdx"))
               End Sub)
    End Sub

    <Fact>
    Public Sub DobleClicYGuardarModificaElRenglon()
        Correr(Sub()
                   Dim frm = Abrir()
                   EditarRenglon(frm, 0)
                   Assert.Equal("001", frm.txtSuc.Text)
                   frm.txtCompra.Text = "450"
                   frm.GuardarToolStripButton.PerformClick() : Esperar()
                   Assert.Equal("001,450.00,0.00,1|002,0.00,120.50,0", Movimientos())
                   Assert.Equal("M", Valor("SELECT CerSeg_Tip FROM CerSeg"))
                   ' The purchase drops to 450, so the balance is 450.00 − 120.50 = 329.50.
                   Assert.Equal("450.00 120.50 329.50", Totales(frm))
               End Sub)
    End Sub

    <Fact>
    Public Sub UnRenglonDelPuntoDeVentaPreguntaYConNoQuedaIgual()
        Correr(Sub()
                   Dim frm = Abrir()
                   ' Row 1 is the movement with flag '0'; changing it asks for confirmation, and
                   ' No leaves the table and the log untouched.
                   EditarRenglon(frm, 1)
                   frm.TxtConsumo.Text = "100"
                   Contestar(DialogResult.No)
                   frm.GuardarToolStripButton.PerformClick() : Esperar()
                   Assert.Contains("creado en el punto de venta", Mensajes.Single())
                   Assert.Equal("001,500.00,0.00,1|002,0.00,120.50,0", Movimientos())
                   Assert.Equal(0, Valor("SELECT COUNT(*) FROM CerSeg"))
               End Sub)
    End Sub

    <Fact>
    Public Sub BorrarEliminaElRenglonTrasLasConfirmaciones()
        Correr(Sub()
                   Dim frm = Abrir()
                   EditarRenglon(frm, 1)
                   ' Two Yes answers are queued because deleting this row shows two confirmations,
                   ' checked just below.
                   Contestar(DialogResult.Yes) : Contestar(DialogResult.Yes)
                   frm.BorrarToolStripButton.PerformClick() : Esperar()
                   Assert.Equal(2, Mensajes.Count)
                   Assert.Equal("001,500.00,0.00,1", Movimientos())
                   Assert.Equal("B", Valor("SELECT CerSeg_Tip FROM CerSeg"))
                   ' Deleting the 120.50 consumption leaves only the 500 purchase, so the balance
                   ' equals the purchases.
                   Assert.Equal("500.00 0.00 500.00", Totales(frm))
               End Sub)
    End Sub

End Class
