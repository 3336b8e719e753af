Public Class frmCrt_PrgTar
    Inherits Form
End Class
