''' <summary>
''' Shows event deposits in a list (date, depositor, amount) and opens DATA_FOEventDeposite_frm.
''' </summary>
Public Class DATA_FOEventDeposite_Ctrl
    Inherits BNHBaseDataClass
    ''' <summary>
    ''' Adds one row for the deposit (Lv is a ListView), or rewrites the row at nPos (nPos >= 0).
    ''' </summary>
    Overloads Shared Function ShowToListView(ByRef mObj As DATA_FOEventDeposite_Cls, ByRef Lv As ListView, Optional ByVal nPos As Integer = -1) As Boolean
        Try
            Dim Item As ListViewItem
            If nPos >= 0 Then
                Item = Lv.Items(nPos)
            Else
                Item = Lv.Items.Add("")
            End If
            Do While Item.SubItems.Count < 3
                Item.SubItems.Add("")
            Loop
            Item.Text = mObj.NgayThang.ToString("dd/MM/yyyy")
            Item.SubItems(1).Text = mObj.NguoiDat
            Item.SubItems(2).Text = mObj.SoTien.ToString("###,###,###,##0.00")
            Item.Tag = mObj
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Deposite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' With AddItem, a first bold "Add New..." row whose Tag is a String.
    ''' </summary>
    Overloads Shared Function ShowToListView(ByRef mCol As DATA_FOEventDeposite_Coll, ByRef Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        Try
            Lv.ListViewItemSorter = Nothing
            If AddItem Then
                Dim LvwItem As ListViewItem = Lv.Items.Add("Add New...")
                LvwItem.Tag = ADD_NEW_ITEM
                LvwItem.Font = New Font(LvwItem.Font, LvwItem.Font.Style Or FontStyle.Bold)
            End If
            For Each mObj As DATA_FOEventDeposite_Cls In mCol
                ShowToListView(mObj, Lv)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Deposite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' True only when the dialog closes with OK; the deposit is not saved here.
    ''' </summary>
    Shared Function Show(ByRef mObj As DATA_FOEventDeposite_Cls, Optional ByRef frmCaption As String = "", Optional ByRef mObjLogin As BSNguoiDung = Nothing) As Boolean
        Dim frm As New DATA_FOEventDeposite_frm
        Try
            With frm
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                .mObject = mObj
                If mObjLogin IsNot Nothing Then .UserLogin = mObjLogin
                .PrepareControls()
                .ShowObject()
                .SetStatusControls()
                .ShowDialog()
                If .DialogResult = DialogResult.OK Then Show = True
                .Dispose()
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Deposite", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Input mode: each OK adds a new deposit to mCol (saved first when bIsSaveInput).
    ''' </summary>
    Shared Function InputData(ByRef DBW As SqlClient.SqlConnection, ByRef mCol As DATA_FOEventDeposite_Coll, ByRef mObjLogin As BSNguoiDung, Optional ByRef frmCaption As String = "", Optional ByRef bIsSaveInput As Boolean = True) As Boolean
        Dim frm As New DATA_FOEventDeposite_frm
        Try
            With frm
                .InputData = True
                .IsSaveInput = bIsSaveInput
                .Col = mCol
                If mObjLogin IsNot Nothing Then .UserLogin = mObjLogin
                .mObject = New DATA_FOEventDeposite_Cls
                .mObject.DBWork = DBW
                .mObject.ReportFileName = mCol.ReportFileName
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                .PrepareControls()
                .ShowObject()
                .SetStatusControls()
                .ShowDialog()
            End With
            InputData = frm.InputData
            frm.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Deposite", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
End Class
