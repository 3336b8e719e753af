Imports JaltaZo

''' <summary>
''' Certificates come in two at a time, with the key passed before the name, and are inserted with
''' the higher key first.
''' </summary>
Public Class BaseDeDatosTests

    <Fact>
    Public Sub AbrirMuestraLosCertificadosDeLaBaseYSuCuenta()
        Correr(Sub()
                   ' The expected order ALFA, BETA differs from the insertion order, so the form's
                   ' grid reorders the rows before display.
                   Dim frm = AbrirCertificados("2000000000000002", "BETA", "1000000000000001", "ALFA")
                   Dim vista As DataView = CType(frm.grdCli.DataSource, DataView)
                   Assert.Equal("2", frm.lblReg.Text)
                   Assert.Equal("ALFA", vista(0)("aNom"))
                   Assert.Equal("BETA", vista(1)("aNom"))
                   Assert.Empty(Mensajes)
               End Sub)
    End Sub

End Class
