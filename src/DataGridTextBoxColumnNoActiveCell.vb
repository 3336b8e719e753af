Public Class DataGridTextBoxColumnNoActiveCell
    Inherits DataGridTextBoxColumn

    'No abre la caja de edición: un clic en la celda sólo selecciona el renglón
    Protected Overrides Sub Edit(ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal bounds As Rectangle,
                                 ByVal [readOnly] As Boolean, ByVal displayText As String, ByVal cellIsVisible As Boolean)
    End Sub

End Class
