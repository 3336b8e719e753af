' Aviso que se muestra mientras se envía el correo
Public Class frmCrt_Enviando
    Inherits Form

    Friend lblMensaje As New Label

    Public Sub New()
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(260, 60)
        ControlBox = False
        lblMensaje.Dock = DockStyle.Fill
        lblMensaje.TextAlign = ContentAlignment.MiddleCenter
        Controls.Add(lblMensaje)
    End Sub

    ''' <summary>
    ''' Sets the text and paints at once with Refresh, so the notice appears even while the caller
    ''' keeps the UI thread busy.
    ''' </summary>
    Public Overloads Sub Show(ByVal strMensaje As String)
        lblMensaje.Text = strMensaje
        MyBase.Show()
        Refresh()
    End Sub

End Class
