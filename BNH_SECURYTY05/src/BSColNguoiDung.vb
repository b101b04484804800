Option Strict Off
Option Explicit On
''' <summary>
''' A list of users. The forms only hold and hand it on (their ColNguoiDung properties).
''' </summary>
Public Class BSColNguoiDung
    Inherits BLData60.BNHBaseDataClass

    Public Sub New()
        MyBase.New()
        TableName = "BS_DMUC_NguoiDung"
    End Sub
End Class
