Public Class frmCrt_ConsultaCertificados
    Inherits Form
End Class
