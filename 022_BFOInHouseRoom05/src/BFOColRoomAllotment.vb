Imports System.Collections
Imports System.Windows.Forms
''' <summary>
''' Room allotment records held in a SortedList and enumerated in key order. All keys in one list
''' must be comparable with each other, or adding fails.
''' </summary>
Public Class BFOColRoomAllotment
    Inherits BLData60.BNHBaseDataClass
    Implements IEnumerable

    Private mCol As SortedList

    Public Sub New()
        mCol = New SortedList
    End Sub
    ''' <summary>
    ''' Yields the stored objects, not key-value pairs, in ascending key order.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = mCol.Values.GetEnumerator
    End Function
    'thêm vào tập hợp trang thái đặt
    Public Sub Add(ByRef mObj As BFORoomAllotment)
        Try
            ' The key starts at the current count and moves past any key already in use; an
            ' error is shown in a message box and the object is not added.
            Dim nKey As Integer = mCol.Count
            Do While mCol.ContainsKey(nKey)
                nKey += 1
            Loop
            mCol.Add(nKey, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    'thêm vào tập hợp tt đặt có chỉ số khóa là key
    Public Sub Add(ByRef mObj As BFORoomAllotment, ByRef Key As Object)
        Try
            mCol.Add(Key, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    'thêm vào tập hợp có khóa là mã tt đặt
    Public Sub Add(ByRef mObj As BFORoomAllotment, ByRef KeyID As Boolean)
        Try
            ' The Boolean value is never read; it only selects this overload, which keys by ID.
            mCol.Add(mObj.ID, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    'trả về tình trạng đặt có khóa là key
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As BFORoomAllotment
        Get
            Try
                ' A missing key returns Nothing; a Nothing key raises an error, which is shown,
                ' and Nothing is returned.
                Return CType(mCol.Item(vntIndexKey), BFORoomAllotment)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property
    'trả về tình trạng đặt có chỉ số index là pos
    Default Public ReadOnly Property Item(ByVal nPos As Integer) As BFORoomAllotment
        Get
            Try
                ' The integer is a position in key order; one out of range raises an error, which
                ' is shown, and Nothing is returned.
                Return CType(mCol.GetByIndex(nPos), BFORoomAllotment)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property
    'trả về số tình trạng đặt
    Public ReadOnly Property Count() As Integer
        Get
            Return mCol.Count
        End Get
    End Property
    'hủy tình trạng đặt ra khỏi tập hợp
    Public Sub Remove(ByRef mObj As BFORoomAllotment)
        ' Finds the object itself, or else looks up its ID as the key; a missing key is ignored.
        ' There is no Try here, so errors reach the caller.
        Dim idx As Integer = mCol.IndexOfValue(mObj)
        If idx >= 0 Then
            mCol.RemoveAt(idx)
        Else
            mCol.Remove(mObj.ID)
        End If
    End Sub
    'hủy tình trạng đặt có khóa là key ra khỏi tập hợp
    Public Sub Remove(ByRef Key As Object)
        Try
            mCol.Remove(Key)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Public Function ShowToComboBox(ByRef cbShow As ComboBox) As Boolean
        Dim mObject As BFORoomAllotment
        Try
            ' Cleared first so that repeated calls do not duplicate entries.
            cbShow.Items.Clear()
            For Each mObject In mCol.Values
                cbShow.Items.Add(mObject)
                ' Clears only the loop variable; the item stays in the combo box.
                mObject = Nothing
            Next
            ' On error the function falls through and returns False.
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
