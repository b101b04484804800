' Keeps a set of BFOEvents records in a sorted list and fills it from a database through stored
' procedures whose names start with TableName. It can use the SQL Server connection DBWork or the
' OleDb connection ACCWork. Each Load method runs one procedure, copies every row into an object
' array and closes the reader. Each buffered row then goes to a GetObject overload, which builds
' an event, copies this collection's connection settings into it and loads its linked records, and
' Add stores the event keyed by its Count value. Finders, the title helper and the combo-box
' helper scan the stored events in key order, while Save and Delete hand the work on to each
' event. Option Compare Text makes every = string comparison in this file case-insensitive.
Option Compare Text

Imports System.Data.SqlClient
Imports System.DateTime
Imports System.Math
Imports System.Data.SqlDbType
Imports System.Windows.Forms
Imports BLData60.BNHDataSupport
Imports BLData60.BNHEnumData
Imports BLData60.BNHDataBase
Imports NHFOMessage05.Message
Imports System.Collections.ObjectModel
Imports BFOInHouseRoom05.BFOEvents
Imports GiaoDichNhaHang05.BNBookingRestaurants

''' <summary>
''' Enumerating the collection yields the stored events in ascending key order. The positional Item,
''' the finders, GetTitleCollection and ShowToComboBox all see the events in that same order.
''' </summary>
Public Class BFOColEvents
    Inherits BNHBaseDataClass
    Implements IEnumerable
