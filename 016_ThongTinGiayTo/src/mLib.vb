Option Strict Off
Option Explicit On
''' <summary>
''' This part's own helpers, as each part keeps its own mLib.
''' </summary>
Module mLib
    ''' <summary>
    ''' True for the keys a number box takes: Backspace, line feed, Escape, the signs and
    ''' separators + - . , and the digits. One key is checked at a time.
    ''' </summary>
    Public Function IsNumber(ByRef e As System.Windows.Forms.KeyPressEventArgs) As Boolean
        IsNumber = (e.KeyChar = CChar(vbBack) Or e.KeyChar = CChar(vbLf) Or e.KeyChar = System.Convert.ToChar(System.Windows.Forms.Keys.Escape)) OrElse (InStr("+-.,", e.KeyChar) <> 0 Or (e.KeyChar >= "0" And e.KeyChar <= "9"))
    End Function
End Module
