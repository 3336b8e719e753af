Public Class frmCrt_Enviando
    Inherits Form

    Public Overloads Sub Show(ByVal strMensaje As String)
        Text = strMensaje
        MyBase.Show()
    End Sub
End Class
