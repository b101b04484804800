' Holds BFOReservMultiRoomType items in a SortedList and exposes them as one enumerable set whose
' items can be saved or deleted together. The three Add overloads decide the key: the next free
' integer, a key the caller supplies, or the item's own ID. For Each over the collection walks the
' list's values in key order. Most members catch their own exceptions and show a message box, so
' callers get a default result (False, 0 or Nothing) rather than an exception.
Imports System.Windows.Forms
Imports BLData60

Public Class BFOColReservMultiRoomType
    Inherits BNHBaseDataClass
    Implements System.Collections.IEnumerable

    Private mCol As New SortedList
    Private mvarIsSaveInput As Boolean
    Private resMgr As System.Resources.ResourceManager ' Tim resource ngôn ngữ
    Private mvarTableNameRoomType As String
    Private mvarTableNameDiscountReason As String

    Public Property Resouce() As System.Resources.ResourceManager
        Get
            Resouce = resMgr
        End Get
        Set(value As System.Resources.ResourceManager)
            resMgr = value
        End Set
    End Property

    Public Property IsSaveInput() As Boolean
        Get
            IsSaveInput = mvarIsSaveInput
        End Get
        Set(value As Boolean)
            mvarIsSaveInput = value
        End Set
    End Property

    Public Property TableNameRoomType() As String
        Get
            TableNameRoomType = mvarTableNameRoomType
        End Get
        Set(ByVal value As String)
            mvarTableNameRoomType = value
        End Set
    End Property
    ''' <summary>
    ''' Adds up NumberOfRoom over all items; for items holding 2 and 3 rooms the result is 5. If an
    ''' error stops the loop, the sum reached so far is returned.
    ''' </summary>
    Public Function CountRooms() As Integer
        Try
            For Each mRoomType As BFOReservMultiRoomType In Me
                CountRooms += mRoomType.NumberOfRoom
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Property TableNameDiscountReason() As String
        Get
            TableNameDiscountReason = mvarTableNameDiscountReason
        End Get
        Set(ByVal value As String)
            mvarTableNameDiscountReason = value
        End Set
    End Property
    ' Thêm ông khách
    Public Sub Add(ByRef mObj As BFOReservMultiRoomType)
        Try
            ' tạo khóa
            Dim nKey As Integer = mCol.Count
            Do While mCol.ContainsKey(nKey)
                nKey += 1
            Loop
            mCol.Add(nKey, mObj)
        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ' Thêm ông khách theo khóa do người dùng.
    Public Sub Add(ByRef mObj As BFOReservMultiRoomType, ByRef Key As Object)
        Try
            ' tạo khóa
            mCol.Add(Key, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ' Thêm ông khách theo khóa là ID của ocupant
    Public Sub Add(ByRef mObj As BFOReservMultiRoomType, ByRef KeyID As Boolean)
        Try
            ' tạo khóa theo ID của ông ke hoach
            mCol.Add(mObj.ID, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As BFOReservMultiRoomType
        Get
            Try
                ' SortedList.Item looks up by key; a key that isn't present yields Nothing.
                Item = CType(mCol.Item(vntIndexKey), BFOReservMultiRoomType)
            Catch ex As System.Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property
    Default Public ReadOnly Property Item(ByVal nPos As Integer) As BFOReservMultiRoomType
        Get
            Try
                ' SortedList.Item matches by key, so nPos is compared with stored keys, not used
                ' as a position.
                Item = CType(mCol.Item(nPos), BFOReservMultiRoomType)
            Catch ex As System.Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property
    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count()
        End Get
    End Property
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = mCol.Values.GetEnumerator
    End Function
    Public Sub Remove(ByRef mObj As BFOReservMultiRoomType)
        'Xóa ông khách ra khỏi tập họp
        Dim idx As Integer = mCol.IndexOfValue(mObj)
        If idx >= 0 Then
            mCol.RemoveAt(idx)
        Else
            mCol.Remove(mObj.ID)
        End If
    End Sub
    'Xóa ông khách theo khóa
    Public Sub Remove(ByRef Key As Object)
        Try
            mCol.Remove(Key)
        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal Table As String)
        MyBase.New()
        TableName = Table
    End Sub
    Public Function ShowToComboBox(ByRef cbShow As ComboBox) As Boolean
        Dim iBFO As BFOReservMultiRoomType
        Try
            cbShow.Items.Clear()
            ' Adds the item objects themselves, so each entry's displayed text comes from the
            ' item's ToString. Clearing iBFO only resets the loop variable; the combo box keeps
            ' its reference.
            For Each iBFO In mCol.Values
                cbShow.Items.Add(iBFO)
                iBFO = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Sub RemoveAll()
        mCol.Clear()
    End Sub

    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Try
            ' Saves items one by one in key order. A failure stops the loop and returns False, and
            ' items saved before it stay saved.
            For Each BFOReserv As BFOReservMultiRoomType In Me
                BFOReserv.Save(IsAccess)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Try
            ' Iterates over a copy of the values so that removing entries from mCol inside the
            ' loop doesn't break the enumeration. Each item is deleted first and then dropped from
            ' the collection. If one item fails, that item and all later ones stay in the
            ' collection.
            For Each BFOReserv As BFOReservMultiRoomType In New ArrayList(mCol.Values)
                BFOReserv.Delete(IsAccess)
                ' This removes the entry holding this object, whatever key it was added under.
                mCol.RemoveAt(mCol.IndexOfValue(BFOReserv))
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function SearchReservation() As BFOColReservation

    End Function
End Class
