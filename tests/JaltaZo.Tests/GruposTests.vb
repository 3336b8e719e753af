Imports JaltaZo

' frmCrt_ConsultaGrupos, frmCrt_ImpReportes y frmCrt_Gpo
Public Class GruposTests

    ''' <summary>
    ''' The base data already holds group 000, so adding 001 makes two rows.
    ''' </summary>
    Private Function AbrirConsulta() As frmCrt_ConsultaGrupos
        Limpiar()
        Ejecutar("INSERT INTO CerGpo VALUES ('001', 'EMPLEADOS')")
        Dim frm As New frmCrt_ConsultaGrupos
        frm.Show() : Esperar()
        Return frm
    End Function

    <Fact>
    Public Sub DobleClicDevuelveLaClaveDelGrupoYCierra()
        Correr(Sub()
                   Dim frm = AbrirConsulta()
                   Assert.Equal("2", frm.lblReg.Text)
                   ' Row 1 is 001; the double-click passes its key through modClaveGrupo and hides
                   ' the dialog.
                   frm.grdGrupo.CurrentRowIndex = 1
                   Evento(frm.grdGrupo, "OnDoubleClick", EventArgs.Empty)
                   Assert.Equal("001", modClaveGrupo)
                   Assert.False(frm.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub ImprimirMuestraElCatalogoDeLosGruposYLoRegistra()
        Correr(Sub()
                   Dim frm = AbrirConsulta()
                   Dim lineas As List(Of String) = Nothing
                   Responder(Sub(f)
                                 Dim r = CType(f, frmCrt_ImpReportes)
                                 Assert.Equal("Catálogo de grupos", r.Text)
                                 Assert.Same(r.pdcReporte, r.ppcReporte.Document)
                                 ' The rendered lines are captured before closing, since the
                                 ' report form goes away with Close.
                                 lineas = r.lstRenglones
                                 Esperar()
                                 r.Close()
                             End Sub)
                   frm.ImprimirToolStripButton.PerformClick() : Esperar()
                   ' A header line comes first, then one line per group with the key padded to
                   ' eight characters before the description.
                   Assert.Equal({"Clave   Grupo", "000     GRUPO 000", "001     EMPLEADOS"}, lineas)
                   ' Printing leaves a log entry of type R.
                   Assert.Equal("R", Valor("SELECT CerSeg_Tip FROM CerSeg"))
                   Assert.Empty(Mensajes)
               End Sub)
    End Sub

    <Fact>
    Public Sub GuardarEnGpoCambiaElGrupoDeLosParametros()
        Correr(Sub()
                   Limpiar()
                   Dim frm As New frmCrt_Gpo
                   frm.Show() : Esperar()
                   frm.ctxtClaveGrupo.Text = "001"
                   ' Saving writes the group to parameter row 0001 and logs an M entry.
                   frm.GuardarToolStripButton.PerformClick() : Esperar()
                   Assert.Equal("001", Valor("SELECT CerPrm_Gpo FROM CerPrm WHERE CerPrm_Cve = '0001'"))
                   Assert.Equal("M", Valor("SELECT CerSeg_Tip FROM CerSeg"))
                   frm.NuevoToolStripButton.PerformClick()
                   Assert.Equal("", frm.ctxtClaveGrupo.Text)
                   ' Saving with an empty key stores NULL instead of an empty string.
                   frm.GuardarToolStripButton.PerformClick() : Esperar()
                   Assert.IsType(Of DBNull)(Valor("SELECT CerPrm_Gpo FROM CerPrm WHERE CerPrm_Cve = '0001'"))
                   Assert.Empty(Mensajes)
               End Sub)
    End Sub

End Class
