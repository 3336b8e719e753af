Imports System.IO
Imports System.Net.Sockets
Imports System.Text
Imports JaltaZo

' btnOrd, Enviar: el QR de la clave por correo, a un aiosmtpd de Debian que guarda lo que recibe
Public Class CorreoTests
    Implements IDisposable

    ''' <summary>
    ''' Each test class instance gets its own temporary mailbox folder, so mail from other runs
    ''' cannot be counted.
    ''' </summary>
    Private ReadOnly Buzon As String = Path.Combine(Path.GetTempPath(), "jaltazo-buzon-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly Smtp As Process

    Public Sub New()
        ' The Maildir format that the aiosmtpd mailbox handler writes to needs the cur, new and
        ' tmp subfolders.
        For Each carpeta As String In {"cur", "new", "tmp"}
            Directory.CreateDirectory(Path.Combine(Buzon, carpeta))
        Next
        ' The SMTP server listens on port 2526, which Enviar writes into the parameters table by
        ' default.
        Smtp = Process.Start(New ProcessStartInfo("/usr/bin/python3", "-m aiosmtpd -n -l 127.0.0.1:2526 -c aiosmtpd.handlers.Mailbox " & Buzon) With {.UseShellExecute = False})
        ' The loop polls the port up to 100 times with 100 ms pauses (about 10 s), and stops at
        ' the first connection that succeeds.
        For i As Integer = 1 To 100
            Try
                Using c As New TcpClient("127.0.0.1", 2526) : End Using
                Exit For
            Catch ex As SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' The server is killed and awaited so the port is free for the next test class.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Smtp.Kill() : Smtp.WaitForExit()
    End Sub

    Private Function Enviar(email As String, Optional puerto As String = "2526") As btnOrd
        Limpiar()
        ' Leer_Configuracion runs after the update so the form reads the new SMTP port rather than
        ' a previously loaded one.
        Ejecutar("UPDATE CerPrm SET CerPrm_PtoSmtp = @p0", puerto)
        Leer_Configuracion()
        Certificado("1000000000000001", "ALFA", email:=email)
        Dim frm As New btnOrd
        frm.Show() : Esperar()
        frm.txtClaveVip.Text = "1000000000000001"
        Tecla(frm.txtClaveVip, Keys.Enter)
        frm.EnviarToolStripButton.PerformClick() : Esperar()
        Return frm
    End Function

    Private Function Recibidos() As String()
        ' Delivered mail lands in new, one file per message.
        Return Directory.GetFiles(Path.Combine(Buzon, "new"))
    End Function

    ' Las partes en base64 del mensaje, decodificadas
    Private Function Partes(mensaje As String) As List(Of Byte())
        ' The message is split on the MIME boundary; in each base64 part, the headers end at the
        ' first blank line, and the trailing dashes of the closing boundary are removed before
        ' decoding.
        Dim lista As New List(Of Byte())
        For Each parte As String In mensaje.Split({"--boundary"}, StringSplitOptions.None)
            Dim corte As Integer = parte.IndexOf(vbLf & vbLf)
            If parte.ToLower.Contains("content-transfer-encoding: base64") And corte > 0 Then
                lista.Add(Convert.FromBase64String(parte.Substring(corte).Replace(vbLf, "").Replace(vbCr, "").TrimEnd("-"c)))
            End If
        Next
        Return lista
    End Function

    <Fact>
    Public Sub EnviarMandaElQrDeLaClaveAlCorreoDelCertificado()
        Correr(Sub()
                   Dim frm = Enviar("alfa@localhost")
                   Assert.Single(Recibidos())
                   Dim mensaje As String = File.ReadAllText(Recibidos()(0))
                   Assert.Contains("To: alfa@localhost", mensaje)
                   Assert.Contains("Subject: Certificado emitido por EMPRESA DE PRUEBA", mensaje)
                   Dim piezas = Partes(mensaje)
                   ' The first decoded part is the text body and the second is an image that must
                   ' decode as a QR code holding the key.
                   Assert.Equal("Se envía certificado 1000000000000001 ALFA", Encoding.UTF8.GetString(piezas(0)))
                   Using imagen As New Bitmap(New MemoryStream(piezas(1)))
                       Assert.Equal("1000000000000001", New ZXing.BarcodeReader().Decode(imagen).Text)
                   End Using
                   Assert.Equal("Alta: Correo enviado a 1000000000000001, ALFA, alfa@localhost", Valor("SELECT CerSeg_Act FROM CerSeg"))
                   ' The sending dialog must be hidden once the send finishes, and the form clears
                   ' for the next key.
                   Assert.False(Application.OpenForms.OfType(Of frmCrt_Enviando).Single().Visible)
                   Assert.Equal("", frm.txtClaveVip.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub UnServidorDeCorreoInalcanzableSeAvisaYNoSeRegistraComoEnviado()
        Correr(Sub()
                   ' No server listens on 2527, so the send fails, an error is shown, and no log
                   ' row is written.
                   Enviar("alfa@localhost", "2527")
                   Assert.StartsWith("Error al enviar correo: ", Mensajes.Single())
                   Assert.Equal(0, Valor("SELECT COUNT(*) FROM CerSeg"))
               End Sub)
    End Sub

    <Fact>
    Public Sub EnviarRechazaUnCorreoSinArrobaOVacio()
        Correr(Sub()
                   Dim frm = Enviar("alfa.localhost")
                   Assert.Equal("Correo electrónico inválido", frm.ErrorProv.GetError(frm.ctxtEmail))
                   frm.ctxtEmail.Text = ""
                   frm.EnviarToolStripButton.PerformClick() : Esperar()
                   Assert.Equal("Debe indicar un correo electrónico", frm.ErrorProv.GetError(frm.ctxtEmail))
                   ' The pause gives any stray delivery time to arrive, so the empty mailbox check
                   ' means no mail was sent.
                   Threading.Thread.Sleep(500)
                   Assert.Empty(Recibidos())
                   Assert.Equal(0, Valor("SELECT COUNT(*) FROM CerSeg"))
               End Sub)
    End Sub

End Class
