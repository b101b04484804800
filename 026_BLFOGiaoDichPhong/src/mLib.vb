''' <summary>
''' This part's own helpers, as each part keeps its own mLib.
''' </summary>
Module mLib
    ''' <summary>
    ''' True for the keys a number box takes: Backspace, line feed, Escape, the signs and
    ''' separators + - . , and the digits.
    ''' </summary>
    Public Function IsNumber(ByRef e As System.Windows.Forms.KeyPressEventArgs) As Boolean
        IsNumber = e.KeyChar = Chr(8) Or e.KeyChar = Chr(10) Or e.KeyChar = Chr(27)
        If Not IsNumber Then
            IsNumber = InStr("+-.,", e.KeyChar) <> 0 Or (e.KeyChar >= "0" And e.KeyChar <= "9")
        End If
    End Function
End Module
