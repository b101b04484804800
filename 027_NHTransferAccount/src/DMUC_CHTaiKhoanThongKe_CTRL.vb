''' <summary>
''' Opens the statistic-account list (DMUC_CHTaiKhoanThongKe_FRM_COLL).
''' </summary>
Public Class DMUC_CHTaiKhoanThongKe_CTRL
    Inherits BLData60.BNHBaseDataClass

    ''' <summary>CollectionForm is the maintenance form, the same as To_Update.</summary>
    Enum COLL_FORM_SHOW_Type
        COLL_FORM_SHOW_To_Update = 0
        CollectionForm = 0
        COLL_FORM_SHOW_To_Select = 1
        COLL_FORM_SHOW_To_MDI = 2
    End Enum

    ''' <summary>
    ''' Shows mColShow in the list form; only the update form allows saving. mObjSelected gets the row
    ''' selected when the form closes. True when the form closes with OK.
    ''' </summary>
    Public Shared Function ShowCollection(ByRef mColShow As DMUC_CHTaiKhoanThongKe_COLL, ByRef mObjSelected As DMUC_CHTaiKhoanThongKe_Cls, ByVal nTypeShow As COLL_FORM_SHOW_Type, Optional ByRef frmCaption As String = "") As Boolean
        Dim frm As New DMUC_CHTaiKhoanThongKe_FRM_COLL
        Try
            With frm
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                .InputData = (nTypeShow = COLL_FORM_SHOW_Type.COLL_FORM_SHOW_To_Update)
                .IsSaveInput = .InputData
                .Flag_Show = nTypeShow
                .mObject = New DMUC_CHTaiKhoanThongKe_Cls
                .Col = mColShow
                .PrepareControls()
                .PrepareGrid()
                .ShowObject()
                .SetStatusControls()
                .ShowToXceedGrid(mColShow)
                .ShowDialog()
                ShowCollection = (.DialogResult = DialogResult.OK)
                mObjSelected = .ObjSelected
                .Dispose()
            End With
        Catch ex As Exception
            frm.Dispose()
            MessageBox.Show(ex.Message.ToString, "DMUC_CHTaiKhoanThongKe_Cls", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
End Class
