' Maps one row of the DMUC_FOPackageDetails table, or of the table name given to the constructor,
' onto an object, with each data operation offered twice: once over SQL Server through DBWork and
' once over an OLE DB connection through ACCWork, selected by the IsAccess overloads. Load runs
' the TableName_Load stored procedure and hands the reader to the matching GetObject, which copies
' columns 0 to 16 into the fields, closes the reader and then loads the two user objects. Save
' runs TableName_Insert when ID is 0 and TableName_Update otherwise, binds every field, stamps
' times from the server and writes the new key back; the SQL path also uses a transaction and may
' write an audit record. Delete and DeleteByParent do nothing for an unsaved object. Errors are
' shown in a message box rather than thrown, so callers must check the Boolean result.
Option Explicit On
Imports BLData60

Public Class DMUC_FOPackageDetails_Cls
    Inherits BNHBaseDataClass


#Region "Protected Members"
    ''' <summary>
    ''' Shared across all instances. Each constructor increments it, so new objects receive
    ''' increasing ordinals starting at 1.
    ''' </summary>
    Private Shared mvarCount As Integer
    ''' <summary>
    ''' Ordinal of this instance, fixed at construction; for example, the third object built in the
    ''' process gets 3. Count exposes this value, so it is not a live total.
    ''' </summary>
    Private mvarCountMe As Integer

    ''' <summary>
    ''' Defaults to True, so every SQL Save also writes an action-tracking record unless a caller
    ''' turns this off.
    ''' </summary>
    Private mvarIsSpyAction As Boolean = True
    Private mvarReportFileName As String

    Private mvarID As Integer
    ''' <summary>
    ''' Held as System.Guid while the public property is typed SqlGuid; the getter and setter
    ''' convert between the two types.
    ''' </summary>
    Private mvarGuid As System.Guid
    Private mvarParent As Integer
    Private mvarParentGuid As System.Data.SqlTypes.SqlGuid
    Private mvarMaTK As String = ""
    Private mvarSoLuong As Double
    Private mvarDonGia As Double
    ''' <summary>
    ''' Stored as given. Nothing in this class computes it from SoLuong and DonGia, so callers must
    ''' keep the three values consistent themselves.
    ''' </summary>
    Private mvarThanhTien As Double
    ''' <summary>
    ''' A null column loads as 0, which is neither OneTimeCharge nor EverydayCharge.
    ''' </summary>
    Private mvarTypeCharge As Enum_TypeCharge
    Private mvarGhiChu As String = ""
    Enum Enum_TypeCharge
        OneTimeCharge = 1
        EverydayCharge = 2
    End Enum
    ''' <summary>
    ''' Created eagerly so GetObject and Save can set or read ID without a null check. Only ID is
    ''' persisted; the rest of the user is refilled by its own Load after the row is read.
    ''' </summary>
    Private mvarNguoiDung As New BNH_SECURYTY05.BSNguoiDung
    ''' <summary>
    ''' BNH_MIN_DATE serves as the "no date" value and is also the fallback when the column is null
    ''' on load.
    ''' </summary>
    Private mvarTGTN As Date = BNH_MIN_DATE
    ''' <summary>
    ''' On insert, Save binds the first user's ID for this second user too, so the two match until a
    ''' later update.
    ''' </summary>
    Private mvarNguoiDung2 As New BNH_SECURYTY05.BSNguoiDung
    Private mvarTGTN2 As Date = BNH_MIN_DATE
    Private mvarFlagType As Integer
    Private mvarStatus As TypeStatus
    ''' <summary>
    ''' Active is 0, which matches the fallback GetObject uses for a null status column.
    ''' </summary>
    Enum TypeStatus
        Active = 0
        Deactive = 1
    End Enum
    Private mvarActive As Boolean

#End Region