#Region "Private Variables"
    ''' <summary>
    ''' Keys come from whichever Add overload stored the event. SortedList compares keys with each
    ''' other, so all keys must be of one comparable type, and a duplicate or Nothing key makes Add
    ''' fail.
    ''' </summary>
    Private mCol As New SortedList

    Private mvarIsSaveInput As Boolean
    Private mvarNguoiDung As BNH_SECURYTY05.BSNguoiDung
    Private mvarTableNameNguoiDung As String
    Private mvarTableNameNguoiDung2 As String



#End Region

#Region "Public Properties"
    Public Property IsSaveInput() As Boolean
        Get
            IsSaveInput = mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property

    Public Property NguoiDung() As BNH_SECURYTY05.BSNguoiDung
        Get
            NguoiDung = mvarNguoiDung
        End Get
        Set(ByVal Value As BNH_SECURYTY05.BSNguoiDung)
            mvarNguoiDung = Value
        End Set
    End Property
    ''' <summary>
    ''' When this is Nothing, GetObject keeps the first user object's own table name; any other
    ''' value replaces it.
    ''' </summary>
    Public Property TableNameNguoiDung() As String
        Get
            TableNameNguoiDung = mvarTableNameNguoiDung
        End Get
        Set(ByVal Value As String)
            mvarTableNameNguoiDung = Value
        End Set
    End Property
    Public Property TableNameNguoiDung2() As String
        Get
            TableNameNguoiDung2 = mvarTableNameNguoiDung2
        End Get
        Set(ByVal Value As String)
            mvarTableNameNguoiDung2 = Value
        End Set
    End Property

#End Region

#Region "Public Methods"


    ''' <summary>
    ''' Keys the event by its own Count value, so Remove(mObj) and Delete(IsAccess) can find it
    ''' again only while that value is unchanged. A duplicate key makes SortedList throw; the error
    ''' is shown, the event is not stored, and the caller carries on.
    ''' </summary>
    Public Sub Add(ByRef mObj As BFOEvents)
        Try
            '  Add the object to the collection.
            mCol.Add(mObj.Count, mObj)


        Catch exp As Exception
            MessageBox.Show(exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Keys the event by the collection's size at the moment of adding, so on an empty list the
    ''' keys run 0, 1, 2. Example: with keys 0, 1 and 2 stored, removing key 0 leaves a count of 2,
    ''' so the next add tries key 2 again and fails as a duplicate.
    ''' </summary>
    Public Sub Add(ByRef mObj As BFOEvents, ByRef ColCount As Integer)
        Try
            '  Add the object to the collection.
            mCol.Add(mCol.Count, mObj)

        Catch exp As Exception
            MessageBox.Show(exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The caller's key must be comparable with the keys already stored. For example, a String key
    ''' in a list holding Integer keys makes SortedList throw, and that error is shown in a message
    ''' box.
    ''' </summary>
    Public Sub Add(ByRef mObj As BFOEvents, ByRef Key As Object)
        Try

            '  Add the object to the collection.
            mCol.Add(Key, mObj)

        Catch exp As Exception
            MessageBox.Show(exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Keys the event by its database ID, so two events with the same ID cannot both be stored. Use
    ''' Remove(mObj, KeyID) to take such an event out again.
    ''' </summary>
    Public Sub Add(ByRef mObj As BFOEvents, ByRef KeyID As Boolean)
        Try

            '  Add the object to the collection.
            mCol.Add(mObj.ID, mObj)

        Catch exp As Exception
            MessageBox.Show(exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a new event from one buffered Access row, reading columns 0 to 41 by position, so the
    ''' procedure's column order must match these indexes. Because mObj is ByRef and is replaced
    ''' before mapping starts, a failure part way leaves the caller holding a partly filled event
    ''' while the function returns False.
    ''' </summary>
    Private Function GetObject(ByRef mObj As BFOEvents, _
          ByRef mRow As Object, ByRef IsAccess As Boolean) As Boolean

        Try
            mObj = New BFOEvents()

            mObj.ACCWork = ACCWork
            mObj.TableName = TableName
            mObj.DataIOMethod = DataIOMethod
            mObj.Title = Title


            mObj.ID = CInt(IIf(Not IsDBNull(mRow(0)), mRow(0), 0))
            mObj.Parent = CInt(IIf(Not IsDBNull(mRow(1)), mRow(1), 0))
            mObj.NgayThang = CDate(IIf(Not IsDBNull(mRow(2)), mRow(2), 0))
            mObj.DonVi = CStr(IIf(Not IsDBNull(mRow(3)), mRow(3), ""))
            mObj.NumberRef = CStr(IIf(Not IsDBNull(mRow(4)), mRow(4), ""))
            ' Column 5 overwrites the Title copied from the collection a few lines above, so the
            ' event ends up with the title from its own row.
            mObj.Title = CStr(IIf(Not IsDBNull(mRow(5)), mRow(5), ""))
            mObj.Summaze = CStr(IIf(Not IsDBNull(mRow(6)), mRow(6), ""))
            mObj.DiaDiem = CStr(IIf(Not IsDBNull(mRow(7)), mRow(7), ""))
            mObj.Revenue = CDbl(IIf(Not IsDBNull(mRow(8)), mRow(8), 0))
            mObj.Price = CDbl(IIf(Not IsDBNull(mRow(9)), mRow(9), 0))
            mObj.Content = CStr(IIf(Not IsDBNull(mRow(10)), mRow(10), ""))
            mObj.FrontOffice = CStr(IIf(Not IsDBNull(mRow(11)), mRow(11), ""))
            mObj.Receptions = CStr(IIf(Not IsDBNull(mRow(12)), mRow(12), ""))
            mObj.BellDoor = CStr(IIf(Not IsDBNull(mRow(13)), mRow(13), ""))
            mObj.Securitie = CStr(IIf(Not IsDBNull(mRow(14)), mRow(14), ""))
            mObj.Restaurant = CStr(IIf(Not IsDBNull(mRow(15)), mRow(15), ""))
            mObj.HSKP = CStr(IIf(Not IsDBNull(mRow(16)), mRow(16), ""))
            mObj.Administration = CStr(IIf(Not IsDBNull(mRow(17)), mRow(17), ""))
            mObj.IT = CStr(IIf(Not IsDBNull(mRow(18)), mRow(18), ""))
            mObj.Enginering = CStr(IIf(Not IsDBNull(mRow(19)), mRow(19), ""))
            mObj.Kitchen = CStr(IIf(Not IsDBNull(mRow(20)), mRow(20), ""))
            mObj.Store = CStr(IIf(Not IsDBNull(mRow(21)), mRow(21), ""))
            mObj.GhiChu = CStr(IIf(Not IsDBNull(mRow(22)), mRow(22), ""))

            ' Only the user ID comes from the row here; the rest of that user record is filled by
            ' the Load call further down, once its connection is set.
            mObj.NguoiDung.ID = CInt(IIf(Not IsDBNull(mRow(23)), mRow(23), 0))
            mObj.CapDo = CInt(IIf(Not IsDBNull(mRow(24)), mRow(24), 0))
            mObj.TGTN = CDate(IIf(Not IsDBNull(mRow(25)), mRow(25), BNH_MIN_DATE))

            mObj.NguoiDung2.ID = CInt(IIf(Not IsDBNull(mRow(26)), mRow(26), 0))
            mObj.TGTN2 = CDate(IIf(Not IsDBNull(mRow(27)), mRow(27), BNH_MIN_DATE))

            mObj.Account = CStr(IIf(Not IsDBNull(mRow(28)), mRow(28), ""))
            mObj.Person = CStr(IIf(Not IsDBNull(mRow(29)), mRow(29), ""))
            mObj.ContactPerson = CStr(IIf(Not IsDBNull(mRow(30)), mRow(30), ""))
            mObj.ContactTel = CStr(IIf(Not IsDBNull(mRow(31)), mRow(31), ""))
            mObj.ContactMobile = CStr(IIf(Not IsDBNull(mRow(32)), mRow(32), ""))
            mObj.ContactFax = CStr(IIf(Not IsDBNull(mRow(33)), mRow(33), ""))
            mObj.TinhChat = CStr(IIf(Not IsDBNull(mRow(34)), mRow(34), ""))
            mObj.InHouse = CInt(IIf(Not IsDBNull(mRow(35)), mRow(35), 0))
            mObj.Status = CInt(IIf(Not IsDBNull(mRow(36)), mRow(36), 0))
            mObj.FlagType = CInt(IIf(Not IsDBNull(mRow(37)), mRow(37), 0))
            mObj.RoomNo = CStr(IIf(Not IsDBNull(mRow(38)), mRow(38), ""))
            mObj.Pax = CInt(IIf(Not IsDBNull(mRow(39)), mRow(39), 0))
            mObj.Deposit = CDbl(IIf(Not IsDBNull(mRow(40)), mRow(40), 0))
            mObj.BookingCode = CStr(IIf(Not IsDBNull(mRow(41)), mRow(41), ""))


            mObj.NguoiDung.ACCWork = ACCWork
            mObj.NguoiDung.DataIOMethod = DataIOMethod
            ' Nothing means no override was configured, so the user object keeps its own default
            ' table name.
            If Not TableNameNguoiDung Is Nothing Then
                mObj.NguoiDung.TableName = TableNameNguoiDung
            End If
            ' In this Access path both user records are loaded even when their ID is 0, whereas
            ' the SQL Server overload skips IDs of 0 or less.
            mObj.NguoiDung.Load(True)

            mObj.NguoiDung2.ACCWork = ACCWork
            mObj.NguoiDung2.DataIOMethod = DataIOMethod
            If Not TableNameNguoiDung2 Is Nothing Then
                mObj.NguoiDung2.TableName = TableNameNguoiDung2
            End If
            mObj.NguoiDung2.Load(True)

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Function

    ''' <summary>
    ''' Maps a SQL Server row of 48 columns. These are the 42 shared with the Access overload plus
    ''' FOC, GUID, a place code and the IDs of the source, event type and market.
    ''' </summary>
    Private Function GetObject(ByRef mObj As BFOEvents, _
          ByRef mRow As Object) As Boolean

        Try
            mObj = New BFOEvents

            mObj.DBWork = DBWork
            mObj.TableName = TableName
            mObj.DataIOMethod = DataIOMethod
            mObj.Title = Title


            mObj.ID = CInt(IIf(Not IsDBNull(mRow(0)), mRow(0), 0))
            mObj.Parent = CInt(IIf(Not IsDBNull(mRow(1)), mRow(1), 0))
            mObj.NgayThang = CDate(IIf(Not IsDBNull(mRow(2)), mRow(2), 0))
            mObj.DonVi = CStr(IIf(Not IsDBNull(mRow(3)), mRow(3), ""))
            mObj.NumberRef = CStr(IIf(Not IsDBNull(mRow(4)), mRow(4), ""))
            mObj.Title = CStr(IIf(Not IsDBNull(mRow(5)), mRow(5), ""))
            mObj.Summaze = CStr(IIf(Not IsDBNull(mRow(6)), mRow(6), ""))
            mObj.DiaDiem = CStr(IIf(Not IsDBNull(mRow(7)), mRow(7), ""))
            mObj.Revenue = CDbl(IIf(Not IsDBNull(mRow(8)), mRow(8), 0))
            mObj.Price = CDbl(IIf(Not IsDBNull(mRow(9)), mRow(9), 0))
            mObj.Content = CStr(IIf(Not IsDBNull(mRow(10)), mRow(10), ""))
            mObj.FrontOffice = CStr(IIf(Not IsDBNull(mRow(11)), mRow(11), ""))
            mObj.Receptions = CStr(IIf(Not IsDBNull(mRow(12)), mRow(12), ""))
            mObj.BellDoor = CStr(IIf(Not IsDBNull(mRow(13)), mRow(13), ""))
            mObj.Securitie = CStr(IIf(Not IsDBNull(mRow(14)), mRow(14), ""))
            mObj.Restaurant = CStr(IIf(Not IsDBNull(mRow(15)), mRow(15), ""))
            mObj.HSKP = CStr(IIf(Not IsDBNull(mRow(16)), mRow(16), ""))
            mObj.Administration = CStr(IIf(Not IsDBNull(mRow(17)), mRow(17), ""))
            mObj.IT = CStr(IIf(Not IsDBNull(mRow(18)), mRow(18), ""))
            mObj.Enginering = CStr(IIf(Not IsDBNull(mRow(19)), mRow(19), ""))
            mObj.Kitchen = CStr(IIf(Not IsDBNull(mRow(20)), mRow(20), ""))
            mObj.Store = CStr(IIf(Not IsDBNull(mRow(21)), mRow(21), ""))
            mObj.GhiChu = CStr(IIf(Not IsDBNull(mRow(22)), mRow(22), ""))


            mObj.NguoiDung.ID = CInt(IIf(Not IsDBNull(mRow(23)), mRow(23), 0))
            mObj.CapDo = CInt(IIf(Not IsDBNull(mRow(24)), mRow(24), 0))
            mObj.TGTN = CDate(IIf(Not IsDBNull(mRow(25)), mRow(25), BNH_MIN_DATE))


            mObj.NguoiDung2.ID = CInt(IIf(Not IsDBNull(mRow(26)), mRow(26), 0))
            mObj.TGTN2 = CDate(IIf(Not IsDBNull(mRow(27)), mRow(27), BNH_MIN_DATE))


            mObj.Account = CStr(IIf(Not IsDBNull(mRow(28)), mRow(28), ""))
            mObj.Person = CStr(IIf(Not IsDBNull(mRow(29)), mRow(29), ""))
            mObj.ContactPerson = CStr(IIf(Not IsDBNull(mRow(30)), mRow(30), ""))
            mObj.ContactTel = CStr(IIf(Not IsDBNull(mRow(31)), mRow(31), ""))
            mObj.ContactMobile = CStr(IIf(Not IsDBNull(mRow(32)), mRow(32), ""))
            mObj.ContactFax = CStr(IIf(Not IsDBNull(mRow(33)), mRow(33), ""))
            mObj.TinhChat = CStr(IIf(Not IsDBNull(mRow(34)), mRow(34), ""))
            mObj.InHouse = CInt(IIf(Not IsDBNull(mRow(35)), mRow(35), 0))
            mObj.Status = CInt(IIf(Not IsDBNull(mRow(36)), mRow(36), 0))
            mObj.FlagType = CInt(IIf(Not IsDBNull(mRow(37)), mRow(37), 0))
            mObj.RoomNo = CStr(IIf(Not IsDBNull(mRow(38)), mRow(38), ""))
            mObj.Pax = CInt(IIf(Not IsDBNull(mRow(39)), mRow(39), 0))
            mObj.Deposit = CDbl(IIf(Not IsDBNull(mRow(40)), mRow(40), 0))
            mObj.BookingCode = CStr(IIf(Not IsDBNull(mRow(41)), mRow(41), ""))
            mObj.FOC = CInt(IIf(Not IsDBNull(mRow(42)), mRow(42), 0))
            ' A DBNull GUID becomes Guid.Empty rather than a new value, so all events without a
            ' stored GUID share that same value.
            mObj.GUID = CType(IIf(Not IsDBNull(mRow(43)), mRow(43), System.Guid.Empty), Guid)
            mObj.DiaDiemMa = CStr(IIf(Not IsDBNull(mRow(44)), mRow(44), ""))
            mObj.Source.ID = CInt(IIf(Not IsDBNull(mRow(45)), mRow(45), 0))
            mObj.EventType.ID = CInt(IIf(Not IsDBNull(mRow(46)), mRow(46), 0))
            mObj.EventMarket.ID = CInt(IIf(Not IsDBNull(mRow(47)), mRow(47), 0))

            ' Each linked lookup is loaded only when its ID is positive, and always through SQL
            ' Server on DBWork whatever this collection's DataIOMethod is. An ID of 0 leaves the
            ' lookup unloaded.
            If (mObj.Source.ID > 0) Then
                mObj.Source.DBWork = DBWork
                mObj.Source.DataIOMethod = BNHDatabeseIOMethod.DBAsSQLserver
                mObj.Source.Load()
            End If


            If (mObj.EventType.ID > 0) Then
                mObj.EventType.DBWork = DBWork
                mObj.EventType.DataIOMethod = BNHDatabeseIOMethod.DBAsSQLserver
                mObj.EventType.Load()
            End If

            If (mObj.EventMarket.ID > 0) Then
                mObj.EventMarket.DBWork = DBWork
                mObj.EventMarket.DataIOMethod = BNHDatabeseIOMethod.DBAsSQLserver
                mObj.EventMarket.Load()
            End If


            mObj.NguoiDung.DBWork = DBWork
            mObj.NguoiDung.DataIOMethod = DataIOMethod
            If Not TableNameNguoiDung Is Nothing Then
                mObj.NguoiDung.TableName = TableNameNguoiDung
            End If
            ' A user ID of 0 or less skips the load, so a row with no user leaves NguoiDung with
            ' only that ID set.
            If (mObj.NguoiDung.ID > 0) Then
                mObj.NguoiDung.Load()
            End If

            mObj.NguoiDung2.DBWork = DBWork
            mObj.NguoiDung2.DataIOMethod = DataIOMethod
            If Not TableNameNguoiDung2 Is Nothing Then
                mObj.NguoiDung2.TableName = TableNameNguoiDung2
            End If
            If (mObj.NguoiDung2.ID > 0) Then
                mObj.NguoiDung2.Load()
            End If

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Function
    ''' <summary>
    ''' Runs the stored procedure TableName &amp; "_Load_All" on DBWork, for example
    ''' DATA_FOEvents_Load_All after the default constructor. It appends every returned event
    ''' without clearing what the collection already holds. prg is late bound and must expose
    ''' Maximum and Value, as a ProgressBar does. Returns True when the pass completes; an escaping
    ''' exception is shown and the result is False.
    ''' </summary>
    Function LoadAll(Optional ByRef prg As Object = Nothing) As Boolean
        Dim SQLString As String
        Dim Cmd As New SqlCommand
        Dim myReader As SqlDataReader
        Dim mObj As BFOEvents
        Dim mColOfData As ArrayList
        Dim vntRow As Object
        Dim arrFieldValues() As Object

        Try

            SQLString = TableName & "_Load_All"
            Cmd.CommandText = SQLString
            Cmd.Connection = DBWork
            Cmd.CommandType = CommandType.StoredProcedure

            ' All rows are copied out and the reader is closed before any event is built, because
            ' GetObject loads linked records over the same DBWork connection. A SqlConnection
            ' cannot run another command while a data reader is open on it unless multiple active
            ' result sets are enabled.
            myReader = Cmd.ExecuteReader
            mColOfData = New ArrayList
            While myReader.Read

                ' A fresh array is allocated for every row because the list keeps a reference to
                ' it. Reusing one array would leave every list entry pointing at the last row's
                ' values.
                ReDim arrFieldValues(myReader.FieldCount - 1)
                myReader.GetValues(arrFieldValues)
                mColOfData.Add(arrFieldValues)

                arrFieldValues = Nothing
            End While
            myReader.Close()

            ' Example: 25 rows set Maximum to 25; Value then rises by one per event to 25 and is
            ' reset to 0 when the pass ends.
            If Not prg Is Nothing Then
                prg.Maximum = mColOfData.Count
                prg.Value = 0
            End If
            For Each vntRow In mColOfData
                GetObject(mObj, vntRow)
                ' Add keys each event by its Count value. A duplicate key is reported inside Add,
                ' so that event is skipped while the loop continues.
                Add(mObj)
                If Not prg Is Nothing Then
                    prg.Value += 1
                End If
                mObj = Nothing
            Next

            If Not prg Is Nothing Then
                prg.Value = 0
            End If

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Function

    ''' <summary>
    ''' The same load over the OleDb connection ACCWork, using the Access mapping and without
    ''' progress reporting. It stops at the first row GetObject fails on and returns False, keeping
    ''' the events added before that row.
    ''' </summary>
    Public Function LoadAll(ByRef IsAccess As Boolean) As Boolean
        Dim SQLString As String
        Dim Cmd As New OleDb.OleDbCommand
        Dim myReader As OleDb.OleDbDataReader
        Dim mColOfData As ArrayList
        Dim mObj As BFOEvents
        Dim vntRow As Object
        Dim arrFieldValues() As Object

        Try
            SQLString = TableName & "_Load_All"
            Cmd.CommandText = SQLString
            Cmd.Connection = ACCWork
            Cmd.CommandType = CommandType.StoredProcedure

            myReader = Cmd.ExecuteReader
            mColOfData = New ArrayList
            While myReader.Read

                ReDim arrFieldValues(myReader.FieldCount - 1)
                myReader.GetValues(arrFieldValues)
                mColOfData.Add(arrFieldValues)

                arrFieldValues = Nothing
            End While
            ' Closing before mapping matters here too, since GetObject then loads the user records
            ' over ACCWork.
            myReader.Close()
            For Each vntRow In mColOfData
                If Not GetObject(mObj, vntRow, True) Then Return False
                Add(mObj)
                mObj = Nothing
            Next
            LoadAll = True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Function

    ''' <summary>
    ''' Returns a new collection holding the same event objects, not copies, whose Parent equals
    ''' ParentID, so a change made through either collection shows in both. It is built with the
    ''' parameterless constructor, so its TableName is DATA_FOEvents whatever this collection uses.
    ''' No match gives an empty collection; an exception gives Nothing.
    ''' </summary>
    Public Function FindAllChildrent(ByRef ParentID As Integer) As BFOColEvents
        Try
            FindAllChildrent = New BFOColEvents
            For Each mObj As BFOEvents In mCol.Values
                If (mObj.Parent = ParentID) Then
                    FindAllChildrent.Add(mObj)
                End If
            Next


        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Function
    Function LoadByParent(ByRef Parent As Integer, Optional ByRef prg As Object = Nothing) As Boolean
        Dim SQLString As String
        Dim Cmd As New SqlCommand
        Dim myReader As SqlDataReader
        Dim mColOfData As ArrayList
        Dim mObj As BFOEvents
        Dim vntRow As Object
        Dim arrFieldValues() As Object

        Try

            SQLString = TableName & "_Load_ByParent"
            Cmd.CommandText = SQLString
            Cmd.Connection = DBWork
            Cmd.Parameters.AddWithValue("@mvarParent", Parent)
            Cmd.CommandType = CommandType.StoredProcedure

            myReader = Cmd.ExecuteReader
            mColOfData = New ArrayList
            While myReader.Read

                ReDim arrFieldValues(myReader.FieldCount - 1)
                myReader.GetValues(arrFieldValues)
                mColOfData.Add(arrFieldValues)

                arrFieldValues = Nothing
            End While
            myReader.Close()

            If prg IsNot Nothing Then
                prg.Maximum = mColOfData.Count
                prg.Value = 0
            End If
            For Each vntRow In mColOfData
                GetObject(mObj, vntRow)
                Add(mObj)
                If prg IsNot Nothing Then
                    prg.Value += 1
                End If
                mObj = Nothing
            Next
            If prg IsNot Nothing Then
                prg.Value = 0
            End If
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Function

    Public Function LoadByParent(ByRef Parent As Integer, ByRef IsAccess As Boolean) As Boolean
        Dim SQLString As String
        Dim Cmd As New OleDb.OleDbCommand
        Dim myReader As OleDb.OleDbDataReader
        Dim mColOfData As ArrayList
        Dim mObj As BFOEvents
        Dim vntRow As Object
        Dim arrFieldValues() As Object

        Try
            SQLString = TableName & "_Load_ByParent"
            Cmd.CommandText = SQLString
            Cmd.Connection = ACCWork
            Cmd.Parameters.AddWithValue("@mvarParent", Parent)
            Cmd.CommandType = CommandType.StoredProcedure

            myReader = Cmd.ExecuteReader
            mColOfData = New ArrayList
            While myReader.Read

                ReDim arrFieldValues(myReader.FieldCount - 1)
                myReader.GetValues(arrFieldValues)
                mColOfData.Add(arrFieldValues)

                arrFieldValues = Nothing
            End While
            myReader.Close()
            For Each vntRow In mColOfData
                GetObject(mObj, vntRow, True)
                Add(mObj)
                mObj = Nothing
            Next
            LoadByParent = True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Function

    ''' <summary>
    ''' Both dates are passed unchanged, time parts included, to TableName &amp;
    ''' "_Load_ByNgayThang". That procedure decides which events fall inside the range.
    ''' </summary>
    Function LoadByNgayThang(ByRef NgayDau As Date, _
                             ByRef NgayCuoi As Date, _
                                Optional ByRef prg As Object = Nothing) As Boolean
        Dim SQLString As String
        Dim Cmd As New SqlCommand
        Dim myReader As SqlDataReader
        Dim mColOfData As ArrayList
        Dim mObj As BFOEvents
        Dim vntRow As Object
        Dim arrFieldValues() As Object

        Try

            SQLString = TableName & "_Load_ByNgayThang"
            Cmd.CommandText = SQLString
            Cmd.Connection = DBWork
            Cmd.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            Cmd.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            Cmd.CommandType = CommandType.StoredProcedure

            myReader = Cmd.ExecuteReader
            mColOfData = New ArrayList
            While myReader.Read

                ReDim arrFieldValues(myReader.FieldCount - 1)
                myReader.GetValues(arrFieldValues)
                mColOfData.Add(arrFieldValues)

                arrFieldValues = Nothing
            End While
            myReader.Close()

            If Not prg Is Nothing Then
                prg.Maximum = mColOfData.Count
                prg.Value = 0
            End If
            For Each vntRow In mColOfData
                GetObject(mObj, vntRow)
                Add(mObj)
                If Not prg Is Nothing Then
                    prg.Value += 1
                End If
                mObj = Nothing
            Next
            If Not prg Is Nothing Then
                prg.Value = 0
            End If
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Function

    ''' <summary>
    ''' Adds the event status as a third filter. AddWithValue sends the enum as its underlying
    ''' integer type.
    ''' </summary>
    Function LoadByNgayThangStatus(ByRef NgayDau As Date, _
                                  ByRef NgayCuoi As Date, _
                                  ByRef nStatus As IxdaLio.BHMDefineTypeObject.TypeStatusEvent, _
                                     Optional ByRef prg As Object = Nothing) As Boolean
        Dim SQLString As String
        Dim Cmd As New SqlCommand
        Dim myReader As SqlDataReader
        Dim mColOfData As ArrayList
        Dim mObj As BFOEvents
        Dim vntRow As Object
        Dim arrFieldValues() As Object

        Try

            SQLString = TableName & "_Load_ByNgayThang_Status"
            Cmd.CommandText = SQLString
            Cmd.Connection = DBWork
            Cmd.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            Cmd.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            Cmd.Parameters.AddWithValue("@mvarStatus", nStatus)

            Cmd.CommandType = CommandType.StoredProcedure

            myReader = Cmd.ExecuteReader
            mColOfData = New ArrayList
            While myReader.Read

                ReDim arrFieldValues(myReader.FieldCount - 1)
                myReader.GetValues(arrFieldValues)
                mColOfData.Add(arrFieldValues)

                arrFieldValues = Nothing
            End While
            myReader.Close()

            If Not prg Is Nothing Then
                prg.Maximum = mColOfData.Count
                prg.Value = 0
            End If
            For Each vntRow In mColOfData
                GetObject(mObj, vntRow)
                Add(mObj)
                If Not prg Is Nothing Then
                    prg.Value += 1
                End If
                mObj = Nothing
            Next
            If Not prg Is Nothing Then
                prg.Value = 0
            End If
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Function

    ''' <summary>
    ''' OleDb matches parameters by order, so NgayDau must stay added before NgayCuoi to line up
    ''' with the procedure.
    ''' </summary>
    Function LoadByNgayThang(ByRef NgayDau As Date, _
                             ByRef NgayCuoi As Date, _
                             ByRef IsAccess As Boolean) As Boolean

        Dim SQLString As String
        Dim Cmd As New OleDb.OleDbCommand
        Dim myReader As OleDb.OleDbDataReader
        Dim mColOfData As ArrayList
        Dim mObj As BFOEvents
        Dim vntRow As Object
        Dim arrFieldValues() As Object

        Try
            SQLString = TableName & "_Load_ByNgayThang"
            Cmd.CommandText = SQLString
            Cmd.Connection = ACCWork
            Cmd.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            Cmd.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            Cmd.CommandType = CommandType.StoredProcedure

            myReader = Cmd.ExecuteReader
            mColOfData = New ArrayList
            While myReader.Read

                ReDim arrFieldValues(myReader.FieldCount - 1)
                myReader.GetValues(arrFieldValues)
                mColOfData.Add(arrFieldValues)

                arrFieldValues = Nothing
            End While
            myReader.Close()
            For Each vntRow In mColOfData
                GetObject(mObj, vntRow, True)
                Add(mObj)
                mObj = Nothing
            Next
            LoadByNgayThang = True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Function

    ''' <summary>
    ''' Deletes each event through the method its own DataIOMethod names, then empties the list. An
    ''' event with any other DataIOMethod is not deleted, but RemoveAll still drops it from the
    ''' list. If an exception escapes midway, the message is shown, the list keeps all its entries
    ''' and the result is False.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Try
            Dim mObj As BFOEvents

            '  Delete all objects in the collection.

            For Each mObj In mCol.Values
                If mObj.DataIOMethod = BNHDatabeseIOMethod.DBAsAccess Then
                    mObj.Delete(True)
                ElseIf mObj.DataIOMethod = BNHDatabeseIOMethod.DBAsSQLserver Then
                    mObj.Delete()
                End If

            Next

            '  remove all objects from the collection.
            RemoveAll()
            Delete = True

        Catch exp As Exception
            MessageBox.Show(exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Function


    ''' <summary>
    ''' Saves each event the way its own DataIOMethod names and skips events with any other method.
    ''' True only means no exception escaped, since each event's own Save result is not checked.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Try
            Dim mObj As BFOEvents


            For Each mObj In mCol.Values
                If mObj.DataIOMethod = BNHDatabeseIOMethod.DBAsAccess Then
                    mObj.Save(True)
                ElseIf mObj.DataIOMethod = BNHDatabeseIOMethod.DBAsSQLserver Then
                    mObj.Save()
                End If

            Next

            Save = True

        Catch exp As Exception
            MessageBox.Show(exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Function

    ''' <summary>
    ''' Looks the event up by key through SortedList, which returns Nothing for a missing key
    ''' instead of failing. An Integer argument is routed by VB to the Integer overload below, so an
    ''' Integer key passed directly is treated as a position.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As BFOEvents
        Get
            Try
                Item = mCol(vntIndexKey)

            Catch ex As Exception
                MessageBox.Show(ex.Message)

            End Try
        End Get
    End Property
    ''' <summary>
    ''' Walks the events in key order and returns the one at zero-based position nPos, since i
    ''' starts at 0; for example Item(2) is the third event. A negative or too large position
    ''' returns Nothing. Each call is a linear scan.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nPos As Integer) As BFOEvents
        Get
            Dim i As Integer
            Try

                For Each mObj As BFOEvents In Me
                    If i = nPos Then
                        Return mObj
                    End If
                    i += 1
                Next

            Catch ex As Exception
                MessageBox.Show(ex.Message)

            End Try
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count
        End Get
    End Property
    ''' <summary>
    ''' Enumerates the values only, in ascending key order. Adding or removing items during a For
    ''' Each makes the enumerator throw, which is why Delete(IsAccess) iterates over a copy.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = mCol.Values.GetEnumerator
    End Function

    ''' <summary>
    ''' Looks up the key from the event's current Count value, matching Add(mObj). If no entry has
    ''' that key, nothing is removed and no error is raised.
    ''' </summary>
    Public Sub Remove(ByRef mObj As BFOEvents)
        Try

            mCol.Remove(mObj.Count)


        Catch exp As Exception
            MessageBox.Show(exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Pairs with the Add overload keyed by ID; removes whichever entry has that ID as its key.
    ''' </summary>
    Public Sub Remove(ByRef mObj As BFOEvents, ByRef KeyID As Boolean)
        Try
            '  Remove an object from the collection by ID.
            mCol.Remove(mObj.ID)

        Catch exp As Exception
            MessageBox.Show(exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the entry whose key equals ColCount, which matches events stored by the overload
    ''' keyed on collection size.
    ''' </summary>
    Public Sub Remove(ByRef mObj As BFOEvents, ByRef ColCount As Integer)
        Try

            mCol.Remove(ColCount)


        Catch exp As Exception
            MessageBox.Show(exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' A key of a different type from the stored keys makes SortedList's comparison throw, and that
    ''' error is shown in a message box.
    ''' </summary>
    Public Sub Remove(ByRef Key As Object)
        Try
            '  Remove an object from the collection by Key.
            mCol.Remove(Key)


        Catch exp As Exception
            MessageBox.Show(exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "Constructor"

    ''' <summary>
    ''' The default table name is the prefix of every stored procedure name, for example
    ''' DATA_FOEvents_Load_ByParent.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        TableName = "DATA_FOEvents"
    End Sub

    ''' <summary>
    ''' The default is set and then replaced, so Table alone decides the procedure prefix; New("X")
    ''' makes LoadAll call X_Load_All.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        MyBase.New()
        TableName = "DATA_FOEvents"
        TableName = Table
    End Sub

#End Region

    ''' <summary>
    ''' Clears the box and adds the event objects themselves in key order. The box shows each one
    ''' through its ToString or through the DisplayMember set on the box, and SelectedItem returns
    ''' the event.
    ''' </summary>
    Public Overridable Function ShowToComboBox(ByRef cbShow As ComboBox) As Boolean

        Try
            cbShow.Items.Clear()
            Dim mObj As BFOEvents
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
    ''' Scans in key order and returns the first event with this ID, or Nothing when none matches.
    ''' It works whatever key the events were added under.
    ''' </summary>
    Public Function FindByID(ByRef ID As Integer) As BFOEvents
        Try
            For Each mIteam As BFOEvents In Me
                If (mIteam.ID = ID) Then Return mIteam


            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Function

    ''' <summary>
    ''' Compares calendar dates only, so an event at 14:30 on a day matches dNgay at midnight of
    ''' that day. The first match in key order wins.
    ''' </summary>
    Public Function FindByDate(ByVal dNgay As Date) As BFOEvents
        Try
            For Each mIteam As BFOEvents In Me
                If (mIteam.NgayThang.Date = dNgay.Date) Then Return mIteam


            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Function

    ''' <summary>
    ''' Place names are compared after ToUpper on both sides. Because And evaluates every part, a
    ''' Nothing sDiaDiem throws; that error is shown and the result is Nothing.
    ''' </summary>
    Public Function FindByDate(ByVal dNgay As Date, ByVal sDiaDiem As String) As BFOEvents
        Try
            For Each mIteam As BFOEvents In Me
                If (mIteam.NgayThang.Date = dNgay.Date And mIteam.DiaDiem.ToUpper = sDiaDiem.ToUpper) Then Return mIteam


            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Function

    ''' <summary>
    ''' Same match, but any event whose Status is II_Cancelled is passed over, so a cancelled event
    ''' at that date and place does not hide a later active one.
    ''' </summary>
    Public Function FindByDate(ByVal dNgay As Date, ByVal sDiaDiem As String, ByVal bIsNotCancelled As Boolean) As BFOEvents
        Try
            For Each mIteam As BFOEvents In Me
                If (mIteam.NgayThang.Date = dNgay.Date And mIteam.DiaDiem.ToUpper = sDiaDiem.ToUpper And mIteam.Status <> IxdaLio.BHMDefineTypeObject.TypeStatusEvent.II_Cancelled) Then Return mIteam


            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Function

    ''' <summary>
    ''' Joins titles with "; " after each one, the last included. For active A and B and cancelled
    ''' C, the default gives "A; B; " and True adds C in its key position. An empty collection gives
    ''' an empty string.
    ''' </summary>
    Public Function GetTitleCollection(Optional ByVal bIsCancelled As Boolean = False) As String
        Try
            Dim sRes As String = ""
            For Each mIteam As BFOEvents In Me
                If mIteam.Status = IxdaLio.BHMDefineTypeObject.TypeStatusEvent.II_Cancelled Then
                    If bIsCancelled Then
                        sRes += mIteam.Title + "; "
                    End If
                Else
                    sRes += mIteam.Title + "; "
                End If

            Next
            Return sRes
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Function

    ''' <summary>
    ''' Only empties the in-memory list; nothing is deleted from the database.
    ''' </summary>
    Public Sub RemoveAll()
        mCol.Clear()
    End Sub

    ''' <summary>
    ''' Unlike Save(), this passes the caller's flag to every event whatever its own DataIOMethod,
    ''' so all events are saved the same way.
    ''' </summary>
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Try

            For Each mIteam As BFOEvents In Me
                mIteam.Save(IsAccess)
            Next

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Function
    ''' <summary>
    ''' Iterates over a copy of the values because Remove changes mCol, and changing a SortedList
    ''' during its own enumeration throws. Remove(mIteam) finds an event by its Count key, so the
    ''' list is cleared only of events added with Add(mObj).
    ''' </summary>
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Try

            For Each mIteam As BFOEvents In New ArrayList(mCol.Values)
                mIteam.Delete(IsAccess)
                Me.Remove(mIteam)
            Next

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Function
End Class
