''' <summary>
''' What the screens of the transfer share: the lists loaded once (MELREMEX materials, item groups, dishes),
''' the grid column key of the row number, and the grid column widths kept between sessions (VB settings
''' under app / section / form name).
''' </summary>
Module mConts
    Public mColAllNguyenLieu As MELREMEX_VIEW_DM_NVL_COLL
    Public mColAllNhomHang As BLKVatTu60.DMUC_CHNhomHang_Coll
    Public mColAllHangHoa As BLKVatTu60.BLColVatTu1
    Public IsInitedMELREMEX As Boolean
    Public Const GRD_COL_STT As String = "STT"

    ''' <summary>Gives each column the width saved by GRID_SAVE_COLWIDTH, where one was saved.</summary>
    Public Sub GRID_SET_COLWIDTH(ByVal sApp As String, ByVal sSection As String, ByVal sFormName As String, ByRef Grid As Xceed.Grid.GridControl)
        For Each c As Xceed.Grid.Column In Grid.Columns
            Dim sWidth As String = GetSetting(sApp, sSection, sFormName & "." & c.FieldName, "")
            If IsNumeric(sWidth) Then c.Width = CInt(sWidth)
        Next
    End Sub

    Public Sub GRID_SAVE_COLWIDTH(ByVal sApp As String, ByVal sSection As String, ByVal sFormName As String, ByRef Grid As Xceed.Grid.GridControl)
        For Each c As Xceed.Grid.Column In Grid.Columns
            SaveSetting(sApp, sSection, sFormName & "." & c.FieldName, CStr(c.Width))
        Next
    End Sub

    ''' <summary>Makes mRow the only selected row of the grid.</summary>
    Public Sub SelectDataRow(ByRef Grid As Xceed.Grid.GridControl, ByRef mRow As Xceed.Grid.DataRow)
        Grid.SelectedRows.Clear()
        If mRow IsNot Nothing Then Grid.SelectedRows.Add(mRow)
    End Sub
End Module
