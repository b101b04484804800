' Keeps a set of in-house room entries (BFOInHouseRoom) in a SortedList, fills it from the
' database, and drives saving, deleting, counting and combo-box display across all of them. The
' load methods run a stored procedure named from TableName, or an inline query. Each load first
' buffers every row as an object array, closes the reader, and only then turns each row into an
' entry through GetObject and Add. Enumeration, positional indexing and the counting properties
' all walk the list's values in ascending key order. Failures are shown in a message box rather
' than thrown, so Boolean methods then return False and object-returning members return Nothing.
Imports System.Windows.Forms
Imports BFOQuocTe05
Imports BFODeposit05
Imports BLData60
Imports BLKhachHang1
Imports IxdaLio
Imports BNH_SECURYTY05
Imports BLKVT60
Imports BLCashin60
Imports BLFOPhong05
Imports BNHGroupInvoice05
Partial Public Class BFOColInHouseRooms
    Inherits BNHBaseDataClass
    Implements IEnumerable
    ''' <summary>
    ''' Entries are keyed by whichever Add overload was used: the item's Count, its ID, or a caller
    ''' key. SortedList keeps them in ascending key order, and all keys in one list must be mutually
    ''' comparable, or the add fails.
    ''' </summary>
    Private mCol As SortedList
    Private mvarIsSaveInput As Boolean
    Private mvarReportFileNameDraft As String
    Private mvarReportFileNameFolio As String
    Private mvarNguoiDung As BSNguoiDung
    Private resMgr As Resources.ResourceManager
    Private mvarTableNameRoom As String
    Private mvarTableNameGuest As String
    Private mvarTableNameRateCode As String
    Private mvarTableNameCurrencyUnit As String
    Private mvarTableNameRoomType As String
    Private mvarTableNameNguoiDung As String
    Private mvarTableNamePaymentExpences As String
    Public Property ConnectStringPRIRELORServer As String = ""
    Public Property Resouce As Resources.ResourceManager
        Get
            Return resMgr
        End Get
        Set(value As Resources.ResourceManager)
            resMgr = value
        End Set
    End Property
    ''' <summary>
    ''' Builds a comma-separated list of the room numbers of every entry not in Cancel status, in
    ''' key order. Every entry must have a Room, since Room.So is read for each non-cancelled one.
    ''' </summary>
    Public ReadOnly Property CacSoPhong As String
        Get
            Dim s As String
            For Each objFOInHouseRoom05 As BFOInHouseRoom In Me
                If objFOInHouseRoom05.Status <> BFOInHouseRoom.TypeStatusRoom.Cancel Then
                    ' Concatenating onto Nothing yields just the new text, so the first room needs
                    ' no special case.
                    s = s & objFOInHouseRoom05.Room.So & ","
                End If
            Next
            ' Nothing here means no non-cancelled entry was found, and Nothing is returned.
            ' Otherwise the trailing comma is cut; for example, rooms 101, 102 (cancelled) and 103
            ' give "101,103," and then "101,103".
            If s IsNot Nothing Then
                s = s.Remove(s.Length - 1, 1)
            End If
            Return s
        End Get
    End Property

    Public Property NguoiDung As BSNguoiDung
        Get
            Return mvarNguoiDung
        End Get
        Set(value As BSNguoiDung)
            mvarNguoiDung = value
        End Set
    End Property
    Public Property IsSaveInput As Boolean
        Get

            Return mvarIsSaveInput
        End Get
        Set(ByVal value As Boolean)

            mvarIsSaveInput = value
        End Set
    End Property
    Public Property ReportFileNameFolio As String
        Get

            Return mvarReportFileNameFolio
        End Get
        Set(ByVal value As String)

            mvarReportFileNameFolio = value
        End Set
    End Property
    Public Property ReportFileNameDraft As String
        Get

            Return mvarReportFileNameDraft
        End Get
        Set(ByVal value As String)

            mvarReportFileNameDraft = value
        End Set
    End Property
    Public Property TableNameRoom As String
        Set(ByVal Value As String)
            mvarTableNameRoom = Value
        End Set
        Get
            Return mvarTableNameRoom
        End Get
    End Property
    Public Property TableNameGuest As String
        Set(ByVal value As String)
            mvarTableNameGuest = value
        End Set
        Get
            Return mvarTableNameGuest
        End Get
    End Property
    Public Property TableNameRateCode As String
        Set(ByVal value As String)
            mvarTableNameRateCode = value
        End Set
        Get
            Return mvarTableNameRateCode
        End Get
    End Property
    Public Property TableNameCurrencyUnit As String
        Set(ByVal value As String)
            mvarTableNameCurrencyUnit = value
        End Set
        Get
            Return mvarTableNameCurrencyUnit
        End Get
    End Property
    Public Property TableNameRoomType As String
        Set(ByVal value As String)
            mvarTableNameRoomType = value
        End Set
        Get
            Return mvarTableNameRoomType
        End Get
    End Property
    Public Property TableNameNguoiDung As String
        Set(ByVal value As String)
            mvarTableNameNguoiDung = value
        End Set
        Get
            Return mvarTableNameNguoiDung
        End Get
    End Property
    Public Property TableNamePaymentExpences As String
        Set(ByVal value As String)
            mvarTableNamePaymentExpences = value
        End Set
        Get
            Return mvarTableNamePaymentExpences
        End Get
    End Property
    ''' <summary>
    ''' Keys the entry by its own Count value. A duplicate or incomparable key makes SortedList
    ''' throw; the catch reports it and the entry is not added.
    ''' </summary>
    Public Sub Add(ByRef mObj As BFOInHouseRoom)
        Try
            mCol.Add(mObj.Count, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Stores the entry under a caller-supplied key, with the same duplicate handling as the other
    ''' Add overloads.
    ''' </summary>
    Public Sub Add(ByRef mObj As BFOInHouseRoom, ByRef Key As Object)
        Try
            mCol.Add(Key, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' The Boolean only selects this overload and its value is never read; the entry is keyed by
    ''' its ID.
    ''' </summary>
    Public Sub Add(ByRef mObj As BFOInHouseRoom, ByRef KeyID As Boolean)
        Try
            mCol.Add(mObj.ID, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Removes the entry stored under the item's Count value. SortedList.Remove does nothing if
    ''' that key is absent, and there is no catch here, so other errors propagate to the caller.
    ''' </summary>
    Public Sub Remove(ByRef mObj As BFOInHouseRoom)
        mCol.Remove(mObj.Count)
    End Sub

    ''' <summary>
    ''' Removes by an explicit key; errors such as a Nothing key are shown rather than thrown.
    ''' </summary>
    Public Sub Remove(ByRef Key As Object)
        Try
            mCol.Remove(Key)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Runs the stored procedure "&lt;TableName&gt;_Load_All" on the DBWork connection and appends
    ''' one entry per row. Existing entries are kept, so a row whose Count key is already present is
    ''' reported by Add and skipped. Returns True on success, or False after an error message.
    ''' </summary>
    Public Function LoadAll() As Boolean
        Try
            Dim strSQL As String
            strSQL = Me.TableName & "_Load_All"
            Dim cmd As New SqlClient.SqlCommand
            cmd.CommandText = strSQL
            cmd.Connection = Me.DBWork
            cmd.CommandType = CommandType.StoredProcedure
            Dim dta As SqlClient.SqlDataReader
            dta = cmd.ExecuteReader

            Dim objInHouse As BFOInHouseRoom
            Dim aList As ArrayList
            aList = New ArrayList
            Try
            While dta.Read
                ' The array holds exactly one slot per column, so GetValues copies the whole row;
                ' a fresh array per row keeps each buffered row independent.
                Dim vals(dta.FieldCount - 1) As Object
                dta.GetValues(vals)
                aList.Add(vals)
                vals = Nothing
            End While
            Finally
                ' The reader is closed before any GetObject call runs. A SqlConnection allows only
                ' one open reader, so any query GetObject issues on DBWork would otherwise fail.
                dta.Close()
            End Try

            For Each mRowValue As Object In aList
                ' GetObject fills objInHouse from one buffered row; resetting the variable to
                ' Nothing afterwards makes every row start from an empty reference.
                Call Me.GetObject(objInHouse, mRowValue)
                Me.Add(objInHouse)
                objInHouse = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Returns a new collection holding the entries whose Parent equals ParentID, each re-added
    ''' under its Count key. The new collection uses the default TableName and does not receive this
    ''' collection's user, report or table-name settings. It returns Nothing if an error occurs.
    ''' </summary>
    Public Function FindAllChildrent(ByRef ParentID As Integer) As BFOColInHouseRooms
        Try
            Dim mColRoom As New BFOColInHouseRooms
            For Each objItem As BFOInHouseRoom In mCol.Values
                If objItem.Parent = ParentID Then
                    mColRoom.Add(objItem)
                End If
            Next
            Return mColRoom
        Catch ex As Exception
            MessageBox.Show(ex.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Function LoadByParent(ByRef Parent As Integer) As Boolean
        Try
            Dim strSQL As String
            strSQL = Me.TableName & "_Load_ByParent"
            Dim cmd As New SqlClient.SqlCommand
            cmd.CommandText = strSQL
            cmd.Connection = Me.DBWork
            cmd.Parameters.AddWithValue("@mvarParent", Parent)
            cmd.CommandType = CommandType.StoredProcedure
            Dim dta As SqlClient.SqlDataReader
            dta = cmd.ExecuteReader

            Dim objInHouse As BFOInHouseRoom
            Dim aList As ArrayList
            aList = New ArrayList
            While dta.Read
                Dim vals(dta.FieldCount - 1) As Object
                dta.GetValues(vals)
                aList.Add(vals)
                vals = Nothing
            End While
            dta.Close()

            For Each mRowValue As Object In aList
                Call Me.GetObject(objInHouse, mRowValue)
                Me.Add(objInHouse)
                objInHouse = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Function LoadByParentGUID(ByRef GUID As Guid) As Boolean
        Try
            Dim strSQL As String
            strSQL = Me.TableName & "_Load_ByParentGUID"
            Dim cmd As New SqlClient.SqlCommand
            cmd.CommandText = strSQL
            cmd.Connection = Me.DBWork
            cmd.Parameters.AddWithValue("@mvarParentGUID", GUID)
            cmd.CommandType = CommandType.StoredProcedure
            Dim dta As SqlClient.SqlDataReader
            dta = cmd.ExecuteReader

            Dim objInHouse As BFOInHouseRoom
            Dim aList As ArrayList
            aList = New ArrayList
            While dta.Read
                Dim vals(dta.FieldCount - 1) As Object
                dta.GetValues(vals)
                aList.Add(vals)
                vals = Nothing
            End While
            dta.Close()

            For Each mRowValue As Object In aList
                Call Me.GetObject(objInHouse, mRowValue)
                Me.Add(objInHouse)
                objInHouse = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadByParentMe(ByRef ParentMe As Integer) As Boolean
        Try
            Dim strSQL As String
            strSQL = Me.TableName & "_Load_ByParentMe"
            Dim cmd As New SqlClient.SqlCommand
            cmd.CommandText = strSQL
            cmd.Connection = Me.DBWork
            cmd.Parameters.AddWithValue("@mvarParentMe", ParentMe)
            cmd.CommandType = CommandType.StoredProcedure
            Dim dta As SqlClient.SqlDataReader
            dta = cmd.ExecuteReader

            Dim objInHouse As BFOInHouseRoom
            Dim aList As ArrayList
            aList = New ArrayList
            While dta.Read
                Dim vals(dta.FieldCount - 1) As Object
                dta.GetValues(vals)
                aList.Add(vals)
                vals = Nothing
            End While
            dta.Close()

            For Each mRowValue As Object In aList
                Call Me.GetObject(objInHouse, mRowValue)
                Me.Add(objInHouse)
                objInHouse = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadByParentMe(ByRef ParentMe As Integer, ByVal nStatus As BFOInHouseRoom.TypeStatusRoom) As Boolean
        Try
            Dim strSQL As String
            ' The query uses the fixed table DATA_FOTransactRooms regardless of TableName, and the
            ' enum is concatenated as its numeric value. For example, ParentMe 12 with a status
            ' whose value is 2 gives "...Where ParentMe=12 AND  Status=2".
            strSQL = "Select * from DATA_FOTransactRooms Where ParentMe=" & ParentMe & " AND " & " Status=" & nStatus
            Dim cmd As New SqlClient.SqlCommand
            cmd.CommandText = strSQL
            cmd.Connection = Me.DBWork
            cmd.CommandType = CommandType.Text
            Dim dta As SqlClient.SqlDataReader
            dta = cmd.ExecuteReader

            Dim objInHouse As BFOInHouseRoom
            Dim aList As ArrayList
            aList = New ArrayList
            While dta.Read
                Dim vals(dta.FieldCount - 1) As Object
                dta.GetValues(vals)
                aList.Add(vals)
                vals = Nothing
            End While
            dta.Close()

            For Each mRowValue As Object In aList
                Call Me.GetObject(objInHouse, mRowValue)
                Me.Add(objInHouse)
                objInHouse = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Deletes each entry by its DataIOMethod: batchRecords uses Delete(True), values uses
    ''' Delete(), and any other method is skipped.
    ''' </summary>
    Public Overrides Function Delete() As Boolean

        Try
            Dim mObj As BFOInHouseRoom
            Dim vEnum As IDictionaryEnumerator = mCol.GetEnumerator
            While vEnum.MoveNext
                mObj = vEnum.Value
                If mObj.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.batchRecords Then
                    mObj.Delete(True)
                ElseIf mObj.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.values Then
                    mObj.Delete()
                End If
            End While
            ' Clearing happens only after the enumeration ends, since changing mCol mid-walk would
            ' invalidate the enumerator. Skipped entries are cleared too. If any Delete throws,
            ' this line is not reached, the list is kept, and the result is False.
            RemoveAll()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Saves each entry the same way Delete chooses its call, by DataIOMethod. Entries with another
    ''' method are not saved, and the list is left unchanged.
    ''' </summary>
    Public Overrides Function Save() As Boolean

        Try
            Dim mObj As BFOInHouseRoom
            Dim vEnum As IDictionaryEnumerator = mCol.GetEnumerator
            While vEnum.MoveNext
                mObj = vEnum.Value
                If mObj.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.batchRecords Then
                    mObj.Save(True)
                ElseIf mObj.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.values Then
                    mObj.Save()
                End If
            End While
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' SortedList returns Nothing for a missing key rather than throwing, so an unknown key yields
    ''' Nothing. An Integer argument binds to the positional overload below instead, so an integer
    ''' key must be passed typed as Object.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As BFOInHouseRoom
        Get
            Try
                Return mCol.Item(vntIndexKey)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property
    'Lay theo vi tri
    Default ReadOnly Property Item(ByVal nPos As Integer) As BFOInHouseRoom
        Get
            ' Walks the entries in key order with a zero-based counter. For example, with three
            ' entries nPos 2 returns the third. A negative or too-large position falls out of the
            ' loop and returns Nothing.
            Try
                Dim i As Integer
                For Each obj As BFOInHouseRoom In Me

                    If i = nPos Then Return obj
                    i = i + 1
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Number of entries of every kind, including cancelled ones and following rooms.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count
        End Get
    End Property
    ''' <summary>
    ''' Counts only entries whose ParentMe is 0. The bOnlyRoom argument only selects this overload;
    ''' its value is not read.
    ''' </summary>
    Public ReadOnly Property Count(ByVal bOnlyRoom As Boolean) As Integer
        Get
            'Phòng đi sau chỉ tính phòng ở đầu. Không tính phòng đi sau
            Dim i As Integer
            For Each objInHouseRoom05 As BFOInHouseRoom In Me
                If objInHouseRoom05.ParentMe = 0 Then
                    i += 1
                End If
            Next
            Return i
        End Get
    End Property
    ''' <summary>
    ''' Counts the entries whose Status equals nStatus, whatever their room type.
    ''' </summary>
    ReadOnly Property CountByStatus(ByVal nStatus As BFOInHouseRoom.TypeStatusRoom) As Integer
        Get
            Dim i As Integer
            For Each objInHouseRoom05 As BFOInHouseRoom In Me
                If objInHouseRoom05.Status = nStatus Then
                    i += 1
                End If
            Next
            Return i
        End Get
    End Property
    ReadOnly Property CountByStatus(ByVal nStatus As BFOInHouseRoom.TypeStatusRoom, ByVal bOnlyRoom As Boolean) As Integer
        Get
            Dim i As Integer
            For Each objInHouseRoom05 As BFOInHouseRoom In Me
                If bOnlyRoom = True Then
                    ' VB's And evaluates both sides, so Room is read for every entry even when the
                    ' status differs. Every entry therefore needs a Room when bOnlyRoom is True.
                    If objInHouseRoom05.Status = nStatus And objInHouseRoom05.Room.Parent = BLFOPhong05.BFOPhong.TypeRoom.Room Then
                        i += 1
                    End If
                Else
                    If objInHouseRoom05.Status = nStatus Then
                        i += 1
                    End If
                End If

            Next
            Return i
        End Get
    End Property


    ''' <summary>
    ''' Yields the entry objects, not the keys, in ascending key order; every For Each in this class
    ''' relies on it.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = mCol.Values.GetEnumerator
    End Function

    ''' <summary>
    ''' A new collection starts empty and targets DATA_FOTransactRooms, which names the stored
    ''' procedures used by the load methods.
    ''' </summary>
    Sub New()
        mCol = New SortedList
        Me.TableName = "DATA_FOTransactRooms"
    End Sub
    Sub New(ByVal Table As String)
        mCol = New SortedList
        Me.TableName = "DATA_FOTransactRooms"
        ' The caller's table name replaces the default, so the stored-procedure names follow it.
        ' The inline query in LoadByParentMe with status still reads the fixed table.
        Me.TableName = Table
    End Sub
    ''' <summary>
    ''' Replaces the combo box items with the entry objects themselves in key order. The displayed
    ''' text comes from each entry's ToString unless the combo box sets DisplayMember.
    ''' </summary>
    Public Function ShowToComboBox(ByRef cbShow As ComboBox) As Boolean
        Try
            Dim mObj As BFOInHouseRoom
            cbShow.Items.Clear()

            For Each mObj In mCol.Values
                cbShow.Items.Add(mObj)
                mObj = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Same as ShowToComboBox, but adds each entry's Guest object, so the combo box indexes line up
    ''' with the collection's key order.
    ''' </summary>
    Public Function ShowToComboBoxGuest(ByRef cbShow As ComboBox) As Boolean
        Try
            Dim mObj As BFOInHouseRoom
            cbShow.Items.Clear()

            For Each mObj In mCol.Values
                cbShow.Items.Add(mObj.Guest)
                mObj = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    ''' <summary>
    ''' Drops all entries from memory only; nothing is deleted in the database.
    ''' </summary>
    Public Sub RemoveAll()
        mCol.Clear()
    End Sub
    ''' <summary>
    ''' Unlike the parameterless Save, this calls Save(IsAccess) on every entry regardless of
    ''' DataIOMethod. It stops at the first failure, and earlier entries stay saved.
    ''' </summary>
    Public Overloads Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Try
            For Each objInHouseRoom05 As BFOInHouseRoom In Me
                objInHouseRoom05.Save(IsAccess)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Overloads Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Try
            ' Iterating over a snapshot of the values lets Remove change mCol inside the loop
            ' without invalidating the enumerator. Me.Remove with an entry binds to the overload
            ' that removes by the entry's Count key.
            For Each objInHouseRoom05 As BFOInHouseRoom In New ArrayList(mCol.Values)
                objInHouseRoom05.Delete(IsAccess)
                Me.Remove(objInHouseRoom05)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
