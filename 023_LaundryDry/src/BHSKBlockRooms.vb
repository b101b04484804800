' Stores a room block or unblock record, loads it back from the database, shows it in a dialog and
' in list views, and offers shared helpers that query block counts and tables. Load, LoadBySoPhong
' and LoadByRoomID each run a stored procedure and pass the reader to GetObject, which fills the
' fields from a fixed column order and then loads the Room, TinhTrang and NguoiDung child objects
' over the same connection. Save and Delete use SqlClient on DBWork, and their IsAccess overloads
' use OleDb on ACCWork; an ID of 0 marks an object that has no stored row yet. Errors are shown in
' a message box instead of being thrown, and the method then returns False, 0, -1 or Nothing. The
' Show methods hand this object to frmBlockRooms and return True only when the dialog closes with
' OK.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports BLData60
Imports BLFOPhong05
Imports BNH_SECURYTY05
Imports BSHotelSercurity


Public Class BHSKBlockRooms
    Inherits BNHBaseDataClass
    ''' <summary>
    ''' Shared by all instances and raised by one in each constructor; each object copies the new
    ''' value into mvarCountMe, so the first object created reports Count 1 and the second reports
    ''' 2.
    ''' </summary>
    Private Shared mvarCount As Integer

    Public Enum TypeStatus
        Block = 0
        UnBlock = 1
    End Enum

    Private mvarCountMe As Integer
    Public ReadOnly Property Count() As Integer
        Get
            Count = mvarCountMe
        End Get
    End Property

#Region " Declare public variables"

    ''' <summary>
    ''' True by default, so the SqlClient Save writes an action record after each commit unless a
    ''' caller sets this to False first.
    ''' </summary>
    Private mvarIsSpyAction As Boolean = True
    Public Property IsSpyAction() As Boolean
        Get
            IsSpyAction = mvarIsSpyAction
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSpyAction = Value
        End Set
    End Property
#End Region

#Region " Declare private variables"

    Private mvarReportFileName As String
    Private mvarID As Integer 'local copy
    Private mvarParent As Integer 'local copy
    ''' <summary>
    ''' The child objects are created with each instance; GetObject sets only their IDs and then
    ''' calls their Load, and Save sends only their IDs.
    ''' </summary>
    Private mvarRoom As New BFOPhong
    ''' <summary>
    ''' The three dates start at ZENLETEC_MIN_DATE, which is also the value GetObject uses when a
    ''' date column is NULL.
    ''' </summary>
    Private mvarNgayThang As Date = ZENLETEC_MIN_DATE
    Private mvarDateFrom As Date = ZENLETEC_MIN_DATE
    Private mvarDateTo As Date = ZENLETEC_MIN_DATE
    Private mvarTinhTrang As New BLIndex(TABLE_TinhTrang)
    Private mvarRemark As String = ""
    Private mvarNguoiDung As New BSNguoiDung
    Private mvarCapDo As Integer 'local copy
    Private mvarTGTN As Date = ZENLETEC_MIN_DATE
    Private mvarFlagType As Integer 'Local copy
    Private mvarStatus As TypeStatus 'Local copy
    Private mvarOnlyReservation As Boolean 'Local copy

#End Region

#Region " Public properties"

    Public Property ReportFileName() As String
        Get
            ReportFileName = mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property

    ''' <summary>
    ''' Gives list-view text for the two enum members; any other stored status matches neither case,
    ''' so the property returns Nothing.
    ''' </summary>
    Public ReadOnly Property StatusShow() As String
        Get
            Select Case mvarStatus
                Case TypeStatus.Block
                    Return "Blocked"
                Case TypeStatus.UnBlock
                    Return "Un Block"
            End Select
        End Get
    End Property

    Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property
    Property Parent() As Integer
        Get
            Parent = mvarParent
        End Get
        Set(ByVal Value As Integer)
            mvarParent = Value
        End Set
    End Property
    Property Room() As BFOPhong
        Get
            Room = mvarRoom
        End Get
        Set(ByVal Value As BFOPhong)
            mvarRoom = Value
        End Set
    End Property
    Property NgayThang() As Date
        Get
            NgayThang = mvarNgayThang
        End Get
        Set(ByVal Value As Date)
            mvarNgayThang = Value
        End Set
    End Property
    Property DateFrom() As Date
        Get
            DateFrom = mvarDateFrom
        End Get
        Set(ByVal Value As Date)
            mvarDateFrom = Value
        End Set
    End Property
    Property DateTo() As Date
        Get
            DateTo = mvarDateTo
        End Get
        Set(ByVal Value As Date)
            mvarDateTo = Value
        End Set
    End Property
    Property TinhTrang() As BLIndex
        Get
            TinhTrang = mvarTinhTrang
        End Get
        Set(ByVal Value As BLIndex)
            mvarTinhTrang = Value
        End Set
    End Property
    Property Remark() As String
        Get
            Remark = mvarRemark
        End Get
        Set(ByVal Value As String)
            mvarRemark = Value
        End Set
    End Property
    Property NguoiDung() As BSNguoiDung
        Get
            NguoiDung = mvarNguoiDung
        End Get
        Set(ByVal Value As BSNguoiDung)
            mvarNguoiDung = Value
        End Set
    End Property
    Property CapDo() As Integer
        Get
            CapDo = mvarCapDo
        End Get
        Set(ByVal Value As Integer)
            mvarCapDo = Value
        End Set
    End Property
    Property TGTN() As Date
        Get
            TGTN = mvarTGTN
        End Get
        Set(ByVal Value As Date)
            mvarTGTN = Value
        End Set
    End Property
    Property FlagType() As Integer
        Get
            FlagType = mvarFlagType
        End Get
        Set(ByVal Value As Integer)
            mvarFlagType = Value
        End Set
    End Property
    Property Status() As TypeStatus
        Get
            Status = mvarStatus
        End Get
        Set(ByVal Value As TypeStatus)
            mvarStatus = Value
        End Set
    End Property
    Property OnlyReservation() As Boolean
        Get
            OnlyReservation = mvarOnlyReservation
        End Get
        Set(ByVal Value As Boolean)
            mvarOnlyReservation = Value
        End Set
    End Property

#End Region

#Region " Public Methods"

    ''' <summary>
    ''' The form gets this object, both collections and the optional user before PrepareControls,
    ''' ShowObject and SetStatusControls run, so those calls can read them. The function returns
    ''' True only when the dialog closes with OK; a cancel leaves the default False.
    ''' </summary>
    Public Overridable Function Show(ByRef mColRoom As BFOColPhong, _
                                         ByRef mColTinhTrang As BLColIndex, _
                                             Optional ByRef frmCaption As String = "", _
                                             Optional ByRef mObjLogin As BSNguoiDung = Nothing) As Boolean
        Dim myForm As frmBlockRooms = New frmBlockRooms
        Try
            With myForm
                ' A blank or whitespace-only caption keeps the form's own title.
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                .mObject = Me
                .ColPhong = mColRoom
                .ColTinhTrang = mColTinhTrang
                If Not mObjLogin Is Nothing Then .UserLogin = mObjLogin
                .PrepareControls()
                .ShowObject()
                .SetStatusControls()
                .ShowDialog()
                ' DialogResult is read before Dispose, which frees the form and its controls.
                If .DialogResult = DialogResult.OK Then Show = True
                .Dispose()
            End With
            myForm = Nothing
        Catch ex As Exception
            ' Any exception during setup or display is reported here and the function returns
            ' False, the same result as a cancel.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Runs the same setup steps as Show, then disables the condition combo and room text box so
    ''' the user cannot change the room or its condition in this dialog.
    ''' </summary>
    Public Overridable Function ShowUnBlock(ByRef mColRoom As BFOColPhong, _
                                         ByRef mColTinhTrang As BLColIndex, _
                                             Optional ByRef frmCaption As String = "", _
                                             Optional ByRef mObjLogin As BSNguoiDung = Nothing) As Boolean
        Dim myForm As frmBlockRooms = New frmBlockRooms
        Try
            With myForm
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                .mObject = Me
                .ColPhong = mColRoom
                .ColTinhTrang = mColTinhTrang
                If Not mObjLogin Is Nothing Then .UserLogin = mObjLogin
                .PrepareControls()
                .ShowObject()
                .SetStatusControls()

                ' These lines run after SetStatusControls, so they set the final enabled state of
                ' the two controls before the dialog opens.
                .cboTinhTrang.Enabled = False
                .txtRoom.Enabled = False
                .ShowDialog()
                If .DialogResult = DialogResult.OK Then ShowUnBlock = True
                .Dispose()
            End With
            myForm = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Like Show, but also passes mObjRms to the form as mObjPhongNgamDinh. When mObjRms is given,
    ''' the room number and the "Out of Order" condition are filled in before the dialog opens.
    ''' </summary>
    Public Overridable Function ShowFromPlan(ByRef mColRoom As BFOColPhong, _
                                             ByRef mColTinhTrang As BLColIndex, _
                                             ByRef mObjRms As BFOPhongMini, _
                                             Optional ByRef frmCaption As String = "", _
                                             Optional ByRef mObjLogin As BSNguoiDung = Nothing) As Boolean
        Dim myForm As frmBlockRooms = New frmBlockRooms
        Try
            With myForm
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                .mObject = Me
                .mObjPhongNgamDinh = mObjRms
                .ColPhong = mColRoom
                .ColTinhTrang = mColTinhTrang
                If Not mObjLogin Is Nothing Then .UserLogin = mObjLogin
                .PrepareControls()
                .ShowObject()
                .SetStatusControls()

                If Not mObjRms Is Nothing Then
                    .txtRoom.Text = mObjRms.So
                    ' FindStringExact returns -1 when the combo has no exact "Out of Order" entry,
                    ' and a SelectedIndex of -1 leaves the combo with nothing selected.
                    .cboTinhTrang.SelectedIndex = .cboTinhTrang.FindStringExact("Out of Order")
                End If

                .ShowDialog()
                If .DialogResult = DialogResult.OK Then ShowFromPlan = True
                .Dispose()
            End With
            myForm = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Reads at most one row. The column positions must match what every calling procedure returns:
    ''' ID, Parent, room ID, NgayThang, DateFrom, DateTo, TinhTrang ID, Remark, NguoiDung ID, CapDo,
    ''' TGTN, FlagType, Status and OnlyReservation. When there is no row the fields keep their
    ''' earlier values, the child objects still load, and the result is still True.
    ''' </summary>
    Private Function GetObject(ByRef myReader As SqlDataReader, Optional ByVal IsLoadChildObject As Boolean = True) As Boolean
        Try
            If myReader.Read Then
                ' IIf evaluates both arguments, so GetValue also runs for a NULL column and
                ' returns DBNull. That is harmless because IIf then returns the default. The
                ' Object result is converted implicitly to the field's type.
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarRoom.ID = IIf(myReader.IsDBNull(2), 0, myReader.GetValue(2))
                mvarNgayThang = IIf(myReader.IsDBNull(3), ZENLETEC_MIN_DATE, myReader.GetValue(3))
                mvarDateFrom = IIf(myReader.IsDBNull(4), ZENLETEC_MIN_DATE, myReader.GetValue(4))
                mvarDateTo = IIf(myReader.IsDBNull(5), ZENLETEC_MIN_DATE, myReader.GetValue(5))
                mvarTinhTrang.ID = IIf(myReader.IsDBNull(6), 0, myReader.GetValue(6))
                mvarRemark = IIf(myReader.IsDBNull(7), "", myReader.GetValue(7))
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8))
                mvarCapDo = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarTGTN = IIf(myReader.IsDBNull(10), ZENLETEC_MIN_DATE, myReader.GetValue(10))
                mvarFlagType = IIf(myReader.IsDBNull(11), 0, myReader.GetValue(11))
                ' The integer column maps onto TypeStatus, so 0 gives Block and 1 gives UnBlock.
                mvarStatus = IIf(myReader.IsDBNull(12), 0, myReader.GetValue(12))
                mvarOnlyReservation = IIf(myReader.IsDBNull(13), False, myReader.GetValue(13))
            End If
            ' The reader is closed before the child loads because they run commands on the same
            ' DBWork connection, which cannot run a command while a reader is still open on it
            ' unless multiple active result sets are enabled.
            myReader.Close()
            ' Each child gets this object's DBWork and DataIOMethod before its Load, which uses
            ' the ID set from the row above. All callers in this class use the default True.
            If IsLoadChildObject Then
                'Aplly DBWork and IOMethod for child object
                mvarRoom.DBWork = DBWork
                mvarRoom.DataIOMethod = DataIOMethod
                mvarRoom.Load()
                mvarTinhTrang.DBWork = DBWork
                mvarTinhTrang.DataIOMethod = DataIOMethod
                mvarTinhTrang.Load()
                mvarNguoiDung.DBWork = DBWork
                mvarNguoiDung.DataIOMethod = DataIOMethod
                mvarNguoiDung.Load()
            End If

            Return True
        Catch ex As Exception
            If Not myReader.IsClosed Then myReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Needs ID set and DBWork open. Returns True even when no row matched, because GetObject
    ''' returns True then too.
    ''' </summary>
    Public Overrides Function Load() As Boolean
        Dim myCommand As New SqlCommand
        Try
            ' The procedure name comes from TableName, so an object made with the default
            ' constructor calls DATA_HSKBlockRooms_Load, and one made with New(Table) calls Table
            ' & "_Load".
            Dim mySQL As String = TableName & "_Load"
            myCommand.CommandText = mySQL
            myCommand.Connection = DBWork
            myCommand.Parameters.Add("@mvarID", mvarID)
            myCommand.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlDataReader
            myReader = myCommand.ExecuteReader
            If Not GetObject(myReader) Then Return False
            myReader = Nothing
            myCommand = Nothing
            Return True
        Catch ex As Exception
            ' After the message the function returns its default, False.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Looks up the record by room ID, date and status through DATA_HSKP_GetStatus and fills this
    ''' object from the first row. An exception is caught without a message and the result is False.
    ''' A missing row still gives True, and the fields keep their earlier values.
    ''' </summary>
    Public Function LoadBySoPhong(ByVal nStatus As TypeStatus, ByVal NgayThang As Date, ByVal nRoomID As Integer) As Boolean
        Dim myCommand As New SqlCommand
        Try
            Dim mySQL As String = "DATA_HSKP_GetStatus"
            myCommand.CommandText = mySQL
            myCommand.Connection = DBWork
            myCommand.Parameters.Add("@mvarRoomID", nRoomID)
            myCommand.Parameters.Add("@mvarNgayThang", NgayThang)
            myCommand.Parameters.Add("@mvarStatus", nStatus)
            myCommand.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlDataReader
            myReader = myCommand.ExecuteReader
            If Not GetObject(myReader) Then Return False
            myReader = Nothing
            myCommand = Nothing
            Return True
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Runs DATA_HSKBlockRooms_CheckExist for a room, a date range and a status. A True result
    ''' alone does not show that a row was found, because with no row every field, ID included,
    ''' keeps its earlier value. An exception shows a message and returns False.
    ''' </summary>
    Public Function LoadByRoomID(ByVal nStatus As TypeStatus, ByVal dFrom As Date, ByVal dTo As Date, ByVal nRoomID As Integer) As Boolean
        Dim myCommand As New SqlCommand
        Try
            Dim mySQL As String = "DATA_HSKBlockRooms_CheckExist"
            myCommand.CommandText = mySQL
            myCommand.Connection = DBWork
            myCommand.Parameters.Add("@mvarRoomID", nRoomID)
            myCommand.Parameters.Add("@mvarFromDate", dFrom)
            myCommand.Parameters.Add("@mvarToDate", dTo)
            myCommand.Parameters.Add("@mvarStatus", nStatus)
            myCommand.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlDataReader
            myReader = myCommand.ExecuteReader
            If Not GetObject(myReader) Then Return False
            myReader = Nothing
            myCommand = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    Public Overrides Function Save() As Boolean
        Dim myCommand As SqlCommand = New SqlCommand
        Dim myTrans As SqlTransaction
        ' bUpdate keeps which branch was taken, because mvarID is overwritten with the new ID
        ' after an insert. The action record later picks its ActionID from bUpdate, not from the
        ' ID.
        Dim bUpdate As Boolean
        If mvarID = 0 Then
            myCommand.CommandText = TableName + "_Insert"
            myCommand.Parameters.Add("@mvarID", mvarID)
            myCommand.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            bUpdate = True
            myCommand.Parameters.Add("@mvarID", mvarID)
            myCommand.CommandText = TableName & "_Update"
        End If
        myCommand.Connection = DBWork
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.Add("@mvarParent", mvarParent)
        myCommand.Parameters.Add("@mvarRoom", mvarRoom.ID)
        myCommand.Parameters.Add("@mvarNgayThang", mvarNgayThang)
        myCommand.Parameters.Add("@mvarDateFrom", mvarDateFrom)
        myCommand.Parameters.Add("@mvarDateTo", mvarDateTo)
        myCommand.Parameters.Add("@mvarTinhTrang", mvarTinhTrang.ID)
        myCommand.Parameters.Add("@mvarRemark", mvarRemark)
        myCommand.Parameters.Add("@mvarNguoiDung", mvarNguoiDung.ID)
        myCommand.Parameters.Add("@mvarCapDo", mvarCapDo)
        ' mvarTGTN is passed to GetServeDate with DBWork before it is added as a parameter, so any
        ' value that call places in it is the value that gets saved.
        BSHSubFunctions.GetServeDate(mvarTGTN, DBWork)
        myCommand.Parameters.Add("@mvarTGTN", mvarTGTN)
        myCommand.Parameters.Add("@mvarFlagType", mvarFlagType)
        myCommand.Parameters.Add("@mvarStatus", mvarStatus)
        myCommand.Parameters.Add("@mvarOnlyReservation", mvarOnlyReservation)
        Try
            ' The transaction covers only the insert or update. It is committed before the action
            ' record is written, so the action record is not part of it.
            myTrans = DBWork.BeginTransaction
            myCommand.Transaction = myTrans
            myCommand.ExecuteNonQuery()
            ' The output parameter carries the new key; for example, if the procedure returns 57,
            ' ID becomes 57 and the action record's ObjectID is 57 too.
            If mvarID = 0 Then mvarID = myCommand.Parameters("@mvarID").Value
            myTrans.Commit()
            ' The action record uses the same connection, logs the user as Parent and this row as
            ' ObjectID, and uses ActionID 4 after an update, 1 after an insert and TableID 88. Its
            ' date comes from GetServeDate.
            If IsSpyAction Then
                Dim mSpy As New BSHotelSercurity.BSTheoDoiHanhDong
                mSpy.DBWork = DBWork
                mSpy.DataIOMethod = DataIOMethod
                mSpy.Parent = mvarNguoiDung
                mSpy.ObjectID = mvarID
                If bUpdate Then
                    mSpy.ActionID = 4
                Else
                    mSpy.ActionID = 1
                End If
                mSpy.TableID = 88
                With mSpy
                    BSHSubFunctions.GetServeDate(.NgayThang, DBWork)
                End With
                mSpy.Save()
                mSpy = Nothing
            End If
            Return True
        Catch ex As Exception
            ' After Commit, a SqlTransaction's Connection is Nothing, so an error raised while
            ' writing the action record skips Rollback and leaves the committed row in place.
            If myTrans IsNot Nothing AndAlso myTrans.Connection IsNot Nothing Then myTrans.Rollback()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        myCommand = Nothing
    End Function

    ''' <summary>
    ''' Builds a new object with the same field values but an ID of 0, so saving it inserts a new
    ''' row. Room is a new BFOPhong. NguoiDung and TinhTrang are the same instances as in the
    ''' original, so a change to either one shows through both objects.
    ''' </summary>
    Public Function Clone() As BHSKBlockRooms
        Try
            Dim mObj As New BHSKBlockRooms
            mObj.CapDo = mvarCapDo
            mObj.DateFrom = mvarDateFrom
            mObj.DateTo = mvarDateTo
            mObj.FlagType = mvarFlagType
            mObj.NgayThang = mvarNgayThang
            mObj.NguoiDung = mvarNguoiDung
            mObj.OnlyReservation = mvarOnlyReservation
            mObj.Parent = mvarParent
            mObj.Remark = mvarRemark
            mObj.Room = New BFOPhong
            mObj.Status = mvarStatus
            mObj.TinhTrang = mvarTinhTrang

            Return mObj
        Catch ex As Exception
            ' On an exception the message is shown and the function returns Nothing.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    ''' <summary>
    ''' The OleDb save uses ACCWork with no transaction and no action record, and sends TGTN as it
    ''' is without asking the server for the date. OleDb binds stored-procedure parameters by
    ''' position, not by name, so the order of the Add calls must match the procedure. Update puts
    ''' ID first, and Insert omits it.
    ''' </summary>
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As OleDbCommand = New OleDbCommand
        If mvarID = 0 Then
            myCommand.CommandText = TableName & "_Insert"
        Else
            myCommand.Parameters.Add("@mvarID", mvarID)
            myCommand.CommandText = TableName & "_Update"
        End If
        myCommand.Connection = ACCWork
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.Add("@mvarParent", mvarParent)
        myCommand.Parameters.Add("@mvarRoom", mvarRoom.ID)
        myCommand.Parameters.Add("@mvarNgayThang", mvarNgayThang)
        myCommand.Parameters.Add("@mvarDateFrom", mvarDateFrom)
        myCommand.Parameters.Add("@mvarDateTo", mvarDateTo)
        myCommand.Parameters.Add("@mvarTinhTrang", mvarTinhTrang.ID)
        myCommand.Parameters.Add("@mvarRemark", mvarRemark)
        myCommand.Parameters.Add("@mvarNguoiDung", mvarNguoiDung.ID)
        myCommand.Parameters.Add("@mvarCapDo", mvarCapDo)
        myCommand.Parameters.Add("@mvarTGTN", mvarTGTN)
        myCommand.Parameters.Add("@mvarFlagType", mvarFlagType)
        myCommand.Parameters.Add("@mvarStatus", mvarStatus)
        myCommand.Parameters.Add("@mvarOnlyReservation", mvarOnlyReservation)

        Try
            ' After an insert, the new key is read separately because the insert command has no
            ' output parameter.
            myCommand.ExecuteNonQuery()
            If mvarID = 0 Then
                Dim mySQL As OleDbCommand = New OleDbCommand
                mySQL.Connection = ACCWork
                ' @@IDENTITY returns the last identity value made on this connection, so it must
                ' run on ACCWork straight after the insert, with nothing else inserting on that
                ' connection in between.
                mySQL.CommandText = "SELECT @@IDENTITY "
                Try
                    mvarID = mySQL.ExecuteScalar()
                    mySQL = Nothing
                Catch ex As Exception
                    mySQL = Nothing
                    ' A failure to read the new ID is reported, the method returns False and ID
                    ' stays 0.
                    MessageBox.Show(ex.Message.ToString & "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End Try
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        myCommand = Nothing
    End Function


    ''' <summary>
    ''' Each constructor raises the shared count. The default constructor makes every procedure name
    ''' start with DATA_HSKBlockRooms.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        mvarCount += 1
        mvarCountMe = mvarCount
        'Set internal tablename
        TableName = "DATA_HSKBlockRooms"
    End Sub
    ''' <summary>
    ''' TableName is first set to the default and then replaced by Table, so every procedure name
    ''' this object uses starts with the value passed in.
    ''' </summary>
    Sub New(ByVal Table As String)
        MyBase.New()
        mvarCount += 1
        mvarCountMe = mvarCount
        TableName = "DATA_HSKBlockRooms"
        'Set accessable tablename
        TableName = Table
    End Sub
    ''' <summary>
    ''' Given a ListView, this adds a new row. Items.Add creates the first subitem and the loop adds
    ''' one more per column, so six columns give seven subitems. Given a ListViewItem, it rewrites
    ''' that item, which must already have subitems up to index Columns.Count−1, at most 5;
    ''' otherwise the index error is shown and the result is False.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object) As Boolean
        Dim cLv As ListView
        Dim iCol As Integer
        Dim myList As ListViewItem
        Try
            If TypeOf Lv Is ListView Then
                cLv = CType(Lv, ListView)
                myList = cLv.Items.Add("")
                For iCol = 1 To cLv.Columns.Count
                    myList.SubItems.Add("")
                Next
            Else
                myList = CType(Lv, ListViewItem)
                cLv = myList.ListView
            End If
            With myList
                ' Tag holds this object, so code handling a selected row can get the record back
                ' from the item.
                .Tag = Me
                ' The layout depends on the column count. One to five columns add room, condition,
                ' from date, to date and remark in turn. Six or more columns show status and user in
                ' place of the remark. No columns leave the row blank. Dates become text in the
                ' current culture's format.
                Select Case cLv.Columns.Count
                    Case 1
                        .Text = mvarRoom.So.Trim
                    Case 2
                        .Text = mvarRoom.So.Trim
                        .SubItems(1).Text = mvarTinhTrang.Ten
                    Case 3
                        .Text = mvarRoom.So.Trim
                        .SubItems(1).Text = mvarTinhTrang.Ten
                        .SubItems(2).Text = mvarDateFrom
                    Case 4
                        .Text = mvarRoom.So.Trim
                        .SubItems(1).Text = mvarTinhTrang.Ten
                        .SubItems(2).Text = mvarDateFrom
                        .SubItems(3).Text = mvarDateTo
                    Case 5
                        .Text = mvarRoom.So.Trim
                        .SubItems(1).Text = mvarTinhTrang.Ten
                        .SubItems(2).Text = mvarDateFrom
                        .SubItems(3).Text = mvarDateTo
                        .SubItems(4).Text = mvarRemark
                    Case Is >= 6
                        .Text = mvarRoom.So.Trim
                        .SubItems(1).Text = mvarTinhTrang.Ten
                        .SubItems(2).Text = mvarDateFrom
                        .SubItems(3).Text = mvarDateTo
                        .SubItems(4).Text = StatusShow
                        .SubItems(5).Text = mvarNguoiDung.UserName
                End Select
            End With
            myList = Nothing
            cLv = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Same layout as the other overload, but it rewrites the existing item at index nPos instead
    ''' of adding one. An nPos outside the items raises an error that is shown, and the result is
    ''' False.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Dim cLv As ListView
        Dim myList As ListViewItem
        Try
            If TypeOf Lv Is ListView Then
                cLv = CType(Lv, ListView)
                myList = cLv.Items.Item(nPos)
            Else
                myList = CType(Lv, ListViewItem)
                cLv = myList.ListView
            End If
            With myList
                .Tag = Me
                Select Case cLv.Columns.Count
                    Case 1
                        .Text = mvarRoom.So.Trim
                    Case 2
                        .Text = mvarRoom.So.Trim
                        .SubItems(1).Text = mvarTinhTrang.Ten
                    Case 3
                        .Text = mvarRoom.So.Trim
                        .SubItems(1).Text = mvarTinhTrang.Ten
                        .SubItems(2).Text = mvarDateFrom
                    Case 4
                        .Text = mvarRoom.So.Trim
                        .SubItems(1).Text = mvarTinhTrang.Ten
                        .SubItems(2).Text = mvarDateFrom
                        .SubItems(3).Text = mvarDateTo
                    Case 5
                        .Text = mvarRoom.So.Trim
                        .SubItems(1).Text = mvarTinhTrang.Ten
                        .SubItems(2).Text = mvarDateFrom
                        .SubItems(3).Text = mvarDateTo
                        .SubItems(4).Text = mvarRemark
                    Case Is >= 6
                        .Text = mvarRoom.So.Trim
                        .SubItems(1).Text = mvarTinhTrang.Ten
                        .SubItems(2).Text = mvarDateFrom
                        .SubItems(3).Text = mvarDateTo
                        .SubItems(4).Text = StatusShow
                        .SubItems(5).Text = mvarNguoiDung.UserName
                End Select
            End With
            myList = Nothing
            cLv = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' MemberwiseClone makes a shallow copy, so the copy shares the Room, TinhTrang and NguoiDung
    ''' instances with this object. Its ID is set to 0 so that a save inserts a new row. The copy's
    ''' Count becomes the current shared count.
    ''' </summary>
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As BHSKBlockRooms
        Try
            Dim myObj As New BHSKBlockRooms
            myObj = CType(Me.MemberwiseClone(), BHSKBlockRooms)
            myObj.mvarCountMe = mvarCount
            myObj.ID = 0
            ' IsSave chooses whether to store the copy at once and IsAccess chooses the
            ' connection. The save result is not checked, and the copy is returned either way.
            If IsSave Then
                If Not IsAccess Then
                    myObj.Save()
                Else
                    myObj.Save( _
                    True)
                End If
            End If
            Return myObj
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Overrides Function Delete() As Boolean
        Dim myCommand As SqlCommand
        ' An object with ID 0 has no stored row, so the function returns True without running a
        ' command.
        If mvarID = 0 Then Return True
        myCommand = New SqlCommand
        myCommand.CommandText = TableName & "_Delete"
        myCommand.Connection = DBWork
        myCommand.CommandType = CommandType.StoredProcedure

        myCommand.Parameters.Add("@mvarID", mvarID)

        Try
            myCommand.ExecuteNonQuery()
            Return True

        Catch ex As Exception
            ' After the message the function returns its default, False.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        myCommand = Nothing
    End Function
    ''' <summary>
    ''' The OleDb counterpart of Delete on ACCWork. It follows the same ID 0 rule and returns False
    ''' after showing an error.
    ''' </summary>
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As OleDbCommand
        If mvarID = 0 Then Return True
        myCommand = New OleDbCommand
        myCommand.CommandText = TableName & "_Delete"
        myCommand.Connection = ACCWork
        myCommand.CommandType = CommandType.StoredProcedure

        myCommand.Parameters.Add("@mvarID", mvarID)

        Try
            myCommand.ExecuteNonQuery()
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        myCommand = Nothing
    End Function
    ''' <summary>
    ''' Rows are chosen by Parent. An object with Parent 0 returns True without deleting anything.
    ''' </summary>
    Public Function DeleteByParent() As Boolean
        Dim myCommand As SqlCommand
        If mvarParent = 0 Then Return True
        myCommand = New SqlCommand
        myCommand.CommandText = TableName & "_Delete_ByParent"
        myCommand.Connection = DBWork
        myCommand.CommandType = CommandType.StoredProcedure

        myCommand.Parameters.Add("@mvarParent", mvarParent)

        Try
            myCommand.ExecuteNonQuery()
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        myCommand = Nothing
    End Function
    ''' <summary>
    ''' The OleDb counterpart of DeleteByParent on ACCWork. It follows the same Parent 0 rule and
    ''' returns False on an error.
    ''' </summary>
    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As OleDbCommand
        If mvarParent = 0 Then Return True
        myCommand = New OleDbCommand
        myCommand.CommandText = TableName & "_Delete_ByParent"
        myCommand.Connection = ACCWork
        myCommand.CommandType = CommandType.StoredProcedure

        myCommand.Parameters.Add("@mvarParent", mvarParent)

        Try
            myCommand.ExecuteNonQuery()
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        myCommand = Nothing
    End Function

    ''' <summary>
    ''' Sets the status and the user ID on the row with ID nID, using the connection the caller
    ''' passes. There is no transaction and no action record. An error is shown and the result is
    ''' False.
    ''' </summary>
    Public Shared Function UpdateStatus(ByRef DBW As SqlConnection, ByVal nID As Integer, ByVal nStatus As TypeStatus, ByVal nIDNguoiDung As Integer) As Boolean
        Dim myCommand As SqlCommand
        myCommand = New SqlCommand
        myCommand.CommandText = "DATA_HSKBlockRooms_UpdateStatus"
        myCommand.Connection = DBW
        myCommand.CommandType = CommandType.StoredProcedure

        myCommand.Parameters.Add("@mvarID", nID)
        myCommand.Parameters.Add("@mvarNguoiDung", nIDNguoiDung)
        myCommand.Parameters.Add("@mvarStatus", nStatus)

        Try
            myCommand.ExecuteNonQuery()
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Update Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        myCommand = Nothing

    End Function
    ''' <summary>
    ''' Returns the scalar from DATA_HSKBlockRooms_GetOOOs for one date, with room type 0 passed
    ''' through unchanged when it is not given. A NULL result fails the Integer conversion, so that
    ''' case and any other error show a message and return 0.
    ''' </summary>
    Public Shared Function GetOOOs(ByRef DBW As SqlConnection, ByRef dNgayThang As Date, Optional ByVal nRoomType As Integer = 0) As Integer
        Dim myCommand As SqlCommand
        myCommand = New SqlCommand
        myCommand.CommandText = "DATA_HSKBlockRooms_GetOOOs"
        myCommand.Connection = DBW
        myCommand.CommandType = CommandType.StoredProcedure

        myCommand.Parameters.Add("@mvarNgayThang", dNgayThang)
        myCommand.Parameters.Add("@mvarRoomType", nRoomType)

        Try
            GetOOOs = myCommand.ExecuteScalar()
            Return GetOOOs

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Get OOOs", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        myCommand = Nothing

    End Function

    ''' <summary>
    ''' Same pattern as GetOOOs but calls DATA_HSKBlockRooms_GetOOSs. It returns 0 after showing an
    ''' error.
    ''' </summary>
    Public Shared Function GetOOSs(ByRef DBW As SqlConnection, ByRef dNgayThang As Date, Optional ByVal nRoomType As Integer = 0) As Integer
        Dim myCommand As SqlCommand
        myCommand = New SqlCommand
        myCommand.CommandText = "DATA_HSKBlockRooms_GetOOSs"
        myCommand.Connection = DBW
        myCommand.CommandType = CommandType.StoredProcedure

        myCommand.Parameters.Add("@mvarNgayThang", dNgayThang)
        myCommand.Parameters.Add("@mvarRoomType", nRoomType)

        Try
            GetOOSs = myCommand.ExecuteScalar()
            Return GetOOSs

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Get OOSs", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        myCommand = Nothing

    End Function

    ''' <summary>
    ''' Same pattern but calls DATA_HSKBlockRooms_GetOOOs_OOSs. It returns 0 after showing an error.
    ''' </summary>
    Public Shared Function GetOOOsOOSs(ByRef DBW As SqlConnection, ByRef dNgayThang As Date, Optional ByVal nRoomType As Integer = 0) As Integer
        Dim myCommand As SqlCommand
        myCommand = New SqlCommand
        myCommand.CommandText = "DATA_HSKBlockRooms_GetOOOs_OOSs"
        myCommand.Connection = DBW
        myCommand.CommandType = CommandType.StoredProcedure

        myCommand.Parameters.Add("@mvarNgayThang", dNgayThang)
        myCommand.Parameters.Add("@mvarRoomType", nRoomType)

        Try
            GetOOOsOOSs = myCommand.ExecuteScalar()
            Return GetOOOsOOSs

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Get OOO and OOS", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        myCommand = Nothing

    End Function

    ''' <summary>
    ''' Fills a DataTable from DATA_HSKBlockRooms_GetOOOAndOOSBySoPhong_retTable for a date range
    ''' and a room number. The adapter opens and closes DBW itself if it is closed. On an error
    ''' tblCTBQ is never assigned, so the function returns Nothing.
    ''' </summary>
    Public Shared Function GetOOOsOOSs_DurationDay(ByRef DBW As SqlConnection, ByVal dNgayDau As Date, ByRef dNgayCuoi As Date, ByVal sSoPhong As String) As DataTable

        Dim tblCTBQ As DataTable
        Try
            Dim mySql As String
            Dim myCommand As New SqlClient.SqlCommand
            Dim myAdapter As New SqlClient.SqlDataAdapter
            Dim myTablef As New DataTable

            mySql = "DATA_HSKBlockRooms_GetOOOAndOOSBySoPhong_retTable"
            myCommand.CommandText = mySql
            myCommand.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            myCommand.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            myCommand.Parameters.AddWithValue("@mvarSoPhong", sSoPhong)
            myCommand.CommandType = CommandType.StoredProcedure
            myCommand.Connection = DBW
            myAdapter.SelectCommand = myCommand
            myAdapter.Fill(myTablef)

            tblCTBQ = myTablef

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Get OOO_OOS Duration Day", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return tblCTBQ

    End Function

    ''' <summary>
    ''' Passing a String as the third argument selects this overload rather than the one with the
    ''' optional room type. A scalar of 3 returns 3, while 0, DBNull and an empty result (Nothing
    ''' converts to 0) all return 1, and an exception returns -1. So this overload never returns 0.
    ''' </summary>
    Public Shared Function GetOOOsOOSs(ByRef DBW As SqlConnection, ByRef dNgayThang As Date, ByRef sSoShong As String) As Integer
        Dim myCommand As SqlCommand
        myCommand = New SqlCommand
        myCommand.CommandText = "DATA_HSKBlockRooms_GetOOOAndOOSBySoPhong"
        myCommand.Connection = DBW
        myCommand.CommandType = CommandType.StoredProcedure

        myCommand.Parameters.Add("@mvarNgayThang", dNgayThang)
        myCommand.Parameters.Add("@mvarSoPhong", sSoShong)

        Try

            Dim v As Object = myCommand.ExecuteScalar()
            If Not IsDBNull(v) Then
                GetOOOsOOSs = v
                If GetOOOsOOSs = 0 Then
                    GetOOOsOOSs = 1
                End If
            Else
                GetOOOsOOSs = 1
            End If
        Catch ex As Exception
            GetOOOsOOSs = -1
            MessageBox.Show(ex.Message.ToString, "Get OOO and OOS", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        myCommand = Nothing
    End Function

#End Region

End Class