#Region "Declare Properties"
    ''' <summary>
    ''' Returns this instance's construction ordinal, not the number of objects that exist.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            Return mvarCountMe
        End Get
    End Property

    Public Property IsSpyAction() As Boolean
        Get
            Return mvarIsSpyAction
        End Get
        Set(ByVal value As Boolean)
            mvarIsSpyAction = value
        End Set
    End Property

    Public Property ReportFileName() As String
        Get
            Return mvarReportFileName
        End Get
        Set(ByVal value As String)
            mvarReportFileName = value
        End Set
    End Property

    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)

            mvarID = Value

        End Set
    End Property

    Public Property [Guid]() As System.Data.SqlTypes.SqlGuid
        Get
            Return mvarGuid
        End Get
        Set(ByVal Value As System.Data.SqlTypes.SqlGuid)

            mvarGuid = Value

        End Set
    End Property

    Public Property Parent() As Integer
        Get
            Return mvarParent
        End Get
        Set(ByVal Value As Integer)

            mvarParent = Value

        End Set
    End Property

    Public Property ParentGuid() As System.Data.SqlTypes.SqlGuid
        Get
            Return mvarParentGuid
        End Get
        Set(ByVal Value As System.Data.SqlTypes.SqlGuid)

            mvarParentGuid = Value

        End Set
    End Property

    Public Property MaTK() As String
        Get
            Return mvarMaTK
        End Get
        Set(ByVal Value As String)

            mvarMaTK = Value

        End Set
    End Property

    Public Property SoLuong() As Double
        Get
            Return mvarSoLuong
        End Get
        Set(ByVal Value As Double)

            mvarSoLuong = Value

        End Set
    End Property

    Public Property DonGia() As Double
        Get
            Return mvarDonGia
        End Get
        Set(ByVal Value As Double)

            mvarDonGia = Value

        End Set
    End Property

    Public Property ThanhTien() As Double
        Get
            Return mvarThanhTien
        End Get
        Set(ByVal Value As Double)

            mvarThanhTien = Value

        End Set
    End Property

    Public Property TypeCharge() As Enum_TypeCharge
        Get
            Return mvarTypeCharge
        End Get
        Set(ByVal Value As Enum_TypeCharge)

            mvarTypeCharge = Value

        End Set
    End Property

    Public Property GhiChu() As String
        Get
            Return mvarGhiChu
        End Get
        Set(ByVal Value As String)

            mvarGhiChu = Value

        End Set
    End Property

    Public Property NguoiDung() As BNH_SECURYTY05.BSNguoiDung
        Get
            Return mvarNguoiDung
        End Get
        Set(ByVal Value As BNH_SECURYTY05.BSNguoiDung)

            mvarNguoiDung = Value

        End Set
    End Property

    Public Property TGTN() As Date
        Get
            Return mvarTGTN
        End Get
        Set(ByVal Value As Date)

            mvarTGTN = Value

        End Set
    End Property

    Public Property NguoiDung2() As BNH_SECURYTY05.BSNguoiDung
        Get
            Return mvarNguoiDung2
        End Get
        Set(ByVal Value As BNH_SECURYTY05.BSNguoiDung)

            mvarNguoiDung2 = Value

        End Set
    End Property

    Public Property TGTN2() As Date
        Get
            Return mvarTGTN2
        End Get
        Set(ByVal Value As Date)

            mvarTGTN2 = Value

        End Set
    End Property

    Public Property FlagType() As Integer
        Get
            Return mvarFlagType
        End Get
        Set(ByVal Value As Integer)

            mvarFlagType = Value

        End Set
    End Property

    Public Property Status() As TypeStatus
        Get
            Return mvarStatus
        End Get
        Set(ByVal Value As TypeStatus)

            mvarStatus = Value

        End Set
    End Property

    Public Property Active() As Boolean
        Get
            Return mvarActive
        End Get
        Set(ByVal Value As Boolean)

            mvarActive = Value

        End Set
    End Property

#End Region

