Imports System.IO
Imports System.Text.RegularExpressions
Imports JaltaZo

' Lo que abre la contraseña del proveedor (PicLogo_Click): las pruebas empiezan detrás de ella,
' mostrando ellas mismas los controles que la contraseña mostraría
Public Class VendedorTests

    ''' <summary>
    ''' Flattens the control tree depth-first, each control before its own children. This lets the
    ''' tests find fields inside panels of a dialog they did not build.
    ''' </summary>
    Private Function Controles(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(h) {h}.Concat(Controles(h)))
    End Function

    ' El usuario elige con Importar un archivo con estas líneas y confirma el registro
    Private Sub Importar(frm As btnOrd, nombre As String, ParamArray lineas As String())
        Dim archivo As String = Path.Combine(Path.GetTempPath(), nombre)
        File.WriteAllLines(archivo, lineas)
        ' Shows the button that the provider password would reveal, since these tests start past
        ' the password.
        frm.ImportarToolStripButton1.Visible = True
        ' The queue is answered in the order the modals appear. The file dialog comes first: the
        ' path goes into its editable combo box, the file-name field, and it is accepted. Then the
        ' queued Yes confirms the registration.
        Responder(Sub(f)
                      Controles(f).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = archivo
                      f.AcceptButton.PerformClick()
                  End Sub)
        Contestar(DialogResult.Yes)
        frm.ImportarToolStripButton1.PerformClick() : Esperar()
    End Sub

    ' El usuario pide el alta automática de tres certificados; los folios siguen al 5
    Private Sub AltaDeTres(frm As btnOrd)
        Valor("SELECT setval(pg_get_serial_sequence('cerfol', 'cerfol_fol'), 5)")
        ' Stands in for the password by showing the button and setting the maximum to 3. The first
        ' queued answer confirms with Yes; the second accepts the following message with OK.
        frm.btnAltAut.Visible = True
        frm.nudMax.Value = 3
        Contestar(DialogResult.Yes) : Contestar(DialogResult.OK)
        frm.btnAltAut.PerformClick() : Esperar()
    End Sub

    <Fact>
    Public Sub UnaContrasenaIncorrectaSeRechazaYNoMuestraNada()
        Correr(Sub()
                   Dim frm = AbrirCertificados()
                   Responder(Sub(f)
                                 ' "0000" goes into the first text box of the password dialog. The
                                 ' expected result is a single "Contraseña inválida" message with
                                 ' every provider control still hidden.
                                 Controles(f).OfType(Of TextBox).First().Text = "0000"
                                 f.AcceptButton.PerformClick()
                             End Sub)
                   Evento(frm.PicLogo, "OnClick", EventArgs.Empty)
                   Assert.Equal({"Contraseña inválida"}, Mensajes)
                   Assert.False(frm.ImportarToolStripButton1.Visible)
                   Assert.False(frm.nudMax.Visible)
                   Assert.False(frm.btnAltAut.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub ImportarRegistraLosCertificadosBuenosYListaLosErrores()
        Correr(Sub()
                   Dim frm = AbrirCertificados()
                   Certificado("9999000011112222", "EXISTENTE")
                   Importar(frm, "Giftcards_prueba.csv",
                            "1,1111222233334444,100.50,,,,2026-12-01",
                            "2,,50,,,,2026-12-01",
                            "3,12345,20,,,,2026-12-01",
                            "4,12345678901234AB,20,,,,2026-12-01",
                            "5,9999000011112222,30,,,,2026-12-03",
                            "6,;5555666677778888?,0,,,,2026-12-02")
                   Assert.Contains("Total: 6 Certificados", Mensajes(0))
                   Assert.Equal("Se detectaron 4 certificados con error. ", Mensajes(1).TrimEnd(ControlChars.Cr))
                   Assert.Equal(3, Mensajes.Count)
                   Assert.Equal("1111222233334444,2026-12-01|5555666677778888,2026-12-02|9999000011112222,2026-12-01",
                                String.Join("|", Renglones("SELECT CerCer_Cve, CerCer_FecAlt FROM CerCer ORDER BY 1").Rows.Cast(Of DataRow).Select(Function(r) r(0) & "," & Format(r(1), "yyyy-MM-dd"))))
                   Assert.Equal("1111222233334444,100.50,2026-12-01,000,0|9999000011112222,30.00,2026-12-03,000,0",
                                String.Join("|", Renglones("SELECT CerCdx_Cve, CerCdx_Car, CerCdx_Fec, CerCdx_Suc, CerCdx_StaMan FROM CerCdx ORDER BY 1").Rows.Cast(Of DataRow).Select(Function(r) String.Join(",", r(0), r(1), Format(r(2), "yyyy-MM-dd"), r(3), r(4)))))
                   ' The error file sits on the drive taken from the current directory's first two
                   ' characters. Runs of spaces are collapsed so the column padding does not
                   ' affect the comparison.
                   Dim errores = File.ReadAllLines(Mid(CurDir, 1, 2) + "\SierraDocs\Pdv\CertificadosErr.txt").Select(Function(l) Regex.Replace(l.Trim(), "\s+", " "))
                   Assert.Equal({"REGISTROS CON ERROR", "Certificado en blanco", "12345 20.00 No es de 16 dígitos", "12345678901234AB Sólo números", "9999000011112222 Ya existe"}, errores)
                   Assert.Equal("Importación certificados:  Alta de 3 de 6 certificados", Valor("SELECT CerSeg_Act FROM CerSeg WHERE CerSeg_Tip = 'A'"))
                   Assert.False(frm.ImportarToolStripButton1.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub ImportarConTodasLasLongitudesGuardaLaClaveEnteraYNoCuentaLoQueFalla()
        Correr(Sub()
                   Dim frm = AbrirCertificados()
                   Certificado("12345678901234567890", "ARRENDADORA")
                   ' With every length allowed, the 20-digit key is kept whole. As an existing key
                   ' it is an error but still gets its 75 charge. The 21-digit line fails and is
                   ' not stored, and the 7-digit one is registered, so CerCer ends with 2 rows.
                   frm.chkImpTod.Checked = True
                   Importar(frm, "Giftcards_largos.csv",
                            "1,12345678901234567890,75,,,,2026-12-02",
                            "2,123456789012345678901,10,,,,2026-12-02",
                            "3,1234567,5,,,,2026-12-02")
                   Assert.Equal("Se detectaron 2 certificados con error. ", Mensajes(1).TrimEnd(ControlChars.Cr))
                   Assert.Equal("12345678901234567890,75.00|1234567,5.00",
                                String.Join("|", Renglones("SELECT CerCdx_Cve, CerCdx_Car FROM CerCdx ORDER BY CerCdx_Con").Rows.Cast(Of DataRow).Select(Function(r) r(0) & "," & r(1))))
                   Assert.Equal(2, Valor("SELECT COUNT(*) FROM CerCer"))
                   Assert.Equal("Importación certificados:  Alta de 2 de 3 certificados", Valor("SELECT CerSeg_Act FROM CerSeg WHERE CerSeg_Tip = 'A'"))
               End Sub)
    End Sub

    <Fact>
    Public Sub AltaAutomaticaSeDetieneEnUnaClaveQueYaExisteYLoDice()
        Correr(Sub()
                   Dim frm = AbrirCertificados()
                   ' The keys generated from folios 6, 7 and 8 are expected as 3456112000000006,
                   ' 3456112900000007 and 3456112800000008. Pre-creating the second stops the run
                   ' after one new key, and the log reports 1.
                   Certificado("3456112900000007", "YA EXISTE")
                   AltaDeTres(frm)
                   Assert.StartsWith("Error al dar de alta certificados: ", Mensajes(1))
                   Assert.Equal({"3456112000000006", "3456112900000007"},
                                Renglones("SELECT CerCer_Cve FROM CerCer ORDER BY 1").Rows.Cast(Of DataRow).Select(Function(r) r(0)))
                   Assert.Equal("Alta automática: 1 certificados.", Valor("SELECT CerSeg_Act FROM CerSeg WHERE CerSeg_Tip = 'P'"))
               End Sub)
    End Sub

    <Fact>
    Public Sub AltaAutomaticaDeTresDaTresClavesConFoliosYDigitos()
        Correr(Sub()
                   Dim frm = AbrirCertificados()
                   AltaDeTres(frm)
                   ' The first message is the confirmation. The second names the last key created,
                   ' the one for folio 8. All three certificates get the name CERTIFICADO, and
                   ' lblReg shows the count.
                   Assert.Equal("Alta de Certificado 3456112800000008", Mensajes(1))
                   Assert.Equal({"3456112000000006", "3456112800000008", "3456112900000007"},
                                Renglones("SELECT CerCer_Cve FROM CerCer ORDER BY 1").Rows.Cast(Of DataRow).Select(Function(r) r(0)))
                   Assert.Equal("CERTIFICADO", Valor("SELECT DISTINCT CerCer_Nom FROM CerCer"))
                   Assert.Equal("Alta automática: 3 certificados.", Valor("SELECT CerSeg_Act FROM CerSeg WHERE CerSeg_Tip = 'P'"))
                   Assert.Equal("3", frm.lblReg.Text)
               End Sub)
    End Sub

End Class
