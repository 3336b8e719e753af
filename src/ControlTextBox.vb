Namespace ControlTextBoxString
    ''' <summary>
    ''' Adds no members, so it acts exactly like a plain TextBox.
    ''' </summary>
    Public Class clase_TextBoxString
        Inherits TextBox
    End Class
End Namespace

Namespace ControlTextBoxStringNup
    Public Class clase_TextBoxStringNup
        Inherits TextBox
    End Class
End Namespace
