' Maps one row of a rate-code detail table, holding a room type, a rate, a benefit text and two
' user/time stamps, to a business object that loads, saves and deletes itself through stored
' procedures named from TableName. Each operation has a SqlClient path over DBWork and an OleDb
' path over ACCWork, chosen by the overload that takes IsAccess. Both Load paths and
' LoadByRoomTypeCode fill the fields through a private GetObject that reads one row, closes the
' reader and then loads the two BSNguoiDung objects. Errors are shown in a message box instead of
' being thrown, so callers see only the Boolean result. A successful SQL Save can also write a
' BSTheoDoiHanhDong audit record.
Imports System.Windows.Forms
Imports BLData60.BNHBaseDataClass
Imports BNH_SECURYTY05
Imports BSHotelSercurity
Imports BSHotelSercurity.BSHSubFunctions
Imports BLFOPhong05


Public Class BFORateCodeDetails
    Inherits BLData60.BNHBaseDataClass
    ''' <summary>
    ''' Shared by every instance and raised once per constructor call, so it counts the objects
    ''' created in the process.
    ''' </summary>
    Shared mvarCount As Integer
    'local variable(s) to hold property value(s)
    Private mvarCountMe As Integer 'local copy
    ''' <summary>
    ''' Returns the value of the shared counter taken when this instance was built, e.g. the third
    ''' object created reports 3.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            Count = mvarCountMe
        End Get
    End Property
    ''' <summary>
    ''' Defaults to True; while True, a successful SQL Save writes an audit record, and the OleDb
    ''' Save never reads it.
    ''' </summary>
    Public Property IsSpyAction() As Boolean 'local copy
        Get
            IsSpyAction = mvarIsSpyAction
        End Get
        Set(ByVal value As Boolean)
            mvarIsSpyAction = value
        End Set
    End Property
    Private mvarIsSpyAction As Boolean = True 'local copy
    Public Property ReportFileName() As String 'local copy
        Get
            ReportFileName = mvarReportFileName
        End Get
        Set(ByVal value As String)
            mvarReportFileName = value
        End Set
    End Property
    Private mvarReportFileName As String 'local copy
    ''' <summary>
    ''' Built on first access with DBWork. It is loaded from RoomTypeCode only while its ID is 0, so
    ''' once a load gives a non-zero ID, later changes to RoomTypeCode do not refresh it.
    ''' </summary>
    Public ReadOnly Property RoomType() As BFORoomType
        Get
            If mvarRoomType Is Nothing Then
                mvarRoomType = New BFORoomType
                mvarRoomType.DBWork = DBWork
            End If
            ' A code of 0, or a load that leaves ID at 0, makes every later access set the ID and
            ' call Load again.
            If mvarRoomType.ID = 0 Then
                mvarRoomType.DBWork = DBWork
                mvarRoomType.ID = mvarRoomTypeCode
                mvarRoomType.Load()
            End If
            RoomType = mvarRoomType
        End Get
    End Property
    Private mvarRoomType As BFORoomType
    ''' <summary>
    ''' Zero means the row is not stored yet: Save then inserts instead of updating, and Delete
    ''' returns True without touching the database.
    ''' </summary>
    Public Property ID() As Integer 'local copy
        Get
            ID = mvarID
        End Get
        Set(ByVal value As Integer)
            mvarID = value
        End Set
    End Property
    Private mvarID As Integer 'local copy
    ''' <summary>
    ''' The grouping key that DeleteByParent sends; it is written on every save but is not used by
    ''' Load.
    ''' </summary>
    Public Property Parent() As Integer 'local copy
        Get
            Parent = mvarParent
        End Get
        Set(ByVal value As Integer)
            mvarParent = value
        End Set
    End Property
    Private mvarParent As Integer 'local copy
    Public Property RoomTypeCode() As Integer 'local copy
        Get
            RoomTypeCode = mvarRoomTypeCode
        End Get
        Set(ByVal value As Integer)
            mvarRoomTypeCode = value
        End Set
    End Property
    Private mvarRoomTypeCode As Integer 'local copy
    Public Property Rate() As Double 'local copy
        Get
            Rate = mvarRate
        End Get
        Set(ByVal value As Double)
            mvarRate = value
        End Set
    End Property
    Private mvarRate As Double 'local copy
    Public Property Benefit() As String 'local copy
        Get
            Benefit = mvarBenefit
        End Get
        Set(ByVal value As String)
            mvarBenefit = value
        End Set
    End Property
    Private mvarBenefit As String = "" 'local copy
    Public Property NguoiDung() As BSNguoiDung 'local copy
        Get
            NguoiDung = mvarNguoiDung
        End Get
        Set(ByVal value As BSNguoiDung)
            mvarNguoiDung = value
        End Set
    End Property
    Private mvarNguoiDung As New BSNguoiDung 'local copy
    Public Property CapDo() As Integer 'local copy
        Get
            CapDo = mvarCapDo
        End Get
        Set(ByVal value As Integer)
            mvarCapDo = value
        End Set
    End Property
    Private mvarCapDo As Integer 'local copy
    Public Property TGTN() As Date 'local copy
        Get
            TGTN = mvarTGTN
        End Get
        Set(ByVal value As Date)
            mvarTGTN = value
        End Set
    End Property
    ''' <summary>
    ''' Starts at BNH_MIN_DATE, the same value GetObject stores when the column is null.
    ''' </summary>
    Private mvarTGTN As Date = BNH_MIN_DATE 'local copy
    Public Property NguoiDung2() As BSNguoiDung 'local copy
        Get
            NguoiDung2 = mvarNguoiDung2
        End Get
        Set(ByVal value As BSNguoiDung)
            mvarNguoiDung2 = value
        End Set
    End Property
    Private mvarNguoiDung2 As New BSNguoiDung 'local copy
    Public Property TGTN2() As Date 'local copy
        Get
            TGTN2 = mvarTGTN2
        End Get
        Set(ByVal value As Date)
            mvarTGTN2 = value
        End Set
    End Property
    Private mvarTGTN2 As Date = BNH_MIN_DATE 'local copy
    Public Property GhiChu() As String 'local copy
        Get
            GhiChu = mvarGhiChu
        End Get
        Set(ByVal value As String)
            mvarGhiChu = value
        End Set
    End Property
    Private mvarGhiChu As String = "" 'local copy
    ''' <summary>
    ''' OleDb counterpart of the SqlClient reader method; it differs only in loading the users
    ''' through ACCWork with Load(True). The IsAccess argument is not read.
    ''' </summary>
    Private Function GetObject(ByRef myReader As OleDb.OleDbDataReader, ByRef IsAccess As Boolean) As Boolean
        Try
            If myReader.Read Then
                ' Columns are read by position 0 to 10, so the _Load procedures must return ID,
                ' Parent, RoomTypeCode, Rate, Benefit, user, CapDo, TGTN, second user, TGTN2 and
                ' GhiChu in that order. Nulls become 0, "" or BNH_MIN_DATE.
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarRoomTypeCode = IIf(myReader.IsDBNull(2), 0, myReader.GetValue(2))
                mvarRate = IIf(myReader.IsDBNull(3), 0, myReader.GetValue(3))
                mvarBenefit = IIf(myReader.IsDBNull(4), "", myReader.GetValue(4))
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(5), 0, myReader.GetValue(5))
                mvarCapDo = IIf(myReader.IsDBNull(6), 0, myReader.GetValue(6))
                mvarTGTN = IIf(myReader.IsDBNull(7), BNH_MIN_DATE, myReader.GetValue(7))
                mvarNguoiDung2.ID = IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8))
                mvarTGTN2 = IIf(myReader.IsDBNull(9), BNH_MIN_DATE, myReader.GetValue(9))
                mvarGhiChu = IIf(myReader.IsDBNull(10), "", myReader.GetValue(10))
            End If
            ' With no row, the fields keep their previous values and the users are reloaded from
            ' whatever IDs they already held.
            myReader.Close()
            mvarNguoiDung.ACCWork = ACCWork
            mvarNguoiDung.DataIOMethod = DataIOMethod
            mvarNguoiDung.Load(True)
            mvarNguoiDung2.ACCWork = ACCWork
            mvarNguoiDung2.DataIOMethod = DataIOMethod
            mvarNguoiDung2.Load(True)
            GetObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Fills the fields from the first row only and returns True. Any exception is shown and leaves
    ''' the default False, which the callers turn into a False result.
    ''' </summary>
    Private Function GetObject(ByRef myReader As SqlClient.SqlDataReader) As Boolean
        Try
            If myReader.Read Then
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarRoomTypeCode = IIf(myReader.IsDBNull(2), 0, myReader.GetValue(2))
                mvarRate = IIf(myReader.IsDBNull(3), 0, myReader.GetValue(3))
                mvarBenefit = IIf(myReader.IsDBNull(4), "", myReader.GetValue(4))
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(5), 0, myReader.GetValue(5))
                mvarCapDo = IIf(myReader.IsDBNull(6), 0, myReader.GetValue(6))
                mvarTGTN = IIf(myReader.IsDBNull(7), BNH_MIN_DATE, myReader.GetValue(7))
                mvarNguoiDung2.ID = IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8))
                mvarTGTN2 = IIf(myReader.IsDBNull(9), BNH_MIN_DATE, myReader.GetValue(9))
                mvarGhiChu = IIf(myReader.IsDBNull(10), "", myReader.GetValue(10))
            End If
            ' The users are loaded over the same DBWork connection, and a SqlConnection without
            ' multiple active result sets cannot run a command while this reader is still open.
            myReader.Close()
            mvarNguoiDung.DBWork = DBWork
            mvarNguoiDung.DataIOMethod = DataIOMethod
            mvarNguoiDung.Load()
            mvarNguoiDung2.DBWork = DBWork
            mvarNguoiDung2.DataIOMethod = DataIOMethod
            mvarNguoiDung2.Load()
            GetObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Returns True even when the procedure returns no row, and False when GetObject fails.
    ''' </summary>
    Public Overrides Function Load() As Boolean
        Dim sAction As String
        Dim myCom As New SqlClient.SqlCommand
        Dim myReader As SqlClient.SqlDataReader
        Try
            ' Runs TableName_Load with the current ID, so ID must be set first.
            sAction = TableName + "_Load"
            myCom.CommandText = sAction
            myCom.Connection = DBWork
            myCom.Parameters.AddWithValue("@mvarID", mvarID)
            myCom.CommandType = CommandType.StoredProcedure
            myReader = myCom.ExecuteReader
            If Not GetObject(myReader) Then Return False
            myReader = Nothing
            myCom = Nothing
            Load = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Fetches the detail for a room type within a rate code and keeps only the first row returned.
    ''' The ByRef arguments are only read.
    ''' </summary>
    Public Function LoadByRoomTypeCode(ByRef nIDRoomType As Integer, ByRef nIDRateCode As Integer) As Boolean
        Dim sAction As String
        Dim myCom As New SqlClient.SqlCommand
        Dim myReader As SqlClient.SqlDataReader
        Try
            sAction = TableName + "_Load_ByRoomTypeCode"
            myCom.CommandText = sAction
            myCom.Connection = DBWork
            myCom.Parameters.AddWithValue("@mvarRoomTypeCode", nIDRoomType)
            myCom.Parameters.AddWithValue("@mvarRateCodeID", nIDRateCode)
            myCom.CommandType = CommandType.StoredProcedure
            myReader = myCom.ExecuteReader
            If Not GetObject(myReader) Then Return False
            myReader = Nothing
            myCom = Nothing
            LoadByRoomTypeCode = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadByRoomTypeCode(ByRef nIDRoomType As Integer, ByRef nIDRateCode As Integer, dArr As Date) As Boolean
        Dim sAction As String
        Dim myCom As New SqlClient.SqlCommand
        Dim myReader As SqlClient.SqlDataReader
        Try
            sAction = TableName + "_Load_ByRoomTypeCode"
            myCom.CommandText = sAction
            myCom.Connection = DBWork
            myCom.Parameters.AddWithValue("@mvarRoomTypeCode", nIDRoomType)
            myCom.Parameters.AddWithValue("@mvarRateCodeID", nIDRateCode)
            myCom.Parameters.AddWithValue("@dArr", dArr)
            myCom.CommandType = CommandType.StoredProcedure
            myReader = myCom.ExecuteReader
            If Not GetObject(myReader) Then Return False
            myReader = Nothing
            myCom = Nothing
            LoadByRoomTypeCode = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim sAction As String
        Dim myCom As New OleDb.OleDbCommand
        Dim myReader As OleDb.OleDbDataReader
        Try
            sAction = TableName + "_Load"
            myCom.CommandText = sAction
            myCom.Connection = ACCWork
            myCom.Parameters.AddWithValue("@mvarID", mvarID)
            myCom.CommandType = CommandType.StoredProcedure
            myReader = myCom.ExecuteReader
            If Not GetObject(myReader, True) Then Return False
            myReader = Nothing
            myCom = Nothing
            Load = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Inserts or updates in one transaction, reads back the new ID on insert, commits, and then
    ''' writes the audit record outside the transaction.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Dim myCom As New SqlClient.SqlCommand
        Dim myTransaction As SqlClient.SqlTransaction
        Dim IsUpdate As Boolean
        ' On insert the ID parameter is an output that the procedure fills. On update it is an
        ' input naming the row to change.
        If mvarID = 0 Then
            myCom.CommandText = TableName + "_Insert"
            myCom.Parameters.AddWithValue("@mvarID", mvarID)
            myCom.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            IsUpdate = True
            myCom.Parameters.AddWithValue("@mvarID", mvarID)
            myCom.CommandText = TableName + "_Update"
        End If
        myCom.Connection = DBWork
        myCom.CommandType = CommandType.StoredProcedure
        myCom.Parameters.AddWithValue("@mvarParent", mvarParent)
        myCom.Parameters.AddWithValue("@mvarRoomTypeCode", mvarRoomTypeCode)
        myCom.Parameters.AddWithValue("@mvarRate", mvarRate)
        myCom.Parameters.AddWithValue("@mvarBenefit", mvarBenefit)
        myCom.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
        myCom.Parameters.AddWithValue("@mvarCapDo", mvarCapDo)
        ' GetServeDate is called on TGTN on every save, but on TGTN2 only on insert, so an update
        ' sends TGTN2 as it was loaded.
        GetServeDate(mvarTGTN, DBWork)
        myCom.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)
        ' A new row records the same user in both user columns; an update keeps the second user
        ' that was loaded.
        If mvarID = 0 Then
            myCom.Parameters.AddWithValue("@mvarNguoiDung2", mvarNguoiDung.ID)
            GetServeDate(mvarTGTN2, DBWork)
        Else
            myCom.Parameters.AddWithValue("@mvarNguoiDung2", mvarNguoiDung2.ID)
        End If
        myCom.Parameters.AddWithValue("@mvarTGTN2", mvarTGTN2)
        myCom.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)
        Try
            myTransaction = DBWork.BeginTransaction
            myCom.Transaction = myTransaction
            myCom.ExecuteNonQuery()
            ' The output value can be read once ExecuteNonQuery returns, so it is taken before
            ' Commit.
            If mvarID = 0 Then mvarID = myCom.Parameters("@mvarID").Value
            myTransaction.Commit()
            ' The audit record uses Edit when the object arrived with a non-zero ID and Add
            ' otherwise, and it stores the ID just set.
            If mvarIsSpyAction Then
                Dim objTD As New BSTheoDoiHanhDong
                objTD.DBWork = DBWork
                objTD.DataIOMethod = DataIOMethod
                objTD.Parent = mvarNguoiDung
                objTD.ObjectID = mvarID
                If IsUpdate Then
                    objTD.ActionID = BSTheoDoiAction.Edit
                Else
                    objTD.ActionID = BSTheoDoiAction.Add
                End If
                objTD.TableID = BSTheoDoiTable.FODMRateCodeDetails
                GetServeDate(objTD.NgayThang, DBWork)
                objTD.Save()
            End If
            Save = True
        Catch ex As Exception
            ' Connection is Nothing after a commit, so this check skips Rollback when the failure
            ' came from the audit step or after the commit.
            If myTransaction IsNot Nothing AndAlso myTransaction.Connection IsNot Nothing Then myTransaction.Rollback()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        myCom = Nothing
    End Function
    ''' <summary>
    ''' OleDb version of Save. It uses no transaction, does not write an audit record, and sends no
    ''' ID parameter on insert.
    ''' </summary>
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim myCom As New OleDb.OleDbCommand
        Dim builID As OleDb.OleDbCommand
        If mvarID = 0 Then
            myCom.CommandText = TableName + "_Insert"
        Else
            myCom.Parameters.AddWithValue("@mvarID", mvarID)
            myCom.CommandText = TableName + "_Update"
        End If
        myCom.Connection = ACCWork
        myCom.CommandType = CommandType.StoredProcedure
        ' OleDb binds parameters by position, not by name, so this order must match the
        ' procedure's parameter list exactly, with ID first on update.
        myCom.Parameters.AddWithValue("@mvarParent", mvarParent)
        myCom.Parameters.AddWithValue("@mvarRoomTypeCode", mvarRoomTypeCode)
        myCom.Parameters.AddWithValue("@mvarRate", mvarRate)
        myCom.Parameters.AddWithValue("@mvarBenefit", mvarBenefit)
        myCom.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
        myCom.Parameters.AddWithValue("@mvarCapDo", mvarCapDo)
        GetServeDate(mvarTGTN, DBWork)
        myCom.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)
        If mvarID = 0 Then
            myCom.Parameters.AddWithValue("@mvarNguoiDung2", mvarNguoiDung.ID)
            GetServeDate(mvarTGTN2, DBWork)
        Else
            myCom.Parameters.AddWithValue("@mvarNguoiDung2", mvarNguoiDung2.ID)
        End If
        myCom.Parameters.AddWithValue("@mvarTGTN2", mvarTGTN2)
        myCom.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)
        Try
            myCom.ExecuteNonQuery()
            ' SELECT @@IDENTITY runs on the same ACCWork connection right after the insert, so it
            ' returns the identity value that insert created.
            If mvarID = 0 Then
                builID = New OleDb.OleDbCommand
                builID.Connection = ACCWork
                builID.CommandText = "SELECT @@IDENTITY "
                Try
                    mvarID = builID.ExecuteScalar
                    builID = Nothing
                Catch er As Exception
                    builID = Nothing
                    MessageBox.Show(er.Message.ToString + "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End Try
            End If
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        myCom = Nothing
    End Function
    ''' <summary>
    ''' Uses the default table DMUC_FORateCodeDetails, so procedure names such as
    ''' DMUC_FORateCodeDetails_Load are built from it.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        TableName = "DMUC_FORateCodeDetails"
        mvarCount += 1
        mvarCountMe = mvarCount
    End Sub

    Public Sub New(ByVal Table As String)
        MyBase.New()
        TableName = "DMUC_FORateCodeDetails"
        mvarCount += 1
        mvarCountMe = mvarCount
        ' The given name replaces the default, so every procedure name this object builds uses
        ' Table as its prefix.
        TableName = Table
    End Sub

    ''' <summary>
    ''' Returns an unsaved duplicate, or one already inserted when IsSave is True, using the OleDb
    ''' path when IsAccess is True. On error it shows the message and returns Nothing.
    ''' </summary>
    Public Function Copy(Optional IsAccess As Boolean = False, Optional IsSave As Boolean = False) As BFORateCodeDetails
        Try
            Copy = New BFORateCodeDetails
            ' MemberwiseClone is shallow, so the copy shares the same BSNguoiDung and BFORoomType
            ' instances as the source, and changing one changes the other.
            Copy = CType(Me.MemberwiseClone(), BFORateCodeDetails)
            Copy.mvarCountMe = mvarCount
            ' A zero ID makes the following Save insert a new row instead of overwriting the
            ' source row.
            Copy.ID = 0
            If IsSave Then
                If Not IsAccess Then
                    Copy.Save()
                Else
                    Copy.Save(True)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Runs TableName_Delete for the current ID and leaves the field values in memory.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim myCom As New SqlClient.SqlCommand
        If mvarID = 0 Then Return True
        myCom = New SqlClient.SqlCommand
        myCom.CommandText = TableName + "_Delete"
        myCom.Connection = DBWork
        myCom.CommandType = CommandType.StoredProcedure
        myCom.Parameters.AddWithValue("@mvarID", mvarID)
        Try
            myCom.ExecuteNonQuery()
            Delete = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Leaving the Try without setting Delete leaves the default False as the result.
            Exit Try
        End Try
        myCom = Nothing
    End Function
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim myCom As New OleDb.OleDbCommand
        If mvarID = 0 Then Return True
        myCom = New OleDb.OleDbCommand
        myCom.CommandText = TableName + "_Delete"
        myCom.Connection = ACCWork
        myCom.CommandType = CommandType.StoredProcedure
        myCom.Parameters.AddWithValue("@mvarID", mvarID)
        Try
            myCom.ExecuteNonQuery()
            Delete = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Delete = False
        End Try
        myCom = Nothing
    End Function
    ''' <summary>
    ''' Removes every line with the same Parent. It returns early when Parent is 0, since only
    ''' Parent is sent.
    ''' </summary>
    Public Function DeleteByParent() As Boolean
        Dim myCom As New SqlClient.SqlCommand
        If mvarParent = 0 Then Return True
        myCom = New SqlClient.SqlCommand
        myCom.CommandText = TableName + "_Delete_ByParent"
        myCom.Connection = DBWork
        myCom.CommandType = CommandType.StoredProcedure
        myCom.Parameters.AddWithValue("@mvarParent", mvarParent)
        Try
            myCom.ExecuteNonQuery()
            DeleteByParent = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Try
        End Try
        myCom = Nothing
    End Function
    ''' <summary>
    ''' OleDb version of DeleteByParent: the same check on Parent and a single positional parameter
    ''' sent over ACCWork.
    ''' </summary>
    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Dim myCom As New OleDb.OleDbCommand
        If mvarParent = 0 Then Return True
        myCom = New OleDb.OleDbCommand
        myCom.CommandText = TableName + "_Delete_ByParent"
        myCom.Connection = ACCWork
        myCom.CommandType = CommandType.StoredProcedure
        myCom.Parameters.AddWithValue("@mvarParent", mvarParent)
        Try
            myCom.ExecuteNonQuery()
            DeleteByParent = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            DeleteByParent = False
        End Try
        myCom = Nothing
    End Function
End Class
