' Holds in-house room entries in a sorted list keyed internally and read back only through its
' values, so every For Each here walks the entries in key order. The counting properties and
' CountRoomManager classify each entry by ParentMe (zero marks a main entry, otherwise the entry
' points at its main guest) and by RoomType codes "PM" or "P.M". The FindBy functions return the
' first entry in that order that passes their filters. Option Compare Text makes each string "="
' and "<>" in the file ignore case, including the RoomType tests.
Option Compare Text

Imports System.Data.OleDb
Imports System.Math

Partial Public Class BFOColInHouseMini
    Inherits BLData60.BNHBaseDataClass
    Implements System.Collections.IEnumerable
    ''' <summary>
    ''' Keyed store behind GetEnumerator; ShowToComboBox reads its Values directly and RemoveAll
    ''' empties it.
    ''' </summary>
    Private mCol As SortedList = New SortedList
    ''' <summary>
    ''' Counts main entries (ParentMe = 0) of every RoomType, so "PM" and "P.M" entries are included
    ''' here, unlike CountRoomManager's nRoom.
    ''' </summary>
    ReadOnly Property CountRoomOCCAndDump() As Integer
        Get
            Dim nRes As Integer = 0
            For Each mFOInHouseMini As BFOInHouseMini In Me
                If mFOInHouseMini.ParentMe = 0 Then nRes = nRes + 1
            Next
            Return nRes
        End Get
    End Property
    '======================================================================= CountRoomManagerLA
    ' Thong ke so lieu giuong danh hieu 
    '   Neu mang (ParentMe<>0) thi khong tinh la giuong
    '   Neu la tu PhongManager(Mang) thi = 0
    '=========================================================================================
    Function CountRoomManager(ByRef nTotal As Integer, ByRef nRoom As Integer, ByRef nSharedGuests As Integer, Optional ByRef nDumpRoom As Integer = 0) As Integer
        ' The ByRef counters are never reset, so callers must pass zeros or the totals add onto
        ' their previous values. Example: 3 main non-PM entries, 2 shared non-PM entries and 1 PM
        ' entry give nRoom 3, nSharedGuests 2, nDumpRoom 1, nTotal 5 and a result of 6.
        Dim nRes As Integer = 0
        Try
            For Each mFOInHouseMini As BFOInHouseMini In Me
                '1. Neu la mang (ParentMe<>0) thi khong tinh la giuong
                '2. Neu la tu PhongManager(Mang) thi = 0
                If mFOInHouseMini.ParentMe = 0 And mFOInHouseMini.RoomType.Trim <> "PM" And mFOInHouseMini.RoomType.Trim <> "P.M" Then nRoom = nRoom + 1
                If mFOInHouseMini.ParentMe <> 0 And mFOInHouseMini.RoomType.Trim <> "PM" And mFOInHouseMini.RoomType.Trim <> "P.M" Then nSharedGuests = nSharedGuests + 1
                ' PM and P.M entries go to nDumpRoom whatever their ParentMe, so the three tests
                ' put each entry in exactly one counter.
                If mFOInHouseMini.RoomType.Trim = "PM" Or mFOInHouseMini.RoomType.Trim = "P.M" Then nDumpRoom = nDumpRoom + 1
            Next
            nTotal = nRoom + nSharedGuests
            nRes = nTotal + nDumpRoom
        Catch ex As Exception
            ' If an exception occurs, nRes is still 0 when returned, while the ByRef counters keep
            ' whatever was added before the failure.
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return nRes

    End Function
    Function Refresh() As Boolean
        ' Reloads entries one at a time; the first Load that throws stops the loop and returns
        ' False, and the entries before it stay reloaded.
        Try
            For Each mFOInHouseMini As BFOInHouseMini In Me
                mFOInHouseMini.Load()
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return False
    End Function
    Function FindByRoomNumber(ByRef sRoomNumber As String) As BFOInHouseMini
        Try
            For Each mFOInHouseMini As BFOInHouseMini In Me
                ' Both sides are trimmed, so padded room numbers still match. The first match in
                ' key order wins. If nothing matches or an exception occurs, the function ends
                ' without a Return and yields Nothing.
                If (mFOInHouseMini.Room.Trim.ToUpper = sRoomNumber.Trim.ToUpper) Then
                    Return mFOInHouseMini
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    '=====================================================================================FindByRoomNumber
    ' GHI CHU: bIsMainGuest=True: Tim kiem trong Guest Chinh
    '==================================================================================================
    Function FindByRoomNumber(ByRef sRoomNumber As String, ByVal bIsMainGuest As Boolean) As BFOInHouseMini
        Try
            ' When bIsMainGuest is False, no search runs and the result is Nothing. When it is
            ' True, only main entries (ParentMe = 0) can match.
            If bIsMainGuest Then
                For Each mFOInHouseMini As BFOInHouseMini In Me
                    If (mFOInHouseMini.Room.Trim.ToUpper = sRoomNumber.Trim.ToUpper And mFOInHouseMini.ParentMe = 0) Then
                        Return mFOInHouseMini
                    End If
                Next
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Function FindByRoomNumber_StatusAssign(ByRef sRoomNumber As String, ByVal nStatus As BFOInHouseRoom.TypeStatusAssign, ByVal nStatusBKK As BFOInHouseMini.TypeStatusRoom) As BFOInHouseMini
        Try
            For Each mFOInHouseMini As BFOInHouseMini In Me
                ' Room, StatusAssign and Status must all match. VB "And" evaluates every operand,
                ' so Room is trimmed even when a status test already fails.
                If (mFOInHouseMini.Room.Trim.ToUpper = sRoomNumber.Trim.ToUpper And mFOInHouseMini.StatusAssign = nStatus And mFOInHouseMini.Status = nStatusBKK) Then
                    Return mFOInHouseMini
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Function FindByRoomNumber_StatusAssign(ByRef sRoomNumber As String, ByVal nStatus As BFOInHouseRoom.TypeStatusAssign) As BFOInHouseMini
        Try
            For Each mFOInHouseMini As BFOInHouseMini In Me
                ' The same search as the three-argument overload, but with no condition on Status.
                If (mFOInHouseMini.Room.Trim.ToUpper = sRoomNumber.Trim.ToUpper And mFOInHouseMini.StatusAssign = nStatus) Then
                    Return mFOInHouseMini
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Function FindByRoomNumber_StatusAssign_RoomPlan(ByRef sRoomNumber As String, ByVal nStatus As BFOInHouseRoom.TypeStatusAssign) As BFOInHouseMini
        Try
            For Each mFOInHouseMini As BFOInHouseMini In Me
                ' The entry's Status must be Reservation or CheckIn; any other room status is
                ' skipped even when Room and StatusAssign match.
                If (mFOInHouseMini.Room.Trim.ToUpper = sRoomNumber.Trim.ToUpper And mFOInHouseMini.StatusAssign = nStatus And (mFOInHouseMini.Status = BFOInHouseMini.TypeStatusRoom.Reservation Or mFOInHouseMini.Status = BFOInHouseMini.TypeStatusRoom.CheckIn)) Then
                    Return mFOInHouseMini
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ReadOnly Property CountSharedGuest() As Integer
        Get
            Dim nRes As Integer = 0
            For Each mFOInHouseMini As BFOInHouseMini In Me
                ' Unlike CountRoomManager, RoomType is not trimmed here, so a padded "PM " is not
                ' excluded and is counted as a shared guest.
                If mFOInHouseMini.ParentMe <> 0 And mFOInHouseMini.RoomType <> "PM" And mFOInHouseMini.RoomType <> "P.M" Then nRes = nRes + 1
            Next
            Return nRes
        End Get
    End Property
    '=============================================================================== CountGuetst
    ' Bo qua thuoc tinh mo ta la gia giuong
    '=================================================================================================
    ReadOnly Property CountGuests() As Integer
        Get
            Dim nRes As Integer = 0
            For Each mFOInHouseMini As BFOInHouseMini In Me
                ' Counts main and shared entries alike and leaves out only RoomType exactly "PM"
                ' or "P.M", compared untrimmed and case-insensitively.
                If (mFOInHouseMini.RoomType <> "PM" And mFOInHouseMini.RoomType <> "P.M") Then
                    nRes = nRes + 1
                End If
            Next
            Return nRes
        End Get
    End Property
    ReadOnly Property CountSharedGuestsInRoom(ByVal nIDMainGuest As Integer) As Integer
        Get
            Dim nRes As Integer = 0
            For Each mFOInHouseMini As BFOInHouseMini In Me
                ' PM entries are not excluded here. Passing 0 counts every main entry instead of
                ' the guests of one room.
                If mFOInHouseMini.ParentMe = nIDMainGuest Then
                    nRes = nRes + 1
                End If
            Next
            Return nRes
        End Get
    End Property

    '============================================================================== GetEnumerator
    ' Khai bao de su dung Enumerator (For...)
    '====================================================================================================
    Public Overloads Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Dim Result As System.Collections.IEnumerator
        ' Yields values in sorted key order. Adding to or removing from mCol while a For Each is
        ' running makes the SortedList enumerator throw.
        Result = mCol.Values.GetEnumerator
        Return Result
    End Function

    '=======================================================================================================New
    '=========================================================================================================
    ' Muc dich:		Khai bao 
    ' Tra ve:		Khong
    '=========================================================================================================
    Sub New()
        MyBase.New()
        ' Default table for this collection.
        TableName = "DATA_FOTransactRooms"
    End Sub
    Sub New(ByVal Table As String)
        MyBase.New()
        TableName = "DATA_FOTransactRooms"
        ' The default assignment above is immediately replaced by the caller's table name.
        TableName = Table
    End Sub

    '============================================================================== ShowToComboBox
    ' Chuyen ten vao comboBox thoi.
    '=========================================================================================================
    Function ShowToComboBox(ByRef cbShow As System.Windows.Forms.ComboBox) As Boolean
        Dim mFOInHouseMini As BFOInHouseMini = Nothing
        Dim bResult As Boolean
        Try
            ' Clears the box first, so it reflects only this collection's current entries.
            cbShow.Items.Clear()
            For Each mFOInHouseMini In mCol.Values
                ' The entry object itself is stored, so the ComboBox shows its ToString text and a
                ' selected item can be cast back to BFOInHouseMini.
                cbShow.Items.Add(mFOInHouseMini)
                ' Clearing the loop variable does not affect the iteration; the next pass
                ' reassigns it.
                mFOInHouseMini = Nothing
            Next
            bResult = True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' bResult stays False on failure, and any items added before the error remain in the box.
        Return bResult
    End Function
    Sub RemoveAll()
        ' Empties the collection only; the entry objects and any ComboBox items already holding
        ' them are untouched.
        mCol.Clear()
    End Sub

End Class
