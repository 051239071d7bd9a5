''' <summary>Small helpers of the data forms.</summary>
Public Module BNHDataLibrary
    ''' <summary>True for a digit or a control key (such as Backspace): the keys a number box takes.</summary>
    Public Function IsNumber(ByVal e As System.Windows.Forms.KeyPressEventArgs) As Boolean
        Return Char.IsDigit(e.KeyChar) OrElse Char.IsControl(e.KeyChar)
    End Function
End Module