#Region "GetObject"
    ''' <summary>
    ''' Reads at most one row. Columns are taken by position 0 to 16, so the stored procedure's
    ''' select list must keep exactly this order. If no row comes back, the fields keep their
    ''' previous values and the method still returns True. The IsAccess argument only selects this
    ''' overload.
    ''' </summary>
    Private Function GetObject(ByRef myReader As System.Data.OleDb.OleDbDataReader, ByRef IsAccess As Boolean) As Boolean
        Try
            If myReader.Read Then
                ' Before the cast, each null column falls back to 0, an empty string, Guid.Empty,
                ' SqlGuid.Null, False or BNH_MIN_DATE.
                mvarID = CType(IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0)), Integer)
                mvarGuid = CType(IIf(myReader.IsDBNull(1), System.Guid.Empty, myReader.GetValue(1)), System.Guid)
                mvarParent = CType(IIf(myReader.IsDBNull(2), 0, myReader.GetValue(2)), Integer)
                mvarParentGuid = CType(IIf(myReader.IsDBNull(3), System.Data.SqlTypes.SqlGuid.Null, myReader.GetValue(3)), System.Data.SqlTypes.SqlGuid)
                mvarMaTK = CType(IIf(myReader.IsDBNull(4), "", myReader.GetValue(4)), String)
                mvarSoLuong = CType(IIf(myReader.IsDBNull(5), 0, myReader.GetValue(5)), Double)
                mvarDonGia = CType(IIf(myReader.IsDBNull(6), 0, myReader.GetValue(6)), Double)
                mvarThanhTien = CType(IIf(myReader.IsDBNull(7), 0, myReader.GetValue(7)), Double)
                mvarTypeCharge = CType(IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8)), Enum_TypeCharge)
                mvarGhiChu = CType(IIf(myReader.IsDBNull(9), "", myReader.GetValue(9)), String)
                mvarNguoiDung.ID = CType(IIf(myReader.IsDBNull(10), 0, myReader.GetValue(10)), Integer)
                mvarTGTN = CType(IIf(myReader.IsDBNull(11), BNH_MIN_DATE, myReader.GetValue(11)), Date)
                mvarNguoiDung2.ID = CType(IIf(myReader.IsDBNull(12), 0, myReader.GetValue(12)), Integer)
                mvarTGTN2 = CType(IIf(myReader.IsDBNull(13), BNH_MIN_DATE, myReader.GetValue(13)), Date)
                mvarFlagType = CType(IIf(myReader.IsDBNull(14), 0, myReader.GetValue(14)), Integer)
                mvarStatus = CType(IIf(myReader.IsDBNull(15), 0, myReader.GetValue(15)), TypeStatus)
                mvarActive = CType(IIf(myReader.IsDBNull(16), False, myReader.GetValue(16)), Boolean)
            End If
            ' The reader is closed before the user loads below, which are handed the same
            ' connection.
            myReader.Close()

            ' The user objects take this object's connection and IO method, then load themselves
            ' by the ID just read. A user ID of 0 is still passed to Load.
            mvarNguoiDung.ACCWork = Me.ACCWork : mvarNguoiDung.DataIOMethod = Me.DataIOMethod : mvarNguoiDung.Load(True)
            mvarNguoiDung2.ACCWork = Me.ACCWork : mvarNguoiDung2.DataIOMethod = Me.DataIOMethod : mvarNguoiDung2.Load(True)
            Return True
        Catch ex As Exception
            myReader.Close()
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' SQL Server counterpart of the reader above, with the same column order and null fallbacks.
    ''' </summary>
    Private Function GetObject(ByRef myReader As System.Data.SqlClient.SqlDataReader) As Boolean
        Try
            If myReader.Read Then
                mvarID = CType(IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0)), Integer)
                mvarGuid = CType(IIf(myReader.IsDBNull(1), System.Guid.Empty, myReader.GetValue(1)), System.Guid)
                mvarParent = CType(IIf(myReader.IsDBNull(2), 0, myReader.GetValue(2)), Integer)
                mvarParentGuid = CType(IIf(myReader.IsDBNull(3), System.Data.SqlTypes.SqlGuid.Null, myReader.GetValue(3)), System.Data.SqlTypes.SqlGuid)
                mvarMaTK = CType(IIf(myReader.IsDBNull(4), "", myReader.GetValue(4)), String)
                mvarSoLuong = CType(IIf(myReader.IsDBNull(5), 0, myReader.GetValue(5)), Double)
                mvarDonGia = CType(IIf(myReader.IsDBNull(6), 0, myReader.GetValue(6)), Double)
                mvarThanhTien = CType(IIf(myReader.IsDBNull(7), 0, myReader.GetValue(7)), Double)
                mvarTypeCharge = CType(IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8)), Enum_TypeCharge)
                mvarGhiChu = CType(IIf(myReader.IsDBNull(9), "", myReader.GetValue(9)), String)
                mvarNguoiDung.ID = CType(IIf(myReader.IsDBNull(10), 0, myReader.GetValue(10)), Integer)
                mvarTGTN = CType(IIf(myReader.IsDBNull(11), BNH_MIN_DATE, myReader.GetValue(11)), Date)
                mvarNguoiDung2.ID = CType(IIf(myReader.IsDBNull(12), 0, myReader.GetValue(12)), Integer)
                mvarTGTN2 = CType(IIf(myReader.IsDBNull(13), BNH_MIN_DATE, myReader.GetValue(13)), Date)
                mvarFlagType = CType(IIf(myReader.IsDBNull(14), 0, myReader.GetValue(14)), Integer)
                mvarStatus = CType(IIf(myReader.IsDBNull(15), 0, myReader.GetValue(15)), TypeStatus)
                mvarActive = CType(IIf(myReader.IsDBNull(16), False, myReader.GetValue(16)), Boolean)
            End If
            ' A SqlConnection allows only one open reader at a time without multiple active result
            ' sets, so closing here lets the user loads reuse DBWork.
            myReader.Close()

            mvarNguoiDung.DBWork = Me.DBWork : mvarNguoiDung.DataIOMethod = Me.DataIOMethod : mvarNguoiDung.Load()
            mvarNguoiDung2.DBWork = Me.DBWork : mvarNguoiDung2.DataIOMethod = Me.DataIOMethod : mvarNguoiDung2.Load()

            Return True
        Catch ex As Exception
            myReader.Close()
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region

#Region "Methods"
    Public Overrides Function Load() As Boolean
        Dim myCommand As New SqlClient.SqlCommand
        Try
            Dim dtrObject As SqlClient.SqlDataReader
            Dim strCommand As String = TableName & "_Load"

            myCommand.CommandText = strCommand
            myCommand.Connection = DBWork

            myCommand.Parameters.AddWithValue("@mvarID", mvarID)

            myCommand.CommandType = CommandType.StoredProcedure
            dtrObject = myCommand.ExecuteReader

            ' GetObject closes the reader itself in both its success and error paths.
            If Not GetObject(dtrObject) Then Return False

            dtrObject = Nothing
            myCommand = Nothing

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Same flow as Load, but over ACCWork with an OleDbCommand; passing True picks the OLE DB
    ''' GetObject overload.
    ''' </summary>
    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDb.OleDbCommand
        Try
            Dim dtrObject As OleDb.OleDbDataReader
            Dim strCommand As String = TableName & "_Load"

            myCommand.CommandText = strCommand
            myCommand.Connection = ACCWork

            myCommand.Parameters.AddWithValue("@mvarID", mvarID)

            myCommand.CommandType = CommandType.StoredProcedure
            dtrObject = myCommand.ExecuteReader

            If Not GetObject(dtrObject, True) Then Return False

            dtrObject = Nothing
            myCommand = Nothing

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Overrides Function Save() As Boolean
        Dim myCommand As New SqlClient.SqlCommand
        Dim IsEdit As Boolean

        If mvarID = 0 Then
            myCommand.CommandText = TableName & "_Insert"

            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            IsEdit = True
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandText = TableName & "_Update"
        End If
        myCommand.Connection = DBWork
        myCommand.CommandType = CommandType.StoredProcedure

        ' After @mvarID, the remaining parameters follow the same order in both branches.
        myCommand.Parameters.AddWithValue("@mvarGuid", mvarGuid)
        myCommand.Parameters.AddWithValue("@mvarParent", mvarParent)
        myCommand.Parameters.AddWithValue("@mvarParentGuid", mvarParentGuid)
        myCommand.Parameters.AddWithValue("@mvarMaTK", mvarMaTK)
        myCommand.Parameters.AddWithValue("@mvarSoLuong", mvarSoLuong)
        myCommand.Parameters.AddWithValue("@mvarDonGia", mvarDonGia)
        myCommand.Parameters.AddWithValue("@mvarThanhTien", mvarThanhTien)
        myCommand.Parameters.AddWithValue("@mvarTypeCharge", mvarTypeCharge)
        myCommand.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)
        myCommand.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
        ' GetServeDate is given mvarTGTN just before it is bound, so the time it writes back is
        ' what gets stored. This happens on insert and update alike.
        BSHotelSercurity.BSHSubFunctions.GetServeDate(mvarTGTN, DBWork)
        myCommand.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)
        ' Only inserts stamp the second user and time: the second user becomes the current user,
        ' and TGTN2 is refreshed. Updates resend the loaded NguoiDung2 and TGTN2 unchanged.
        If mvarID = 0 Then
            myCommand.Parameters.AddWithValue("@mvarNguoiDung2", mvarNguoiDung.ID)
            BSHotelSercurity.BSHSubFunctions.GetServeDate(mvarTGTN2, DBWork)
        Else
            myCommand.Parameters.AddWithValue("@mvarNguoiDung2", mvarNguoiDung2.ID)
        End If
        myCommand.Parameters.AddWithValue("@mvarTGTN2", mvarTGTN2)
        myCommand.Parameters.AddWithValue("@mvarFlagType", mvarFlagType)
        myCommand.Parameters.AddWithValue("@mvarStatus", mvarStatus)
        myCommand.Parameters.AddWithValue("@mvarActive", mvarActive)

        Dim myTransaction As SqlClient.SqlTransaction
        Try
            ' The command joins an explicit transaction on DBWork. The audit record below is saved
            ' after Commit and is therefore outside that transaction.
            myTransaction = DBWork.BeginTransaction
            myCommand.Transaction = myTransaction
            myCommand.ExecuteNonQuery()
            myTransaction.Commit()
            If mvarID = 0 Then
                ' The key is read only after execution, because output parameter values are filled
                ' once the command has run.
                mvarID = myCommand.Parameters("@mvarID").Value
            End If

            ' The audit entry records the user, this row's ID, a fixed table number and a server
            ' timestamp. ActionID is 4 after an update and 1 after an insert.
            If mvarIsSpyAction Then
                Dim TheodDoiHanhDong As New BSHotelSercurity.BSTheoDoiHanhDong
                TheodDoiHanhDong.DBWork = DBWork
                TheodDoiHanhDong.DataIOMethod = DataIOMethod
                TheodDoiHanhDong.Parent = mvarNguoiDung

                TheodDoiHanhDong.ObjectID = mvarID
                If IsEdit Then
                    TheodDoiHanhDong.ActionID = 4
                Else
                    TheodDoiHanhDong.ActionID = 1
                End If

                TheodDoiHanhDong.TableID = 116
                With TheodDoiHanhDong
                    BSHotelSercurity.BSHSubFunctions.GetServeDate(.NgayThang, DBWork)
                End With
                TheodDoiHanhDong.Save()
            End If

            Return True
        Catch ex As Exception
            ' Rollback is attempted only while the transaction still holds a connection.
            If myTransaction IsNot Nothing AndAlso myTransaction.Connection IsNot Nothing Then myTransaction.Rollback()
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        myCommand = Nothing
    End Function
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDb.OleDbCommand

        If mvarID = 0 Then
            myCommand.CommandText = TableName & "_Insert"
        Else
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandText = TableName & "_Update"
        End If
        myCommand.Connection = ACCWork
        myCommand.CommandType = CommandType.StoredProcedure

        myCommand.Parameters.AddWithValue("@mvarGuid", mvarGuid)
        myCommand.Parameters.AddWithValue("@mvarParent", mvarParent)
        myCommand.Parameters.AddWithValue("@mvarParentGuid", mvarParentGuid)
        myCommand.Parameters.AddWithValue("@mvarMaTK", mvarMaTK)
        myCommand.Parameters.AddWithValue("@mvarSoLuong", mvarSoLuong)
        myCommand.Parameters.AddWithValue("@mvarDonGia", mvarDonGia)
        myCommand.Parameters.AddWithValue("@mvarThanhTien", mvarThanhTien)
        myCommand.Parameters.AddWithValue("@mvarTypeCharge", mvarTypeCharge)
        myCommand.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)
        myCommand.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
        ' The server time is fetched through DBWork here as well, not through ACCWork.
        BSHotelSercurity.BSHSubFunctions.GetServeDate(mvarTGTN, DBWork)
        myCommand.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)
        If mvarID = 0 Then
            myCommand.Parameters.AddWithValue("@mvarNguoiDung2", mvarNguoiDung.ID)
            BSHotelSercurity.BSHSubFunctions.GetServeDate(mvarTGTN2, DBWork)
        Else
            myCommand.Parameters.AddWithValue("@mvarNguoiDung2", mvarNguoiDung2.ID)
        End If
        myCommand.Parameters.AddWithValue("@mvarTGTN2", mvarTGTN2)
        myCommand.Parameters.AddWithValue("@mvarFlagType", mvarFlagType)
        myCommand.Parameters.AddWithValue("@mvarStatus", mvarStatus)
        myCommand.Parameters.AddWithValue("@mvarActive", mvarActive)

        Try
            myCommand.ExecuteNonQuery()
            ' With no output parameter available, the new key is read with SELECT @@IDENTITY,
            ' which returns the last identity generated on that same connection.
            If mvarID = 0 Then
                Dim tmpCmd As New OleDb.OleDbCommand
                tmpCmd.Connection = Me.ACCWork
                tmpCmd.CommandText = "SELECT @@IDENTITY "
                Try
                    mvarID = tmpCmd.ExecuteScalar
                    tmpCmd = Nothing
                Catch ex As Exception
                    tmpCmd = Nothing
                    ' If that read fails, the row has already been inserted, but mvarID stays 0
                    ' and Save reports False.
                    MessageBox.Show(ex.Message.ToString & "Can't get object's ID after inserted to database", Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End Try
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        myCommand = Nothing
    End Function

    ''' <summary>
    ''' Each construction takes the next shared ordinal and sets the default table name, from which
    ''' all stored procedure names are built.
    ''' </summary>
    Public Sub New()
        mvarCount = mvarCount + 1
        mvarCountMe = mvarCount
        Me.TableName = "DMUC_FOPackageDetails"
    End Sub

    ''' <summary>
    ''' The default table name is assigned first and then replaced by Table, so the procedures
    ''' become Table plus "_Load", "_Insert" and so on.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        mvarCount = mvarCount + 1
        mvarCountMe = mvarCount
        Me.TableName = "DMUC_FOPackageDetails"
        Me.TableName = Table
    End Sub

    ''' <summary>
    ''' Returns a copy with ID reset to 0, so that saving it inserts a new row. IsSave chooses
    ''' whether to save at once, and IsAccess chooses the connection. On error the function returns
    ''' Nothing.
    ''' </summary>
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As DMUC_FOPackageDetails_Cls
        Try
            ' The New here runs the constructor, which advances the shared counter; that instance
            ' is then replaced by the clone.
            Dim objNew As New DMUC_FOPackageDetails_Cls
            ' MemberwiseClone is shallow, so the copy shares the NguoiDung and NguoiDung2 objects
            ' with the original.
            objNew = CType(Me.MemberwiseClone(), DMUC_FOPackageDetails_Cls)
            ' Takes the ordinal assigned by the constructor call above, since the clone copied the
            ' original's ordinal.
            objNew.mvarCountMe = mvarCount
            objNew.ID = 0

            ' The copy is returned whatever Save reports; after a failed insert its ID stays 0.
            If IsSave Then
                If Not IsAccess Then
                    objNew.Save()
                Else
                    objNew.Save(True)
                End If
            End If

            Return objNew
        Catch ex As Exception

            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Runs TableName plus "_Delete" with the current ID. On an exception the function falls
    ''' through and returns False.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim myCommand As New SqlClient.SqlCommand
        If mvarID = 0 Then Return True
        myCommand = New SqlClient.SqlCommand

        myCommand.CommandText = TableName & "_Delete"
        myCommand.Connection = DBWork
        myCommand.CommandType = CommandType.StoredProcedure

        myCommand.Parameters.AddWithValue("@mvarID", mvarID)
        Try
            myCommand.ExecuteNonQuery()

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        myCommand = Nothing
    End Function
    ''' <summary>
    ''' OLE DB counterpart over ACCWork, which returns False explicitly on error.
    ''' </summary>
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDb.OleDbCommand
        If mvarID = 0 Then Return True
        myCommand = New OleDb.OleDbCommand

        myCommand.CommandText = TableName & "_Delete"
        myCommand.Connection = ACCWork
        myCommand.CommandType = CommandType.StoredProcedure

        myCommand.Parameters.AddWithValue("@mvarID", mvarID)

        Try
            myCommand.ExecuteNonQuery()

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        myCommand = Nothing
    End Function
    ''' <summary>
    ''' Passes this row's own Guid, not ParentGuid, to TableName plus "_Delete_ByParent". The ID
    ''' check still applies, so an unsaved object does nothing even when its Guid is set.
    ''' </summary>
    Public Function DeleteByParent() As Boolean
        Dim myCommand As New SqlClient.SqlCommand
        If mvarID = 0 Then Return True
        myCommand = New SqlClient.SqlCommand

        myCommand.CommandText = TableName & "_Delete_ByParent"
        myCommand.Connection = DBWork
        myCommand.CommandType = CommandType.StoredProcedure

        myCommand.Parameters.AddWithValue("@mvarGuid", mvarGuid)
        Try
            myCommand.ExecuteNonQuery()

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        myCommand = Nothing
    End Function
    ''' <summary>
    ''' Same as the SQL version, but runs over ACCWork and returns False explicitly on error.
    ''' </summary>
    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDb.OleDbCommand
        If mvarID = 0 Then Return True
        myCommand = New OleDb.OleDbCommand

        myCommand.CommandText = TableName & "_Delete_ByParent"
        myCommand.Connection = ACCWork
        myCommand.CommandType = CommandType.StoredProcedure

        myCommand.Parameters.AddWithValue("@mvarGuid", mvarGuid)

        Try
            myCommand.ExecuteNonQuery()

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        myCommand = Nothing
    End Function

#End Region

End Class
