' Project-wide names shared through one module: the database table names for housekeeping room
' assignment and room status, the caption strings for grid columns (room number, room status
' codes, remarks, and separate AM and PM name, check, status and remark columns), and a few
' integer IDs.
Option Strict Off
Option Explicit On
Module mLib1
    Public Const TABLE_HSKRoomAsignment As String = "DATA_HSKRoomAssignment"
    Public Const TABLE_HSKRoomStatus As String = "DATA_HSKRoomStatus"
    Public Const GRID_REPRESENTATION As String = "x"
    Public Const GRID_COL_ROOM_NO_HSK As String = "R.No"
    Public Const GRID_COL_OCC As String = "OCC"
    Public Const GRID_COL_ED As String = "ED"
    Public Const GRID_COL_VD As String = "VD"
    Public Const GRID_COL_VC As String = "VC"
    Public Const GRID_COL_EA As String = "EA"
    Public Const GRID_COL_OOO As String = "OOO"
    Public Const GRID_COL_OOS As String = "OOS"
    Public Const GRID_COL_SO As String = "SO"
    Public Const GRID_COL_LB As String = "LB"
    Public Const GRID_COL_NB As String = "NB"
    Public Const GRID_COL_XB As String = "XB"
    Public Const GRID_COL_REMARK As String = "Remark"
    ''' <summary>
    ''' The AM and PM groups use the same four captions, differing only in their prefix.
    ''' </summary>
    Public Const GRID_AM_FULLNAME As String = "AM Name"
    Public Const GRID_AM_CHECK As String = "AM Check"
    Public Const GRID_AM_STATUS As String = "AM Status"
    Public Const GRID_AM_REMARK As String = "AM Remark"
    Public Const GRID_PM_FULLNAME As String = "PM Name"
    Public Const GRID_PM_CHECK As String = "PM Check"
    Public Const GRID_PM_STATUS As String = "PM Status"
    Public Const GRID_PM_REMARK As String = "PM Remark"
    ''' <summary>
    ''' These are Public variables, not constants, so any code in the project can reassign them at
    ''' run time; they start at 1, 1, 3 and 4.
    ''' </summary>
    Public nIDKhachHang As Integer = 1
    Public mOptIDOK As Integer = 1
    Public mOptIDOOO As Integer = 3
    Public mOptIDOOS As Integer = 4
End Module
