Namespace NnsTextBox
    ''' <summary>The input box of the range form.</summary>
    Public Class NnsTextBox
        Inherits TextBox
    End Class
End Namespace
