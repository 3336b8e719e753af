Public Class frmCrt_AltaGrupos
    Inherits Form
End Class
