Public Class frmCrt_AltaMovAut
    Inherits Form

    Public Sub Proceso_Compra()
    End Sub
End Class
