Public Class frmCrt_ImpReportes
    Inherits Form
End Class
