' Holds BFOTracerMessage objects in a key-sorted list, fills it from stored procedures, and passes
' saving, deleting and display on to each object. Each Load runs a procedure on DBWork (SqlClient)
' or ACCWork (OleDb), copies all rows into arrays, closes the reader, then builds objects through
' GetObject and appends them through Add without clearing earlier contents. Save and Delete call
' each object's own Save or Delete, picking the Access or SQL form from its DataIOMethod or from
' the flag given. Errors are shown in a message box titled with Title, so a failing Load, Save or
' Delete returns False instead of throwing.
Option Explicit On 

Imports BLData60
Imports BLData60.BNHEnumData

Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient

Imports System.Windows.Forms

''' <summary>
''' Enumerating an instance with For Each yields the stored BFOTracerMessage values in ascending key
''' order, not the keys.
''' </summary>
Public Class BFOColTracerMessage
    Inherits BNHBaseDataClass
    Implements System.Collections.IEnumerable
    ''' <summary>
    ''' SortedList keeps entries ordered by key, which Add relies on to find the largest key and
    ''' which sets the order of every walk, display and save. All keys must be comparable with one
    ''' another, so Integer keys from Add and keys of another type given to the keyed overload
    ''' cannot share one list.
    ''' </summary>
    Private mCol As New System.Collections.SortedList
    Private mvarIsSaveInput As Boolean
    Private mvarReportFileName As String
    Private mvarTableNameInHouse As String
    Private mvarTableNameGuest As String
    Private mvarTableNameReservation As String
    Public Property IsSaveInput() As Boolean
        Get
            IsSaveInput = mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property
    ''' <summary>
    ''' When set, its value is copied into every object that GetObject builds afterwards; objects
    ''' already in the list keep what they had.
    ''' </summary>
    Public Property ReportFileName() As String
        Get
            ReportFileName = mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property
    Public Property TableNameInHouse() As String
        Get
            TableNameInHouse = mvarTableNameInHouse
        End Get
        Set(ByVal Value As String)
            mvarTableNameInHouse = Value
        End Set
    End Property
    Public Property TableNameGuest() As String
        Get
            TableNameGuest = mvarTableNameGuest
        End Get
        Set(ByVal Value As String)
            mvarTableNameGuest = Value
        End Set
    End Property
    Public Property TableNameReservation() As String
        Get
            TableNameReservation = mvarTableNameReservation
        End Get
        Set(ByVal Value As String)
            mvarTableNameReservation = Value
        End Set
    End Property

    ''' <summary>
    ''' The same object can be added twice under two keys, since only keys are checked. If the
    ''' largest key present cannot be converted to Integer, the conversion fails and the error is
    ''' shown instead of adding.
    ''' </summary>
    Public Sub Add(ByRef mObj As BFOTracerMessage)
        Try
            ' The key is one more than the largest key present (0 when empty), so items loaded
            ' into an empty list get keys 0, 1, 2 in load order and never reuse a key still present.
            mCol.Add(If(mCol.Count = 0, 0, CInt(mCol.GetKey(mCol.Count - 1)) + 1), mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Stores mObj under the caller's key; a key already present, or Nothing as the key, raises an
    ''' error that is shown in a message box, and the object is not added.
    ''' </summary>
    Public Sub Add(ByRef mObj As BFOTracerMessage, ByRef Key As Object)
        Try
            mCol.Add(Key, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' The Boolean's value is never read; passing any Boolean selects this overload, which keys the
    ''' object by its ID. Two objects with the same ID cannot both be stored: the second Add is
    ''' shown as an error and dropped.
    ''' </summary>
    Public Sub Add(ByRef mObj As BFOTracerMessage, ByRef KeyID As Boolean)
        Try
            mCol.Add(mObj.ID, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Builds a new object from one buffered row for the OleDb path; it differs from the
    ''' two-argument form only in copying ACCWork instead of DBWork, and its IsAccess value is not
    ''' read. The row must supply at least 23 columns in the fixed order 0 to 22; a shorter row
    ''' raises an index error, which is shown, and the function returns False.
    ''' </summary>
    Private Function GetObject(ByRef mObj As BFOTracerMessage, ByRef mRow As Object, ByRef IsAccess As Boolean) As Boolean
        Try
            mObj = New BFOTracerMessage
            mObj.ACCWork = ACCWork
            mObj.TableName = TableName
            mObj.DataIOMethod = DataIOMethod
            mObj.Title = Title
            ' Copied only when set, so Nothing here leaves the new object's own value untouched.
            If ReportFileName IsNot Nothing Then
                mObj.ReportFileName = ReportFileName
            End If
            ' Each column is tested for NULL before conversion: a NULL number becomes 0 and a NULL
            ' text becomes an empty string.
            mObj.ID = CInt(IIf(Not IsDBNull(mRow(0)), (mRow(0)), 0))                '0-ID
            mObj.Parent = CInt(IIf(Not IsDBNull(mRow(1)), (mRow(1)), 0))            '1-Parent
            mObj.ParentMe = CInt(IIf(Not IsDBNull(mRow(2)), (mRow(2)), 0))          '2-ParentMe
            ' For a NULL date IIf yields Nothing, and CDate(Nothing) gives the default Date value
            ' (Date.MinValue), so a missing date comes out as that value rather than as an error.
            mObj.NgayThang = CDate(IIf(Not IsDBNull(mRow(3)), (mRow(3)), Nothing))  '3-NgayThang
            mObj.IDFrom = CInt(IIf(Not IsDBNull(mRow(4)), (mRow(4)), 0))            '4-IDFrom
            mObj.IDTo = CInt(IIf(Not IsDBNull(mRow(5)), (mRow(5)), 0))              '5-IDTo
            mObj.InHouse = CInt(IIf(Not IsDBNull(mRow(6)), (mRow(6)), 0))           '6-InHouse
            mObj.Guest = CInt(IIf(Not IsDBNull(mRow(7)), (mRow(7)), 0))             '7-Guest
            mObj.Reservation = CInt(IIf(Not IsDBNull(mRow(8)), (mRow(8)), 0))       '8-Reservation
            mObj.MessageSubject = CStr(IIf(Not IsDBNull(mRow(9)), (mRow(9)), ""))   '9-MessageSubject
            mObj.Message = CStr(IIf(Not IsDBNull(mRow(10)), (mRow(10)), ""))        '10-Message
            mObj.Comment = CStr(IIf(Not IsDBNull(mRow(11)), (mRow(11)), ""))        '11-Comment
            ' The stored integer is cast to the enum without a range check, so an integer with no
            ' matching member is kept as it is; a NULL becomes enum value 0.
            mObj.Status = CType(CInt(IIf(Not IsDBNull(mRow(12)), (mRow(12)), 0)), BFOMessage.TypeStatusMessage)           '12-Status
            mObj.FlagType = CType(CInt(IIf(Not IsDBNull(mRow(13)), (mRow(13)), 0)), BFOTracerMessage.TypeTracer) '13-FlagType
            mObj.DateFrom = CDate(IIf(Not IsDBNull(mRow(14)), (mRow(14)), Nothing))     '14-DateFrom
            mObj.DateTo = CDate(IIf(Not IsDBNull(mRow(15)), (mRow(15)), Nothing))       '15-DateTo
            mObj.Department = CStr(IIf(Not IsDBNull(mRow(16)), (mRow(16)), ""))         '16-Department
            mObj.NguoiGui = CStr(IIf(Not IsDBNull(mRow(17)), (mRow(17)), ""))           '17-NguoiGui
            mObj.NgayNhan = CDate(IIf(Not IsDBNull(mRow(18)), (mRow(18)), Nothing))     '18-NgayNhan
            mObj.NguoiNhan = CStr(IIf(Not IsDBNull(mRow(19)), (mRow(19)), ""))          '19-NguoiNhan
            mObj.GuestName = CStr(IIf(Not IsDBNull(mRow(20)), (mRow(20)), ""))          '20-GuestName
            mObj.FistName = CStr(IIf(Not IsDBNull(mRow(21)), (mRow(21)), ""))           '21-FistName
            mObj.RoomNo = CStr(IIf(Not IsDBNull(mRow(22)), (mRow(22)), ""))             '22-RoomNo
            GetObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Same 23-column mapping as the OleDb form, but the new object receives DBWork rather than
    ''' ACCWork. Any change to the column layout has to be made in both GetObject overloads to keep
    ''' the two paths alike.
    ''' </summary>
    Private Function GetObject(ByRef mObj As BFOTracerMessage, ByRef mRow As Object) As Boolean
        Try
            mObj = New BFOTracerMessage
            mObj.DBWork = DBWork
            mObj.TableName = TableName
            mObj.DataIOMethod = DataIOMethod
            mObj.Title = Title
            If ReportFileName IsNot Nothing Then
                mObj.ReportFileName = ReportFileName
            End If
            mObj.ID = CInt(IIf(Not IsDBNull(mRow(0)), (mRow(0)), 0))                '0-ID
            mObj.Parent = CInt(IIf(Not IsDBNull(mRow(1)), (mRow(1)), 0))            '1-Parent
            mObj.ParentMe = CInt(IIf(Not IsDBNull(mRow(2)), (mRow(2)), 0))          '2-ParentMe
            mObj.NgayThang = CDate(IIf(Not IsDBNull(mRow(3)), (mRow(3)), Nothing))  '3-NgayThang
            mObj.IDFrom = CInt(IIf(Not IsDBNull(mRow(4)), (mRow(4)), 0))            '4-IDFrom
            mObj.IDTo = CInt(IIf(Not IsDBNull(mRow(5)), (mRow(5)), 0))              '5-IDTo
            mObj.InHouse = CInt(IIf(Not IsDBNull(mRow(6)), (mRow(6)), 0))           '6-InHouse
            mObj.Guest = CInt(IIf(Not IsDBNull(mRow(7)), (mRow(7)), 0))             '7-Guest
            mObj.Reservation = CInt(IIf(Not IsDBNull(mRow(8)), (mRow(8)), 0))       '8-Reservation
            mObj.MessageSubject = CStr(IIf(Not IsDBNull(mRow(9)), (mRow(9)), ""))   '9-MessageSubject
            mObj.Message = CStr(IIf(Not IsDBNull(mRow(10)), (mRow(10)), ""))        '10-Message
            mObj.Comment = CStr(IIf(Not IsDBNull(mRow(11)), (mRow(11)), ""))        '11-Comment
            mObj.Status = CType(CInt(IIf(Not IsDBNull(mRow(12)), (mRow(12)), 0)), BFOMessage.TypeStatusMessage)           '12-Status
            mObj.FlagType = CType(CInt(IIf(Not IsDBNull(mRow(13)), (mRow(13)), 0)), BFOTracerMessage.TypeTracer) '13-FlagType
            mObj.DateFrom = CDate(IIf(Not IsDBNull(mRow(14)), (mRow(14)), Nothing))     '14-DateFrom
            mObj.DateTo = CDate(IIf(Not IsDBNull(mRow(15)), (mRow(15)), Nothing))       '15-DateTo
            mObj.Department = CStr(IIf(Not IsDBNull(mRow(16)), (mRow(16)), ""))         '16-Department
            mObj.NguoiGui = CStr(IIf(Not IsDBNull(mRow(17)), (mRow(17)), ""))           '17-NguoiGui
            mObj.NgayNhan = CDate(IIf(Not IsDBNull(mRow(18)), (mRow(18)), Nothing))     '18-NgayNhan
            mObj.NguoiNhan = CStr(IIf(Not IsDBNull(mRow(19)), (mRow(19)), ""))          '19-NguoiNhan
            mObj.GuestName = CStr(IIf(Not IsDBNull(mRow(20)), (mRow(20)), ""))          '20-GuestName
            mObj.FistName = CStr(IIf(Not IsDBNull(mRow(21)), (mRow(21)), ""))           '21-FistName
            mObj.RoomNo = CStr(IIf(Not IsDBNull(mRow(22)), (mRow(22)), ""))             '22-RoomNo
            GetObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' DBWork must be an open SqlConnection before the call, or ExecuteReader fails and the error
    ''' is shown.
    ''' </summary>
    Public Function LoadAll() As Boolean
        Try
            Dim cmd As New SqlClient.SqlCommand
            Dim Reader As SqlClient.SqlDataReader
            Dim mObj As BFOTracerMessage
            Dim mList As ArrayList
            Dim mRow As Object, mRowValues() As Object

            ' With the default table name this is DATA_FOTracerMessage_Load_All; a table passed to
            ' New(Table) changes the procedure called by every TableName-based Load.
            Dim strSQL As String = TableName & "_Load_All"
            cmd.CommandText = strSQL
            cmd.Connection = DBWork
            cmd.CommandType = CommandType.StoredProcedure
            Reader = cmd.ExecuteReader()
            mList = New ArrayList
            While Reader.Read()
                ' ReDim makes a fresh array for every row; reusing one array would leave every
                ' entry of mList holding the last row's values, since GetValues overwrites it in
                ' place.
                ReDim mRowValues(Reader.FieldCount - 1)
                Reader.GetValues(mRowValues)
                mList.Add(mRowValues)
                mRowValues = Nothing
            End While
            ' The reader is closed before any object is built, so the connection is free for other
            ' commands by the time GetObject and Add run.
            Reader.Close()
            For Each mRow In mList
                GetObject(mObj, mRow)
                Call Add(mObj)
                mObj = Nothing
            Next mRow
            ' Reached only when every step succeeded; on any error the result stays at the Boolean
            ' default, False.
            LoadAll = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' OleDb form of LoadAll: the IsAccess value is not read, its presence only selects ACCWork and
    ''' the OleDb GetObject overload.
    ''' </summary>
    Public Function LoadAll(ByRef IsAccess As Boolean) As Boolean
        Try
            Dim cmd As New OleDb.OleDbCommand
            Dim Reader As OleDb.OleDbDataReader
            Dim mObj As BFOTracerMessage
            Dim mList As ArrayList
            Dim mRow As Object, mRowValues() As Object

            Dim strSQL As String = TableName & "_Load_All"
            cmd.CommandText = strSQL
            ' ACCWork must be an open OleDb connection before ExecuteReader runs.
            cmd.Connection = ACCWork
            cmd.CommandType = CommandType.StoredProcedure
            Reader = cmd.ExecuteReader()
            mList = New ArrayList
            While Reader.Read()
                ReDim mRowValues(Reader.FieldCount - 1)
                Reader.GetValues(mRowValues)
                mList.Add(mRowValues)
                mRowValues = Nothing
            End While
            Reader.Close()
            For Each mRow In mList
                ' True here only selects the OleDb GetObject overload, so each object receives
                ' ACCWork.
                Call GetObject(mObj, mRow, True)
                Call Add(mObj)
                mObj = Nothing
            Next mRow
            LoadAll = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Returns a new collection holding the same objects, not copies, whose Parent equals ParentID,
    ''' so a change made through either collection shows in both. The new collection is built with
    ''' New(), so it has the default table name and does not receive this one's DBWork, ACCWork or
    ''' Title, and its keys are renumbered 0, 1, 2 in this list's key order. When nothing matches
    ''' the result is empty, never Nothing.
    ''' </summary>
    Public Function FindAllChildrent(ByRef ParentID As Integer) As BFOColTracerMessage
        Dim ColReturn As New BFOColTracerMessage
        Try
            For Each mObj As BFOTracerMessage In mCol.Values
                If mObj.Parent = ParentID Then
                    ColReturn.Add(mObj)
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return ColReturn
    End Function
    Public Function LoadByParent(ByRef Parent As Integer) As Boolean
        Try
            Dim cmd As New SqlClient.SqlCommand
            Dim Reader As SqlClient.SqlDataReader
            Dim mObj As BFOTracerMessage
            Dim mList As ArrayList
            Dim mRow As Object, mRowValues() As Object

            Dim strSQL As String = TableName & "_Load_ByParent"
            cmd.CommandText = strSQL
            cmd.Connection = DBWork
            cmd.Parameters.AddWithValue("@mvarParent", Parent)
            cmd.CommandType = CommandType.StoredProcedure
            Reader = cmd.ExecuteReader()
            mList = New ArrayList
            While Reader.Read()
                ReDim mRowValues(Reader.FieldCount - 1)
                Reader.GetValues(mRowValues)
                mList.Add(mRowValues)
                mRowValues = Nothing
            End While
            Reader.Close()
            For Each mRow In mList
                GetObject(mObj, mRow)
                Call Add(mObj)
                mObj = Nothing
            Next mRow
            LoadByParent = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' OleDb form of LoadByParent; the IsAccess value is not read.
    ''' </summary>
    Public Function LoadByParent(ByRef Parent As Integer, ByRef IsAccess As Boolean) As Boolean
        Try
            Dim cmd As New OleDbCommand
            Dim Reader As OleDb.OleDbDataReader
            Dim mObj As BFOTracerMessage
            Dim mList As ArrayList
            Dim mRow As Object, mRowValues() As Object

            Dim strSQL As String = TableName & "_Load_ByParent"
            cmd.CommandText = strSQL
            cmd.Connection = ACCWork
            ' OleDb binds parameters by position rather than by name, so this single value fills
            ' the procedure's first parameter.
            cmd.Parameters.AddWithValue("@mvarParent", Parent)
            cmd.CommandType = CommandType.StoredProcedure
            Reader = cmd.ExecuteReader()
            mList = New ArrayList
            While Reader.Read()
                ReDim mRowValues(Reader.FieldCount - 1)
                Reader.GetValues(mRowValues)
                mList.Add(mRowValues)
                mRowValues = Nothing
            End While
            Reader.Close()
            For Each mRow In mList
                Call GetObject(mObj, mRow, True)
                Call Add(mObj)
                mObj = Nothing
            Next mRow
            LoadByParent = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadByNgayThang(ByRef NgayDau As Date, ByRef NgayCuoi As Date) As Boolean
        Try
            Dim cmd As New SqlClient.SqlCommand
            Dim Reader As SqlClient.SqlDataReader
            Dim mObj As BFOTracerMessage
            Dim mList As ArrayList
            Dim mRow As Object, mRowValues() As Object

            Dim strSQL As String = TableName & "_Load_ByNgayThang"
            cmd.CommandText = strSQL
            cmd.Connection = DBWork
            cmd.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            cmd.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            cmd.CommandType = CommandType.StoredProcedure
            Reader = cmd.ExecuteReader()
            mList = New ArrayList
            While Reader.Read()
                ReDim mRowValues(Reader.FieldCount - 1)
                Reader.GetValues(mRowValues)
                mList.Add(mRowValues)
                mRowValues = Nothing
            End While
            Reader.Close()
            For Each mRow In mList
                GetObject(mObj, mRow)
                Call Add(mObj)
                mObj = Nothing
            Next mRow
            LoadByNgayThang = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadByNgayThangStatus(ByRef dNgayThang As Date, ByVal nStatus As BFOMessage.TypeStatusMessage) As Boolean
        Try
            Dim cmd As New SqlClient.SqlCommand
            Dim mReader As SqlClient.SqlDataReader
            Dim mRowObj As BFOTracerMessage
            Dim mList As ArrayList, mRow As Object, mRowValues() As Object

            ' A fixed procedure name rather than one built from TableName, so a collection created
            ' with another table name still runs this same procedure.
            Dim strSQL As String = "DATA_FOTracerMessage_Load_ByStatusNgayThanng"
            cmd.CommandText = strSQL
            cmd.Connection = DBWork
            cmd.Parameters.AddWithValue("@mvarStatus", nStatus)
            cmd.Parameters.AddWithValue("@mvarNgayThang", dNgayThang)
            cmd.CommandType = CommandType.StoredProcedure
            mReader = cmd.ExecuteReader()
            mList = New ArrayList
            While mReader.Read()
                ReDim mRowValues(mReader.FieldCount - 1)
                mReader.GetValues(mRowValues)
                mList.Add(mRowValues)
                mRowValues = Nothing
            End While
            mReader.Close()
            For Each mRow In mList
                Call GetObject(mRowObj, mRow)
                Call Add(mRowObj)
                mRowObj = Nothing
            Next mRow
            LoadByNgayThangStatus = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' OleDb form of the date load; IsAccess is not read.
    ''' </summary>
    Public Function LoadByNgayThang(ByRef NgayDau As Date, ByRef NgayCuoi As Date, ByRef IsAccess As Boolean) As Boolean
        Try
            Dim cmd As New OleDbCommand
            Dim Reader As OleDb.OleDbDataReader
            Dim mObj As BFOTracerMessage
            Dim mList As ArrayList
            Dim mRow As Object, mRowValues() As Object

            Dim strSQL As String = TableName & "_Load_ByNgayThang"
            cmd.CommandText = strSQL
            cmd.Connection = ACCWork
            ' Start date first, then end date: OleDb matches parameters by position, so swapping
            ' these two lines would swap the bounds the procedure receives.
            cmd.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            cmd.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            cmd.CommandType = CommandType.StoredProcedure
            Reader = cmd.ExecuteReader()
            mList = New ArrayList
            While Reader.Read()
                ReDim mRowValues(Reader.FieldCount - 1)
                Reader.GetValues(mRowValues)
                mList.Add(mRowValues)
                mRowValues = Nothing
            End While
            Reader.Close()
            For Each mRow In mList
                Call GetObject(mObj, mRow, True)
                Call Add(mObj)
                mObj = Nothing
            Next mRow
            LoadByNgayThang = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Each object's DataIOMethod decides the call: AccessDatabase uses Delete(True), SQLDatabase
    ''' uses Delete(), and any other value is skipped for the database but still dropped from the
    ''' list by RemoveAll.
    ''' </summary>
    Public Overloads Overrides Function Delete() As Boolean
        Try
            Dim mTracer As BFOTracerMessage
            Dim Iter As System.Collections.IDictionaryEnumerator = mCol.GetEnumerator()
            While Iter.MoveNext()
                mTracer = DirectCast(Iter.Value, BFOTracerMessage)
                If mTracer.DataIOMethod = BNHDatabeseIOMethod.AccessDatabase Then
                    mTracer.Delete(True)
                ElseIf mTracer.DataIOMethod = BNHDatabeseIOMethod.SQLDatabase Then
                    mTracer.Delete()
                End If
            End While
            ' Reached only when no Delete threw; after an error every object, including those
            ' already deleted, stays in the list and the function returns False.
            RemoveAll()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Saves each object through its own Save, chosen by its DataIOMethod as in Delete(); objects
    ''' with any other IO method are skipped, and the list itself is not changed. An error stops the
    ''' walk, leaving later objects unsaved, and returns False.
    ''' </summary>
    Public Overloads Overrides Function Save() As Boolean
        Try
            Dim mTracer As BFOTracerMessage
            Dim Iter As System.Collections.IDictionaryEnumerator = mCol.GetEnumerator()
            While Iter.MoveNext()
                mTracer = DirectCast(Iter.Value, BFOTracerMessage)
                If mTracer.DataIOMethod = BNHDatabeseIOMethod.AccessDatabase Then
                    mTracer.Save(True)
                ElseIf mTracer.DataIOMethod = BNHDatabeseIOMethod.SQLDatabase Then
                    mTracer.Save()
                End If
            End While
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Looks up by key; a key not in the list gives Nothing, while a Nothing key raises an error
    ''' that is shown and also yields Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As BFOTracerMessage
        Get
            Try
                Item = DirectCast(mCol.Item(vntIndexKey), BFOTracerMessage)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property
    ''' <summary>
    ''' An Integer argument picks this overload, but it is still looked up as a key, not as a
    ''' position. When the list was filled from empty through Add, key n is the object added n-th
    ''' counting from 0, so Item(0) is the first; after removals or caller-chosen keys, Item(n) can
    ''' be Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nPos As Integer) As BFOTracerMessage
        Get
            Try
                Item = DirectCast(mCol.Item(nPos), BFOTracerMessage)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property
    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count()
        End Get
    End Property
    ''' <summary>
    ''' The enumerator is tied to the live list; adding or removing during a For Each makes its next
    ''' step throw.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = mCol.Values.GetEnumerator()
    End Function
    ''' <summary>
    ''' IndexOfValue compares with Equals and returns the first match in key order, so an object
    ''' stored under two keys loses only its lowest key per call. A BFOTracerMessage argument picks
    ''' this overload over the keyed one.
    ''' </summary>
    Public Sub Remove(ByRef mObj As BFOTracerMessage)
        ' Removes the entry that holds mObj, whatever its key; an object not in the list is
        ' ignored.
        Dim nIndex As Integer = mCol.IndexOfValue(mObj)
        If nIndex >= 0 Then mCol.RemoveAt(nIndex)
    End Sub
    ''' <summary>
    ''' Removes by key; a key not present is ignored by SortedList, while Nothing raises an error
    ''' that is shown.
    ''' </summary>
    Public Sub Remove(ByRef Key As Object)
        Try
            mCol.Remove(Key)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Sets the default table name, the prefix of every procedure name the TableName-based Loads
    ''' build.
    ''' </summary>
    Public Sub New()
        TableName = "DATA_FOTracerMessage"
    End Sub
    ''' <summary>
    ''' The default is overwritten at once by Table, so the table passed decides every
    ''' TableName-based procedure name; for example Table = MyTable gives MyTable_Load_All.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        TableName = "DATA_FOTracerMessage"
        TableName = Table
    End Sub

    ''' <summary>
    ''' Appends to the ListView without clearing it: an optional bold Add New row first, then one
    ''' row per object in key order, each drawn by the object itself. Removing the sorter keeps a
    ''' custom comparer from reordering the rows as they are added.
    ''' </summary>
    Public Function ShowToListView(ByVal Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        If Not Lv Is Nothing Then Lv.ListViewItemSorter = Nothing

        ' The Add New row carries the Tag BNH_ADDNEW, so it can be told apart from object rows by
        ' its Tag.
        If AddItem Then
            Dim NewItem As New ListViewItem
            NewItem.Text = "Add New..."
            NewItem.Tag = "BNH_ADDNEW"
            Lv.Items.Add(NewItem)

            Dim i As Integer
            ' Adds one blank subitem per column on top of the item text, so with 4 columns the row
            ' ends up with 5 subitems: the text plus 4 blanks.
            For i = 1 To Lv.Columns.Count
                NewItem.SubItems.Add("")
            Next
            NewItem.Font = New System.Drawing.Font(NewItem.Font, NewItem.Font.Style Or Drawing.FontStyle.Bold)
        End If

        For Each mObj As BFOTracerMessage In mCol.Values
            mObj.ShowToListView(Lv)
        Next
        Return True
    End Function
    ''' <summary>
    ''' Clears the combo box and adds the objects themselves, so SelectedItem returns the
    ''' BFOTracerMessage directly; each is shown through its ToString unless DisplayMember is set.
    ''' </summary>
    Public Function ShowToComboBox(ByRef cbShow As Windows.Forms.ComboBox) As Boolean
        Try
            Dim mObj As BFOTracerMessage
            cbShow.Items.Clear()
            For Each mObj In mCol.Values
                cbShow.Items.Add(mObj)
                mObj = Nothing
            Next
            ShowToComboBox = True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Only drops the references from the list; nothing is deleted from any database.
    ''' </summary>
    Public Sub RemoveAll()
        mCol.Clear()
    End Sub
    ''' <summary>
    ''' Passes the same IsAccess to every object, unlike Save(), which picks per object from
    ''' DataIOMethod. It walks the collection through GetEnumerator, so the list must not change
    ''' during the loop.
    ''' </summary>
    Public Overloads Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Try
            Dim mObj As BFOTracerMessage
            For Each mObj In Me
                mObj.Save(IsAccess)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Deletes each object with the given IsAccess, then removes it from the list by value. If one
    ''' Delete throws, the objects before it are already deleted and removed, while it and the rest
    ''' stay in the list, and the function returns False.
    ''' </summary>
    Public Overloads Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Try
            Dim mObj As BFOTracerMessage
            ' The walk goes over a copy, since each item is removed from the list as it goes.
            For Each mObj In New ArrayList(mCol.Values)
                mObj.Delete(IsAccess)
                Me.Remove(mObj)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadByInHouse(ByRef InHouse As Integer) As Boolean
        Try
            Dim cmd As New SqlClient.SqlCommand
            Dim Reader As SqlClient.SqlDataReader
            Dim mObj As BFOTracerMessage
            Dim mList As ArrayList
            Dim mRow As Object, mRowValues() As Object

            Dim strSQL As String = TableName & "_Load_ByInHouse"
            cmd.CommandText = strSQL
            cmd.Connection = DBWork
            cmd.Parameters.AddWithValue("@mvarInHouse", InHouse)
            cmd.CommandType = CommandType.StoredProcedure
            Reader = cmd.ExecuteReader()
            mList = New ArrayList
            While Reader.Read()
                ReDim mRowValues(Reader.FieldCount - 1)
                Reader.GetValues(mRowValues)
                mList.Add(mRowValues)
                mRowValues = Nothing
            End While
            Reader.Close()
            For Each mRow In mList
                GetObject(mObj, mRow)
                Call Add(mObj)
                mObj = Nothing
            Next mRow
            LoadByInHouse = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadByGuest(ByRef Guest As Integer) As Boolean
        Try
            Dim cmd As New SqlClient.SqlCommand
            Dim Reader As SqlClient.SqlDataReader
            Dim mObj As BFOTracerMessage
            Dim mList As ArrayList
            Dim mRow As Object, mRowValues() As Object

            Dim strSQL As String = TableName & "_Load_ByGuest"
            cmd.CommandText = strSQL
            cmd.Connection = DBWork
            cmd.Parameters.AddWithValue("@mvarGuest", Guest)
            cmd.CommandType = CommandType.StoredProcedure
            Reader = cmd.ExecuteReader()
            mList = New ArrayList
            While Reader.Read()
                ReDim mRowValues(Reader.FieldCount - 1)
                Reader.GetValues(mRowValues)
                mList.Add(mRowValues)
                mRowValues = Nothing
            End While
            Reader.Close()
            For Each mRow In mList
                GetObject(mObj, mRow)
                Call Add(mObj)
                mObj = Nothing
            Next mRow
            LoadByGuest = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadByReservation(ByRef Reservation As Integer) As Boolean
        Try
            Dim cmd As New SqlClient.SqlCommand
            Dim Reader As SqlClient.SqlDataReader
            Dim mObj As BFOTracerMessage
            Dim mList As ArrayList
            Dim mRow As Object, mRowValues() As Object

            Dim strSQL As String = TableName & "_Load_ByReservation"
            cmd.CommandText = strSQL
            cmd.Connection = DBWork
            cmd.Parameters.AddWithValue("@mvarReservation", Reservation)
            cmd.CommandType = CommandType.StoredProcedure
            Reader = cmd.ExecuteReader()
            mList = New ArrayList
            While Reader.Read()
                ReDim mRowValues(Reader.FieldCount - 1)
                Reader.GetValues(mRowValues)
                mList.Add(mRowValues)
                mRowValues = Nothing
            End While
            Reader.Close()
            For Each mRow In mList
                GetObject(mObj, mRow)
                Call Add(mObj)
                mObj = Nothing
            Next mRow
            LoadByReservation = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' The procedure name is TableName plus _Load_ByStatus, unlike LoadByNgayThangStatus, which
    ''' uses a fixed name.
    ''' </summary>
    Public Function LoadByStatus(ByRef Status As BFOMessage.TypeStatusMessage) As Boolean
        Try
            Dim cmd As New SqlClient.SqlCommand
            Dim Reader As SqlClient.SqlDataReader
            Dim mObj As BFOTracerMessage
            Dim mList As ArrayList
            Dim mRow As Object, mRowValues() As Object

            Dim strSQL As String = TableName & "_Load_ByStatus"
            cmd.CommandText = strSQL
            cmd.Connection = DBWork
            cmd.Parameters.AddWithValue("@mvarStatus", Status)
            cmd.CommandType = CommandType.StoredProcedure
            Reader = cmd.ExecuteReader()
            mList = New ArrayList
            While Reader.Read()
                ReDim mRowValues(Reader.FieldCount - 1)
                Reader.GetValues(mRowValues)
                mList.Add(mRowValues)
                mRowValues = Nothing
            End While
            Reader.Close()
            For Each mRow In mList
                GetObject(mObj, mRow)
                Call Add(mObj)
                mObj = Nothing
            Next mRow
            LoadByStatus = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadByFlagType(ByRef FlagType As Integer) As Boolean
        Try
            Dim cmd As New SqlClient.SqlCommand
            Dim Reader As SqlClient.SqlDataReader
            Dim mObj As BFOTracerMessage
            Dim mList As ArrayList
            Dim mRow As Object, mRowValues() As Object

            Dim strSQL As String = TableName & "_Load_ByFlagType"
            cmd.CommandText = strSQL
            cmd.Connection = DBWork
            cmd.Parameters.AddWithValue("@mvarFlagType", FlagType)
            cmd.CommandType = CommandType.StoredProcedure
            Reader = cmd.ExecuteReader()
            mList = New ArrayList
            While Reader.Read()
                ReDim mRowValues(Reader.FieldCount - 1)
                Reader.GetValues(mRowValues)
                mList.Add(mRowValues)
                mRowValues = Nothing
            End While
            Reader.Close()
            For Each mRow In mList
                GetObject(mObj, mRow)
                Call Add(mObj)
                mObj = Nothing
            Next mRow
            LoadByFlagType = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadByFlagType(ByRef FlagType As BFOTracerMessage.TypeTracer, ByVal nIDInHouse As Integer) As Boolean
        Try
            Dim cmd As New SqlClient.SqlCommand
            Dim Reader As SqlClient.SqlDataReader
            Dim mObj As BFOTracerMessage
            Dim mList As ArrayList
            Dim mRow As Object, mRowValues() As Object

            ' Fixed procedure name, as in LoadByNgayThangStatus, so TableName does not affect it.
            Dim strSQL As String = "DATA_FOTracerMessage_Load_ByFlagType_InHouse"
            cmd.CommandText = strSQL
            cmd.Connection = DBWork
            cmd.Parameters.AddWithValue("@mvarFlagType", FlagType)
            cmd.Parameters.AddWithValue("@mvarInHouse", nIDInHouse)
            cmd.CommandType = CommandType.StoredProcedure
            Reader = cmd.ExecuteReader()
            mList = New ArrayList
            While Reader.Read()
                ReDim mRowValues(Reader.FieldCount - 1)
                Reader.GetValues(mRowValues)
                mList.Add(mRowValues)
                mRowValues = Nothing
            End While
            Reader.Close()
            For Each mRow In mList
                GetObject(mObj, mRow)
                Call Add(mObj)
                mObj = Nothing
            Next mRow
            LoadByFlagType = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
