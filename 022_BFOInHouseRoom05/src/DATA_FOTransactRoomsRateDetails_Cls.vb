' Maps one per-day room rate detail row to and from SQL Server through stored procedures whose
' names are built from TableName. The row has an integer ID and links to a parent record by both
' an integer and a Guid. Load and LoadByParentNgayThang run a procedure and pass the open reader
' to GetObject, which copies the first row's columns by position and then loads the two user
' objects on the same connection. Save inserts when ID is zero and updates otherwise, inside a
' transaction on DBWork, and writes an audit entry when IsSpyAction is set. Errors are shown in a
' message box instead of being thrown, and the Boolean methods then return False.
Imports System.Data.SqlClient
Imports BSHotelSercurity.BSHSubFunctions
Imports BNH_SECURYTY05
Public Class DATA_FOTransactRoomsRateDetails_Cls
    Inherits BLData60.BNHBaseDataClass
    ''' <summary>
    ''' Shared across all instances and incremented by every constructor, so it counts the objects
    ''' created in the process.
    ''' </summary>
    Private Shared mvarCount As Integer
    ''' <summary>
    ''' Creation number of this instance, taken from the shared counter; for example, the third
    ''' object constructed reads Count = 3.
    ''' </summary>
    Private mvarCountMe As Integer
    Public Property ConnectStringPRIRELORServer As String = ""
    Public Property BKFCode As String = ""
    Public Property PKGCode2 As String = ""
    Public ReadOnly Property Count() As Integer
        Get
            Count = mvarCountMe
        End Get
    End Property
    ''' <summary>
    ''' Defaults to True, so Save writes an audit entry unless a caller turns this off.
    ''' </summary>
    Private mvarIsSpyAction As Boolean = True
    Public Property IsSpyAction As Boolean
        Get
            IsSpyAction = mvarIsSpyAction
        End Get
        Set(value As Boolean)
            mvarIsSpyAction = value
        End Set
    End Property
    Private mvarReportFileName As String
    Public Property ReportFileName() As String
        Get
            Return mvarReportFileName
        End Get
        Set(ByVal value As String)
            mvarReportFileName = value
        End Set
    End Property

    Private mvarID As Integer
    Private mvarGuid As Guid
    Private mvarParent As Integer
    Private mvarParentGuid As Guid
    Private mvarNgayThang As Date
    Private mvarRate As Double
    Private mvarRateNET As Double
    Private mvarPackageCode As String
    Private mvarGhiChu As String
    Private mvarNguoiDung As BSNguoiDung
    Private mvarTGTN As Date
    Private mvarNguoiDung2 As BSNguoiDung
    Private mvarTGTN2 As Date
    Private mvarCapDo As Integer
    Private mvarFlagType As Integer
    Private mvarNgayThu As Integer
    Public Property NgayThu() As Integer
        Get
            NgayThu = mvarNgayThu
        End Get
        Set(ByVal Value As Integer)
            mvarNgayThu = Value
        End Set
    End Property
    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property

    Public Property Guid() As Guid
        Get
            Guid = mvarGuid
        End Get
        Set(ByVal Value As Guid)
            mvarGuid = Value
        End Set
    End Property
    Public Property Parent() As Integer
        Get
            Parent = mvarParent
        End Get
        Set(ByVal Value As Integer)
            mvarParent = Value
        End Set
    End Property
    Public Property ParentGuid() As Guid
        Get
            ParentGuid = mvarParentGuid
        End Get
        Set(ByVal Value As Guid)
            mvarParentGuid = Value
        End Set
    End Property
    Public Property NgayThang() As Date
        Get
            NgayThang = mvarNgayThang
        End Get
        Set(ByVal Value As Date)
            mvarNgayThang = Value
        End Set
    End Property
    Public Property Rate() As Double
        Get
            Rate = mvarRate
        End Get
        Set(ByVal Value As Double)
            mvarRate = Value
        End Set
    End Property
    Public Property RateNET() As Double
        Get
            RateNET = mvarRateNET
        End Get
        Set(ByVal Value As Double)
            mvarRateNET = Value
        End Set
    End Property
    Public Property PackageCode() As String
        Get
            PackageCode = mvarPackageCode
        End Get
        Set(ByVal Value As String)
            mvarPackageCode = Value
        End Set
    End Property
    Public Property GhiChu() As String
        Get
            GhiChu = mvarGhiChu
        End Get
        Set(ByVal Value As String)
            mvarGhiChu = Value
        End Set
    End Property
    Public Property NguoiDung() As BSNguoiDung
        Get
            NguoiDung = mvarNguoiDung
        End Get
        Set(ByVal Value As BSNguoiDung)
            mvarNguoiDung = Value
        End Set
    End Property
    Public Property TGTN() As Date
        Get
            TGTN = mvarTGTN
        End Get
        Set(ByVal Value As Date)
            mvarTGTN = Value
        End Set
    End Property
    Public Property NguoiDung2() As BSNguoiDung
        Get
            NguoiDung2 = mvarNguoiDung2
        End Get
        Set(ByVal Value As BSNguoiDung)
            mvarNguoiDung2 = Value
        End Set
    End Property
    Public Property TGTN2() As Date
        Get
            TGTN2 = mvarTGTN2
        End Get
        Set(ByVal Value As Date)
            mvarTGTN2 = Value
        End Set
    End Property
    Public Property CapDo() As Integer
        Get
            CapDo = mvarCapDo
        End Get
        Set(ByVal Value As Integer)
            mvarCapDo = Value
        End Set
    End Property
    Public Property FlagType() As Integer
        Get
            FlagType = mvarFlagType
        End Get
        Set(ByVal Value As Integer)
            mvarFlagType = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads at most one row. Columns are taken by position 0 to 15, so the procedure's select list
    ''' must keep this order. A NULL becomes 0, Guid.Empty, "" or BNH_MIN_DATE. If no row comes
    ''' back, the fields keep their old values and the function still returns True.
    ''' </summary>
    Private Function GetObject(ByRef myReader As SqlDataReader) As Boolean
        Try
            If (myReader.Read()) Then
                ' IIf returns Object, so each value is converted to the field's type on
                ' assignment; a column whose type does not convert raises an error and the catch
                ' returns False.
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarGuid = IIf(myReader.IsDBNull(1), System.Guid.Empty, myReader.GetValue(1))
                mvarParent = IIf(myReader.IsDBNull(2), 0, myReader.GetValue(2))
                mvarParentGuid = IIf(myReader.IsDBNull(3), System.Guid.Empty, myReader.GetValue(3))
                mvarNgayThang = IIf(myReader.IsDBNull(4), BNH_MIN_DATE, myReader.GetValue(4))
                mvarRate = IIf(myReader.IsDBNull(5), 0, myReader.GetValue(5))
                mvarRateNET = IIf(myReader.IsDBNull(6), 0, myReader.GetValue(6))
                mvarPackageCode = IIf(myReader.IsDBNull(7), "", myReader.GetValue(7))
                mvarGhiChu = IIf(myReader.IsDBNull(8), "", myReader.GetValue(8))
                ' Only the user ID is set here; the rest of each user object is filled by its Load
                ' below.
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarTGTN = IIf(myReader.IsDBNull(10), BNH_MIN_DATE, myReader.GetValue(10))
                mvarNguoiDung2.ID = IIf(myReader.IsDBNull(11), 0, myReader.GetValue(11))
                mvarTGTN2 = IIf(myReader.IsDBNull(12), BNH_MIN_DATE, myReader.GetValue(12))
                mvarCapDo = IIf(myReader.IsDBNull(13), 0, myReader.GetValue(13))
                mvarFlagType = IIf(myReader.IsDBNull(14), 0, myReader.GetValue(14))
                mvarNgayThu = IIf(myReader.IsDBNull(15), 0, myReader.GetValue(15))
            End If
            ' The reader is closed before the user loads because they run their own commands on
            ' the same DBWork connection, and SqlClient does not allow a second open reader on a
            ' connection without multiple active result sets.
            myReader.Close()
            mvarNguoiDung.DBWork = Me.DBWork
            mvarNguoiDung.DataIOMethod = Me.DataIOMethod
            mvarNguoiDung.Load()
            mvarNguoiDung2.DBWork = Me.DBWork
            mvarNguoiDung2.DataIOMethod = Me.DataIOMethod
            mvarNguoiDung2.Load()
            GetObject = True
        Catch ex As Exception
            If myReader IsNot Nothing AndAlso Not myReader.IsClosed Then myReader.Close()
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Uses a fixed procedure name rather than TableName, so a table passed to the second
    ''' constructor does not affect this lookup. It finds the detail for one parent and one date. A
    ''' found row sets mvarID, so a later Save updates that row instead of inserting.
    ''' </summary>
    Public Function LoadByParentNgayThang(ByVal nIDInHouse As Integer, ByVal dNgayThang As Date) As Boolean
        'Function:
        'All values of the object are loaded from a record in the database.
        Dim myReader As SqlDataReader
        Dim myCommand As SqlCommand = New SqlCommand
        Dim myCommandString As String
        Try
            myCommandString = "DATA_FOTransactRoomsRateDetails_Load_ByParent_NgayThang"
            myCommand.CommandText = myCommandString
            myCommand.Connection = Me.DBWork
            myCommand.Parameters.AddWithValue("@mvarParent", nIDInHouse)
            myCommand.Parameters.AddWithValue("@mvarNgayThang", dNgayThang)
            myCommand.CommandType = CommandType.StoredProcedure
            myReader = myCommand.ExecuteReader()
            If Not GetObject(myReader) Then Return False
            myReader = Nothing
            myCommand = Nothing
            LoadByParentNgayThang = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Looks up by the current ID, so set ID before calling. If the catch runs, the function
    ''' returns its default of False.
    ''' </summary>
    Public Overrides Function Load() As Boolean
        'Function:
        'All values of the object are loaded from a record in the database.
        Dim myReader As SqlDataReader
        Dim myCommand As SqlCommand = New SqlCommand
        Dim myCommandString As String

        Try
            myCommandString = Me.TableName & "_Load"
            myCommand.CommandText = myCommandString
            myCommand.Connection = Me.DBWork
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandType = CommandType.StoredProcedure
            myReader = myCommand.ExecuteReader()
            If Not GetObject(myReader) Then Return False
            myReader = Nothing
            myCommand = Nothing
            Load = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Overloads Overrides Function Save() As Boolean
        'Function:
        'Saves the changes on the object into the database.

        Dim myCommand As New SqlClient.SqlCommand
        Dim myTrans As SqlTransaction
        Dim mbEditFlag As Boolean
        If mvarID = 0 Then
            myCommand.CommandText = Me.TableName & "_Insert"
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            mbEditFlag = True
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandText = Me.TableName & "_Update"
        End If

        myCommand.Connection = Me.DBWork
        myCommand.CommandType = CommandType.StoredProcedure

        myCommand.Parameters.AddWithValue("@mvarGuid", mvarGuid)
        myCommand.Parameters.AddWithValue("@mvarParent", mvarParent)
        myCommand.Parameters.AddWithValue("@mvarParentGuid", mvarParentGuid)
        myCommand.Parameters.AddWithValue("@mvarNgayThang", mvarNgayThang)
        myCommand.Parameters.AddWithValue("@mvarRate", mvarRate)
        myCommand.Parameters.AddWithValue("@mvarRateNET", mvarRateNET)
        myCommand.Parameters.AddWithValue("@mvarPackageCode", mvarPackageCode)
        myCommand.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)
        myCommand.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
        ' The timestamp is passed to GetServeDate with the connection before it is bound, so
        ' whatever that call leaves in the field is what gets saved, on both insert and update.
        GetServeDate(mvarTGTN, Me.DBWork)
        myCommand.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)
        ' On insert, the second user and time are filled from the first user and a fresh server
        ' date. On update, the values already held in NguoiDung2 and TGTN2 are sent unchanged.
        If mvarID = 0 Then
            myCommand.Parameters.AddWithValue("@mvarNguoiDung2", mvarNguoiDung.ID)
            GetServeDate(mvarTGTN2, Me.DBWork)
        Else
            myCommand.Parameters.AddWithValue("@mvarNguoiDung2", mvarNguoiDung2.ID)
        End If
        myCommand.Parameters.AddWithValue("@mvarTGTN2", mvarTGTN2)
        myCommand.Parameters.AddWithValue("@mvarCapDo", mvarCapDo)
        myCommand.Parameters.AddWithValue("@mvarFlagType", mvarFlagType)
        myCommand.Parameters.AddWithValue("@mvarNgayThu", mvarNgayThu)

        Try
            myTrans = Me.DBWork.BeginTransaction
            myCommand.Transaction = myTrans
            myCommand.ExecuteNonQuery()
            myTrans.Commit()
            ' The output key is read after the commit. After this, mvarID is nonzero, so a second
            ' Save on the same object runs the update procedure.
            If mvarID = 0 Then
                mvarID = myCommand.Parameters("@mvarID").Value
            End If
            ' Runs after the commit, so the detail row is already stored when the audit entry is
            ' written. An exception here still goes to the catch and makes Save return False.
            If mvarIsSpyAction Then
                Dim rTDHD As New BSHotelSercurity.BSTheoDoiHanhDong
                rTDHD.DBWork = Me.DBWork
                rTDHD.DataIOMethod = Me.DataIOMethod
                rTDHD.Parent = mvarNguoiDung
                rTDHD.ObjectID = mvarID
                ' mbEditFlag is set only on the update branch, so a first save logs Add and later
                ' saves log Edit.
                If mbEditFlag Then rTDHD.ActionID = BSHotelSercurity.BSTheoDoiAction.Edit Else rTDHD.ActionID = BSHotelSercurity.BSTheoDoiAction.Add
                ' 117 is the fixed table number recorded with this class's audit entries.
                rTDHD.TableID = 117
                Call GetServeDate(rTDHD.NgayThang, Me.DBWork)
                rTDHD.Save()
            End If
            Save = True
        Catch ex As Exception
            ' Rollback is attempted only while the transaction still has a connection.
            If myTrans IsNot Nothing AndAlso myTrans.Connection IsNot Nothing Then myTrans.Rollback()
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        myCommand = Nothing
    End Function

    ''' <summary>
    ''' Every string field starts as "" and every date as BNH_MIN_DATE, so Save never sends a null
    ''' for them. Each new object gets a fresh Guid, while ParentGuid starts empty until the caller
    ''' sets it.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        mvarCount += 1
        mvarCountMe = mvarCount
        mvarNgayThang = BNH_MIN_DATE
        mvarPackageCode = ""
        mvarGhiChu = ""
        mvarGuid = System.Guid.NewGuid
        mvarParentGuid = System.Guid.Empty

        mvarNguoiDung = New BSNguoiDung
        mvarTGTN = BNH_MIN_DATE
        mvarNguoiDung2 = New BSNguoiDung
        mvarTGTN2 = BNH_MIN_DATE
        Me.TableName = "DATA_FOTransactRoomsRateDetails"
    End Sub
    ''' <summary>
    ''' Runs the same setup as the parameterless constructor, then replaces TableName. For example,
    ''' passing "X" makes Load, Save and Delete call X_Load, X_Insert/X_Update and X_Delete.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        MyBase.New()
        mvarCount += 1
        mvarCountMe = mvarCount
        mvarNgayThang = BNH_MIN_DATE
        mvarPackageCode = ""
        mvarGhiChu = ""
        mvarGuid = System.Guid.NewGuid
        mvarParentGuid = System.Guid.Empty

        mvarNguoiDung = New BSNguoiDung
        mvarTGTN = BNH_MIN_DATE
        mvarNguoiDung2 = New BSNguoiDung
        mvarTGTN2 = BNH_MIN_DATE
        Me.TableName = "DATA_FOTransactRoomsRateDetails"
        Me.TableName = Table
    End Sub

    ''' <summary>
    ''' Returns a field-by-field clone with ID reset to 0, so saving it inserts a new row instead of
    ''' overwriting the original. The clone keeps the original's Guid and the same user objects.
    ''' IsSave triggers that save, and IsAccess selects the Save(True) overload. On error it returns
    ''' Nothing.
    ''' </summary>
    Public Function Copy(Optional IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As DATA_FOTransactRoomsRateDetails_Cls
        Try
            ' Constructing this throwaway instance still increments the shared counter, and the
            ' clone below then takes that new value as its own number.
            Copy = New DATA_FOTransactRoomsRateDetails_Cls
            Copy = CType(Me.MemberwiseClone(), DATA_FOTransactRoomsRateDetails_Cls)
            Copy.mvarCountMe = mvarCount
            Copy.ID = 0
            If IsSave Then
                If IsAccess = False Then
                    Copy.Save()
                Else
                    Copy.Save(True)
                End If
            End If
            Return Copy
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' An object with ID 0 was never saved, so there is nothing to delete, and the call reports
    ''' success without touching the database. A failed delete returns the default False.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        'Function:
        'Deletes the record from the database.

        Dim myCommand As New SqlClient.SqlCommand
        If mvarID = 0 Then
            Return True
        Else
            myCommand = New SqlClient.SqlCommand
            myCommand.CommandText = Me.TableName & "_Delete"
            myCommand.Connection = Me.DBWork
            myCommand.CommandType = CommandType.StoredProcedure
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            Try
                myCommand.ExecuteNonQuery()
                Return True
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
            myCommand = Nothing
        End If
    End Function

    ''' <summary>
    ''' Xoa tat ca cac dong trong Detail table co mvarGuid
    ''' </summary>
    ''' <returns></returns>
    Public Function DeleteByParent() As Boolean
        'Function:
        'Deletes the records from the database.

        Dim myCommand As New SqlClient.SqlCommand
        ' The guard tests ID, but the procedure is keyed by Guid, so an object with ID 0 returns
        ' True without deleting anything even if rows with its Guid exist.
        If mvarID = 0 Then
            Return True
        Else
            myCommand = New SqlClient.SqlCommand
            myCommand.CommandText = Me.TableName & "_Delete_ByParent"
            myCommand.Connection = Me.DBWork
            myCommand.CommandType = CommandType.StoredProcedure
            myCommand.Parameters.AddWithValue("@mvarGuid", mvarGuid)
            Try
                myCommand.ExecuteNonQuery()
                Return True
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
            myCommand = Nothing
        End If
    End Function

End Class
