''' <summary>
''' Kinds used by the rooms.
''' </summary>
Public Class BHMDefineRoom
    ''' <summary>
    ''' Room condition, the ID of DMUC_CHTinhTrang held in DMUC_FOPhong.TinhTrang: 1 OK,
    ''' 3 out of order, 4 out of service.
    ''' </summary>
    Public Enum TypeTinhTrangPhong
        OK = 1
        OOO = 3
        OOS = 4
    End Enum
End Class
