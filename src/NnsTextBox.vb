''' <summary>The input box of the print-range screen.</summary>
Namespace Global.NnsTextBox
    Public Class NnsTextBox
        Inherits TextBox
    End Class
End Namespace
