''' <summary>
''' Shared helpers of the data framework.
''' </summary>
Public Class BNHDataLibrary
    ''' <summary>
    ''' Key filter of number boxes: True for digits, the signs + - . , and Backspace, line feed and
    ''' Escape; the caller sets e.Handled for anything else.
    ''' </summary>
    Public Shared Function IsNumber(ByRef e As KeyPressEventArgs) As Boolean
        Return e.KeyChar = Chr(Keys.Back) OrElse e.KeyChar = ControlChars.Lf OrElse e.KeyChar = Chr(Keys.Escape) _
            OrElse InStr("+-.,", CStr(e.KeyChar)) <> 0 OrElse (e.KeyChar >= "0"c AndAlso e.KeyChar <= "9"c)
    End Function
End Class

''' <summary>
''' The same helpers under their other name.
''' </summary>
Public Class ZENLETECDataLibrary
    ''' <summary>Key filter of number boxes, as BNHDataLibrary.IsNumber.</summary>
    Public Shared Function IsNumber(ByRef e As KeyPressEventArgs) As Boolean
        Return BNHDataLibrary.IsNumber(e)
    End Function
End Class
