Imports System.IO
Imports JaltaZo

' frmCrt_ManPrm: opción de compra automática, compra automática y su programación
Public Class ParametrosTests

    ''' <summary>
    ''' Builds the 100-character CerPrm_Vec for key '0001': the option character, then "01", then 97
    ''' zeros. For example, Opcion("1") stores "101" followed by 97 zeros, which the form shows as
    ''' "Cargar diferencia".
    ''' </summary>
    Private Sub Opcion(opc As String)
        Ejecutar("UPDATE CerPrm SET CerPrm_Vec = @p0 WHERE CerPrm_Cve = '0001'", opc & "01" & StrDup(97, "0"))
    End Sub

    ' ALFA y GAMA piden compra automática; BETA no; DELTA ya tiene más saldo que su importe
    Private Sub Certificados()
        ' CerCer's seventh column is the amount. A leading "1" in the vector marks auto purchase.
        ' The two CerCdx rows give ALFA 50 and 20 and DELTA 80 and 0. The tests expect option 1 to
        ' charge ALFA 100 − 50 + 20 = 70, GAMA its whole 40, and nothing to DELTA (80 already
        ' exceeds 50). BETA is never bought.
        Limpiar()
        Ejecutar("INSERT INTO CerCer VALUES ('1', 'ALFA', '20261201', '000', NULL, @p0, 100, NULL)", "1" & StrDup(99, "0"))
        Ejecutar("INSERT INTO CerCer VALUES ('2', 'BETA', '20261201', '000', NULL, @p0, 50, NULL)", StrDup(100, "0"))
        Ejecutar("INSERT INTO CerCer VALUES ('3', 'GAMA', '20261201', '000', NULL, @p0, 40, NULL)", "1" & StrDup(99, "0"))
        Ejecutar("INSERT INTO CerCer VALUES ('4', 'DELTA', '20261201', '000', NULL, @p0, 50, NULL)", "1" & StrDup(99, "0"))
        Ejecutar("INSERT INTO CerCdx VALUES ('1', '20261201', '000', NULL, NULL, NULL, 50, 20, '1')")
        Ejecutar("INSERT INTO CerCdx VALUES ('4', '20261201', '000', NULL, NULL, NULL, 80, 0, '1')")
    End Sub

    Private Function ComprasDeHoy() As String
        ' Only rows dated today count, so the fixture rows dated 20261201 above stay out. Each row
        ' becomes "key,charge,branch,status", ordered by key and joined with "|".
        Return String.Join("|", Renglones("SELECT CerCdx_Cve, CerCdx_Car, CerCdx_Suc, CerCdx_StaMan FROM CerCdx WHERE CerCdx_Fec = @p0 ORDER BY CerCdx_Cve", Format(Date.Today, "yyyyMMdd")).
                           Rows.Cast(Of DataRow).Select(Function(r) String.Join(",", r.ItemArray)))
    End Function

    ''' <summary>
    ''' Choosing index 0 and saving must change only the first character of the vector. "101…"
    ''' becomes "001…" with the other 99 characters kept, and one change-log row of type 'M' is
    ''' written.
    ''' </summary>
    <Fact>
    Public Sub GuardarLaOpcionConservaElRestoDelVector()
        Correr(Sub()
                   Limpiar()
                   Opcion("1")
                   Dim frm As New frmCrt_ManPrm
                   frm.Show() : Esperar()
                   Assert.Equal("Cargar diferencia", frm.cmbDefOpc.Text)
                   frm.cmbDefOpc.SelectedIndex = 0
                   frm.GuardarToolStripButton.PerformClick() : Esperar()
                   Assert.Equal("001" & StrDup(97, "0"), Valor("SELECT CerPrm_Vec FROM CerPrm WHERE CerPrm_Cve = '0001'"))
                   Assert.Equal("M", Valor("SELECT CerSeg_Tip FROM CerSeg"))
               End Sub)
    End Sub

    ''' <summary>
    ''' SinBaseDeDatos only redirects the application's connection string, so Valor here still
    ''' reaches the test database. The three messages come from the first save, from opening the
    ''' second form without a database, and from the second save. A failed save writes no CerSeg
    ''' row.
    ''' </summary>
    <Fact>
    Public Sub GuardarSinBaseDeDatosAvisaSinCerrarseNiRegistrar()
        Correr(Sub()
                   Limpiar()
                   Dim frm As New frmCrt_ManPrm
                   frm.Show() : Esperar()
                   SinBaseDeDatos()
                   frm.GuardarToolStripButton.PerformClick() : Esperar()
                   Dim sinVector As New frmCrt_ManPrm
                   sinVector.Show() : Esperar()
                   sinVector.GuardarToolStripButton.PerformClick() : Esperar()
                   Assert.Equal(3, Mensajes.Count)
                   Assert.StartsWith("Error al actualizar datos: ", Mensajes(0))
                   Assert.StartsWith("Error al actualizar datos: ", Mensajes(2))
                   Assert.Equal(0, Valor("SELECT COUNT(*) FROM CerSeg"))
               End Sub)
    End Sub

    <Fact>
    Public Sub CompraConOpcionCeroCargaElImporte()
        Correr(Sub()
                   Certificados()
                   Opcion("0")
                   Dim frm As New frmCrt_ManPrm
                   frm.Show() : Esperar()
                   Dim lista As String = Nothing
                   ' The purchase window is modal, so its handling is queued before the click. OK
                   ' is queued inside the handler, before pressing purchase, because that press
                   ' raises the "Compras registradas" box, which Revisar must answer.
                   Responder(Sub(f)
                                 Dim a = CType(f, frmCrt_AltaMovAut)
                                 lista = a.lblReg.Text
                                 Contestar(DialogResult.OK)
                                 a.CompraToolStripButton.PerformClick()
                                 a.Close()
                             End Sub)
                   frm.CompraToolStripButton1.PerformClick() : Esperar()
                   Assert.Equal("3", lista)
                   Assert.Equal({"Compras registradas: 3"}, Mensajes)
                   ' Option 0 charges the full amount even to DELTA, whose balance already covers
                   ' it. BETA, without the flag, is the only one left out.
                   Assert.Equal("1,100.00,000,0|3,40.00,000,0|4,50.00,000,0", ComprasDeHoy())
                   Assert.Equal("Compra automática: 3 certificados.", Valor("SELECT CerSeg_Act FROM CerSeg WHERE CerSeg_Tip = 'P'"))
               End Sub)
    End Sub

    <Fact>
    Public Sub CompraConOpcionUnoCargaLaDiferenciaSinVentana()
        Correr(Sub()
                   Certificados()
                   Opcion("1")
                   ' The "/compra" switch runs the purchase with no window at all. The empty
                   ' OpenForms check shows nothing was left open or waiting.
                   modPrincipal.Main({"/compra"})
                   Assert.Equal("1,70.00,000,0|3,40.00,000,0", ComprasDeHoy())
                   Assert.Empty(Application.OpenForms)
               End Sub)
    End Sub

    <Fact>
    Public Sub ProgramarEntregaASchtasksDiaHoraYComando()
        Correr(Sub()
                   Limpiar()
                   Dim registro As String = Path.GetTempFileName()
                   ' The test expects the scheduler arguments in this temporary file, separated by
                   ' tabs.
                   Environment.SetEnvironmentVariable("SCHTASKS_REGISTRO", registro)
                   Dim frm As New frmCrt_ManPrm
                   frm.Show() : Esperar()
                   Responder(Sub(f)
                                 Dim p = CType(f, frmCrt_PrgTar)
                                 p.nudDia.Value = 15
                                 ' Three and a half hours after midnight must reach schtasks as
                                 ' "03:30". Day 15 goes out as "/D 15" with a MONTHLY schedule.
                                 p.dtpHora.Value = Date.Today.AddHours(3.5)
                                 p.GuardarToolStripButton.PerformClick()
                             End Sub)
                   frm.ProgrmarToolStripButton2.PerformClick() : Esperar()
                   Dim campos As String() = File.ReadAllText(registro).TrimEnd().Split(ControlChars.Tab)
                   Assert.Equal({"/Create", "/F", "/SC", "MONTHLY", "/D", "15", "/ST", "03:30", "/TN", "Compra automatica de certificados", "/TR"}, campos.Take(11))
                   Assert.Equal("""" & GetType(btnOrd).Assembly.Location & """ /compra", campos(11))
                   Assert.Equal("Programación compra automática: día 15 03:30", Valor("SELECT CerSeg_Act FROM CerSeg"))
               End Sub)
    End Sub

End Class
