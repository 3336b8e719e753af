Public Class claseResizeForm

    Private sngFactorX As Single = 1
    Private sngFactorY As Single = 1

    Public Sub ResizeForm(ByVal frmForma As Form, ByVal intWidth As Integer, ByVal intHeight As Integer)
        'Ajusta una forma diseñada para intWidth x intHeight al tamaño de la pantalla
        If intWidth <= 0 Or intHeight <= 0 Then Exit Sub

        sngFactorX = Screen.PrimaryScreen.Bounds.Width / intWidth
        sngFactorY = Screen.PrimaryScreen.Bounds.Height / intHeight

        frmForma.Scale(New SizeF(sngFactorX, sngFactorY))
    End Sub

    Public Sub ResizeGrid()
        'Ajusta el ancho de las columnas del grid mGrd en la misma proporción
        If mGrd Is Nothing Then Exit Sub

        For Each tabEstilo As DataGridTableStyle In mGrd.TableStyles
            For Each colEstilo As DataGridColumnStyle In tabEstilo.GridColumnStyles
                colEstilo.Width = CInt(colEstilo.Width * sngFactorX)
            Next
        Next
    End Sub

End Class
