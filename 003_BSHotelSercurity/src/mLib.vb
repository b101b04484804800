' Holds shared constants: table names for permissions, user groups, users, per-user and per-group
' permissions, activity tracking and access times. It also holds marker strings for a new item and
' a tree root, a default title, and a minimum date. One helper selects the whole text of a
' TextBox.
Option Strict Off
Option Explicit On
Module mLib
    Public Const KEY_CRYT As String = "YOUR_CRYPT_KEY"
    Public Const ADD_NEW_ITEM As String = "ZENLETEC_ADD_NEW"
    Public Const ZENLETEC_ROOT_TREEVIEW As String = "BNHROOTTREE"
    Public Const TABLE_CacQuyen As String = "BS_DMUC_Quyen"           ' Lu ging Cac Quyen
    Public Const TABLE_NhomNguoiDung As String = "BS_DMUC_Nhom"      ' Luu nhom nguoi dung
    Public Const TABLE_NguoiDung As String = "BS_DMUC_NguoiDung"     ' Luu tên ng dung
    Public Const TABLE_QuyenNguoiDung As String = "BS_DMUC_QuyenNguoiDung"
    Public Const TABLE_QuyenNhomNguoiDung As String = "BS_DMUC_QuyenNhom"
    Public Const TABLE_TheoDoiHoatDong As String = "BS_DATA_TheoDoiHoatDong"
    Public Const TABLE_ThoiGianTN As String = "BS_DATA_ThoiGianTruyNhap"
    Public sTitle As String = "RenleZa Security Object Library"
    Public Const ZENLETEC_MIN_DATE As Date = #1/1/1900#

    Sub SelectTextBox(ByRef txtSelect As System.Windows.Forms.TextBox)
        ' Selecting from position 0 through the full length highlights all text, so typing
        ' replaces it; an empty box gets length 0.
        txtSelect.SelectionStart = 0
        txtSelect.SelectionLength = txtSelect.Text.Length
    End Sub

End Module
