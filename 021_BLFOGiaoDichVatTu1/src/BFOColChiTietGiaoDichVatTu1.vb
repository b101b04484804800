''' <summary>
''' The detail lines of one charge, held in a SortedList keyed by count.
''' </summary>
Public Class BFOColChiTietGiaoDichVatTu1
    Inherits BLData60.BNHBaseDataClass
    Implements System.Collections.IEnumerable

    ''' <summary>
    ''' Add hands out Integer keys in rising order, so the SortedList enumerates the lines in the
    ''' order they were added.
    ''' </summary>
    Private mCol As New SortedList
    Private mvarSoLuongNgamDinh As Double

    ''' <summary>
    ''' Quantity the line dialog proposes for a new line (0: the box starts empty).
    ''' </summary>
    Public Property SoLuongNgamDinh() As Double
        Get
            SoLuongNgamDinh = mvarSoLuongNgamDinh
        End Get
        Set(ByVal Value As Double)
            mvarSoLuongNgamDinh = Value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
        TableName = "DATA_FOChiTietGiaoDichMiniBar"
    End Sub

    Public Sub Add(ByRef mObj As BFOChiTietGiaoDichVatTu1)
        Dim nKey As Integer = 0
        ' The new key is one past the highest key: with keys 0, 1, 2 and the line at 1 removed,
        ' the keys are 0 and 2 and the next line gets 3, so keys never repeat.
        If mCol.Count > 0 Then nKey = mCol.GetKey(mCol.Count - 1) + 1
        mCol.Add(nKey, mObj)
    End Sub

    Public Sub Remove(ByRef mObj As BFOChiTietGiaoDichVatTu1)
        ' IndexOfValue finds the first entry equal to mObj; an object that is not held leaves the
        ' list unchanged.
        Dim i As Integer = mCol.IndexOfValue(mObj)
        If i >= 0 Then mCol.RemoveAt(i)
    End Sub

    Public Sub RemoveAll()
        mCol.Clear()
    End Sub

    Default Public ReadOnly Property Item(ByVal nPos As Integer) As BFOChiTietGiaoDichVatTu1
        Get
            ' nPos is a position from 0 in key order, not a key; after removals the two differ, as
            ' with keys 0 and 2 at positions 0 and 1.
            Item = mCol.GetByIndex(nPos)
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count
        End Get
    End Property

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        ' Enumerates the lines themselves in key order; the charge's Save walks the lines through
        ' this.
        GetEnumerator = mCol.Values.GetEnumerator
    End Function

    ''' <summary>
    ''' Loads the lines of charge Parent (columns ID, Parent, HangHoa, SoLuong, DonGia, ThanhTien,
    ''' goods code, goods name).
    ''' </summary>
    Public Function LoadByParent(ByVal Parent As Integer) As Boolean
        ' Loaded lines are appended to those already held, because nothing is cleared first.
        Dim cm As New SqlClient.SqlCommand(TableName & "_Load_ByParent", DBWork)
        Dim r As SqlClient.SqlDataReader
        Dim mObj As BFOChiTietGiaoDichVatTu1
        Try
            cm.CommandType = CommandType.StoredProcedure
            cm.Parameters.AddWithValue("@mvarParent", Parent)
            r = cm.ExecuteReader
            Do While r.Read
                mObj = New BFOChiTietGiaoDichVatTu1
                ' Each loaded line takes the collection's connection, IO method and table, so its
                ' own Save and Delete reach the same table.
                mObj.DBWork = DBWork
                mObj.DataIOMethod = DataIOMethod
                mObj.TableName = TableName
                mObj.ID = r(0)
                mObj.Parent = r(1)
                ' NULL columns become 0 or an empty string, so a row with no stored goods item
                ' loads with goods ID 0.
                mObj.HangHoa.ID = IIf(IsDBNull(r(2)), 0, r(2))
                mObj.SoLuong = IIf(IsDBNull(r(3)), 0, r(3))
                mObj.DonGia = IIf(IsDBNull(r(4)), 0, r(4))
                mObj.ThanhTien = IIf(IsDBNull(r(5)), 0, r(5))
                ' The code and name go onto the line's own goods object, so ShowToListView and
                ' GenNoiDung can show them without searching the goods list.
                mObj.HangHoa.Ma = IIf(IsDBNull(r(6)), "", r(6))
                mObj.HangHoa.Ten = IIf(IsDBNull(r(7)), "", r(7))
                Add(mObj)
            Loop
            r.Close()
            Return True
        Catch ex As Exception
            ' After the message the function ends without a Return, so its result is False; lines
            ' read before the error stay in the collection.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Access counterpart of LoadByParent.
    ''' </summary>
    Public Function LoadByParent(ByVal Parent As Integer, ByVal IsAccess As Boolean) As Boolean
        ' Reads the same eight columns in the same order as the SQL Server overload, but through
        ' ACCWork.
        Dim cm As New OleDb.OleDbCommand(TableName & "_Load_ByParent", ACCWork)
        Dim r As OleDb.OleDbDataReader
        Dim mObj As BFOChiTietGiaoDichVatTu1
        Try
            cm.CommandType = CommandType.StoredProcedure
            cm.Parameters.AddWithValue("@mvarParent", Parent)
            r = cm.ExecuteReader
            Do While r.Read
                mObj = New BFOChiTietGiaoDichVatTu1
                mObj.ACCWork = ACCWork
                mObj.DataIOMethod = DataIOMethod
                mObj.TableName = TableName
                mObj.ID = r(0)
                mObj.Parent = r(1)
                mObj.HangHoa.ID = IIf(IsDBNull(r(2)), 0, r(2))
                mObj.SoLuong = IIf(IsDBNull(r(3)), 0, r(3))
                mObj.DonGia = IIf(IsDBNull(r(4)), 0, r(4))
                mObj.ThanhTien = IIf(IsDBNull(r(5)), 0, r(5))
                mObj.HangHoa.Ma = IIf(IsDBNull(r(6)), "", r(6))
                mObj.HangHoa.Ten = IIf(IsDBNull(r(7)), "", r(7))
                Add(mObj)
            Loop
            r.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Opens the line dialog for new lines: each OK adds a line (saved at once when bIsSaveInput)
    ''' and clears the dialog for the next; True when at least one line was added.
    ''' </summary>
    Public Function InputData(ByRef mColHangHoa As BLKVatTu60.BLColVatTu1, Optional ByVal frmCaption As String = "",
                              Optional ByVal bIsSaveInput As Boolean = True, Optional ByVal bIsChangePrice As Boolean = False,
                              Optional ByVal nSoLuongNgamDinh As Double = 0) As Boolean
        Dim frm As New frmChiTietGiaoDichVatTu1
        ' The count before the dialog opens is the baseline for the result: 3 lines before and 2
        ' added gives 5 > 3, True, while closing at once gives False.
        Dim nCount As Integer = mCol.Count
        Try
            ' Kept on the collection because the dialog's NewObject reads Col.SoLuongNgamDinh for
            ' every fresh line.
            mvarSoLuongNgamDinh = nSoLuongNgamDinh
            If Trim(frmCaption) <> "" Then frm.Text = frmCaption
            frm.ColHangHoa = mColHangHoa
            frm.Col = Me
            frm.IsSaveInput = bIsSaveInput
            frm.IsChangePrice = bIsChangePrice
            ' NewObject reads Col and IsChangePrice, and its ShowObject reads the goods list, so
            ' all three are set before it.
            frm.NewObject()
            ' The dialog stays open across OKs, each of which adds a line to this collection, and
            ' returns only on Cancel or close.
            frm.ShowDialog()
            frm.Dispose()
            Return mCol.Count > nCount
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Appends the lines; with AddItem an "Add New..." row (Tag "BNH_ADDNEW") comes first.
    ''' </summary>
    Public Function ShowToListView(ByVal Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        Dim mObj As BFOChiTietGiaoDichVatTu1
        If AddItem Then
            Dim vntAdd As ListViewItem = Lv.Items.Add("Add New...")
            ' This row's Tag is a string while every other row's Tag is a detail line, so callers
            ' can tell the add row apart by its Tag.
            vntAdd.Tag = "BNH_ADDNEW"
            vntAdd.Font = New Font(vntAdd.Font, vntAdd.Font.Style Or FontStyle.Bold)
        End If
        For Each mObj In mCol.Values
            mObj.ShowToListView(Lv)
        Next
        Return True
    End Function

    ''' <summary>
    ''' Sum of the lines' amounts.
    ''' </summary>
    Public Function TongSoTien() As Double
        Dim mObj As BFOChiTietGiaoDichVatTu1
        For Each mObj In mCol.Values
            ' Sums the stored amounts without recomputing them; with no lines the result stays 0.
            TongSoTien += mObj.ThanhTien
        Next
    End Function

    ''' <summary>
    ''' Text of the lines for the charge's note, e.g. "Coca Cola x 2, Beer x 1".
    ''' </summary>
    Public Function GenNoiDung() As String
        Dim mObj As BFOChiTietGiaoDichVatTu1
        Dim s As String = ""
        For Each mObj In mCol.Values
            If s <> "" Then s &= ", "
            ' A name of " Beer " with quantity 1.5 gives "Beer x 1.5"; the quantity uses default
            ' Double formatting.
            s &= mObj.HangHoa.Ten.Trim & " x " & mObj.SoLuong
        Next
        Return s
    End Function

    Public Overrides Function Save() As Boolean
        Dim mObj As BFOChiTietGiaoDichVatTu1
        ' Each line gets the collection's connection and table, then saves; the first failure
        ' stops the loop, leaving earlier lines saved and later ones unsaved.
        For Each mObj In mCol.Values
            mObj.DBWork = DBWork
            mObj.TableName = TableName
            If Not mObj.Save() Then Return False
        Next
        Return True
    End Function

    Public Overrides Function Delete() As Boolean
        Dim mObj As BFOChiTietGiaoDichVatTu1
        For Each mObj In mCol.Values
            mObj.DBWork = DBWork
            ' The list is cleared only when every line was deleted; after a failure it still holds
            ' all the lines, including those already removed from the database.
            If Not mObj.Delete() Then Return False
        Next
        mCol.Clear()
        Return True
    End Function

End Class
