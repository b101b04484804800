' Holds one package detail line and moves it to and from a table through stored procedures named
' TableName plus a suffix, each operation in a SqlClient form on DBWork and an OleDb form on
' ACCWork. Load runs the _Load procedure for mvarID and hands the reader to GetObject, which fills
' the fields by column position, closes the reader and then loads the linked MaTK record. Save
' inserts or updates depending on mvarID, Copy clones a line and can save it as a new row, and the
' Delete methods remove rows. The SQL path keys MaTK by its Ma code, the Access path by its ID.
Imports BLData60

Public Class DMUC_FOPackagesDetails_Cls
    Inherits BNHBaseDataClass
    ''' <summary>
    ''' Shared by all instances: it counts constructions, and each new instance copies the running
    ''' total into mvarCountMe.
    ''' </summary>
    Private Shared mvarCount As Integer
    ''' <summary>
    ''' Serial number of this instance, for example 3 for the third object constructed; Count
    ''' returns this value, not the total.
    ''' </summary>
    Private mvarCountMe As Integer
    Private mvarIsSpyAction As Boolean = True
    Private mvarReportFileName As String
    Private mvarID As Integer
    Private mvarGuid As Guid
    Private mvarParent As Integer
    Private mvarParentGuid As Guid

    Private mvarPackageCode As String = ""
    Private mvarNgayThang As String = ""
    ''' <summary>
    ''' Created up front so GetObject can set its ID or Ma and then load it without a null check;
    ''' the MaTK setter can replace it.
    ''' </summary>
    Private mvarMaTK As NHTransferAccount.DMUC_CHTaiKhoanThongKe_Cls = New NHTransferAccount.DMUC_CHTaiKhoanThongKe_Cls
    Private mvarDonGia As Double
    Private mvarSoLuong As Double
    ''' <summary>
    ''' Kept as given: nothing here derives it from DonGia and SoLuong, and Save sends the stored
    ''' value.
    ''' </summary>
    Private mvarThanhTien As Double
    Private mvarGhiChu As String = ""

    Public ReadOnly Property Count() As Integer
        Get
            Count = mvarCountMe
        End Get
    End Property
    Public Property IsSpyAction() As Boolean
        Get
            IsSpyAction = mvarIsSpyAction
        End Get
        Set(ByVal value As Boolean)
            mvarIsSpyAction = value
        End Set
    End Property
    Public Property ReportFileName() As String
        Get
            ReportFileName = mvarReportFileName
        End Get
        Set(ByVal value As String)
            mvarReportFileName = value
        End Set
    End Property
    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal value As Integer)
            mvarID = value
        End Set
    End Property

    Public Property Guid() As System.Guid
        Get
            Guid = mvarGuid
        End Get
        Set(ByVal value As System.Guid)
            mvarGuid = value
        End Set
    End Property

    Public Property Parent() As Integer
        Get
            Parent = mvarParent
        End Get
        Set(ByVal value As Integer)
            mvarParent = value
        End Set
    End Property

    Public Property ParentGuid() As System.Guid
        Get
            ParentGuid = mvarParentGuid
        End Get
        Set(ByVal value As System.Guid)
            mvarParentGuid = value
        End Set
    End Property

    Public Property PackageCode() As String
        Get
            PackageCode = mvarPackageCode
        End Get
        Set(ByVal value As String)
            mvarPackageCode = value
        End Set
    End Property

    Public Property NgayThang() As String
        Get
            NgayThang = mvarNgayThang
        End Get
        Set(ByVal value As String)
            mvarNgayThang = value
        End Set
    End Property

    Public Property MaTK() As NHTransferAccount.DMUC_CHTaiKhoanThongKe_Cls
        Get
            MaTK = mvarMaTK
        End Get
        Set(ByVal value As NHTransferAccount.DMUC_CHTaiKhoanThongKe_Cls)
            mvarMaTK = value
        End Set
    End Property

    Public Property DonGia() As Double
        Get
            DonGia = mvarDonGia
        End Get
        Set(ByVal value As Double)
            mvarDonGia = value
        End Set
    End Property

    Public Property SoLuong() As Double
        Get
            SoLuong = mvarSoLuong
        End Get
        Set(ByVal value As Double)
            mvarSoLuong = value
        End Set
    End Property

    Public Property ThanhTien() As Double
        Get
            ThanhTien = mvarThanhTien
        End Get
        Set(ByVal value As Double)
            mvarThanhTien = value
        End Set
    End Property
    Public Property GhiChu() As String
        Get
            GhiChu = mvarGhiChu
        End Get
        Set(ByVal value As String)
            mvarGhiChu = value
        End Set
    End Property


    ''' <summary>
    ''' Access path: copies the first row, if any, into the fields by column position 0 to 10,
    ''' closes the reader, then reloads MaTK over ACCWork using the ID from column 6. With no row
    ''' the fields keep their values, but MaTK still loads. On an exception it shows the message and
    ''' returns the default False, which makes Load(True) return False.
    ''' </summary>
    Private Function GetObject(ByRef myReader As OleDb.OleDbDataReader, ByRef IsAccess As Boolean) As Boolean
        Try
            If myReader.Read Then
                ' IIf evaluates both arguments, so GetValue runs even for a null column and
                ' returns DBNull, which is then discarded; the Object result is converted to the
                ' field's type on assignment.
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarGuid = IIf(myReader.IsDBNull(1), Nothing, myReader.GetValue(1))
                mvarParent = IIf(myReader.IsDBNull(2), 0, myReader.GetValue(2))
                mvarParentGuid = IIf(myReader.IsDBNull(3), Nothing, myReader.GetValue(3))
                mvarPackageCode = IIf(myReader.IsDBNull(4), "", myReader.GetValue(4))
                mvarNgayThang = IIf(myReader.IsDBNull(5), "", myReader.GetValue(5))
                mvarMaTK.ID = IIf(myReader.IsDBNull(6), 0, myReader.GetValue(6))
                mvarDonGia = IIf(myReader.IsDBNull(7), 0, myReader.GetValue(7))
                mvarSoLuong = IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8))
                mvarThanhTien = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarGhiChu = IIf(myReader.IsDBNull(10), "", myReader.GetValue(10))
            End If
            myReader.Close()
            ' MaTK is given this object's connection and IO method, so they must be set here
            ' before its Load runs.
            mvarMaTK.ACCWork = ACCWork
            mvarMaTK.DataIOMethod = DataIOMethod
            mvarMaTK.Load(True)
            Return True
        Catch ex As Exception
            myReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' SQL path: same column layout as the Access overload, but column 6 holds the account's Ma
    ''' code and MaTK is reloaded with LoadByMa; null Guid columns become Guid.Empty.
    ''' </summary>
    Private Function GetObject(ByRef myReader As SqlClient.SqlDataReader) As Boolean
        Try
            If myReader.Read Then
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarGuid = IIf(myReader.IsDBNull(1), Guid.Empty, myReader.GetValue(1))
                mvarParent = IIf(myReader.IsDBNull(2), 0, myReader.GetValue(2))
                mvarParentGuid = IIf(myReader.IsDBNull(3), Guid.Empty, myReader.GetValue(3))
                mvarPackageCode = IIf(myReader.IsDBNull(4), "", myReader.GetValue(4))
                mvarNgayThang = IIf(myReader.IsDBNull(5), "", myReader.GetValue(5))
                mvarMaTK.Ma = IIf(myReader.IsDBNull(6), "", myReader.GetValue(6))
                mvarDonGia = IIf(myReader.IsDBNull(7), 0, myReader.GetValue(7))
                mvarSoLuong = IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8))
                mvarThanhTien = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarGhiChu = IIf(myReader.IsDBNull(10), "", myReader.GetValue(10))
            End If
            ' SqlClient allows one open reader per connection unless MARS is enabled, and MaTK
            ' receives the same DBWork next, so the reader is closed before LoadByMa runs.
            myReader.Close()
            mvarMaTK.DBWork = DBWork
            mvarMaTK.DataIOMethod = DataIOMethod
            mvarMaTK.LoadByMa()
            Return True
        Catch ex As Exception
            myReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Overrides Function Load() As Boolean
        Dim StrSQL As String
        Dim mySQLCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand
        Try
            StrSQL = TableName & "_Load"
            mySQLCommand.CommandText = StrSQL
            mySQLCommand.Connection = DBWork
            mySQLCommand.Parameters.AddWithValue("@mvarID", mvarID)
            mySQLCommand.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlClient.SqlDataReader = mySQLCommand.ExecuteReader
            If Not GetObject(myReader) Then Return False
            myReader = Nothing
            mySQLCommand = Nothing
            Load = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Access counterpart of Load over ACCWork; the IsAccess argument only selects this overload.
    ''' </summary>
    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim StrSQL As String
        Dim mySQLCommand As OleDb.OleDbCommand = New OleDb.OleDbCommand
        Try

            StrSQL = TableName & "_Load"
            mySQLCommand.CommandText = StrSQL
            mySQLCommand.Connection = ACCWork
            mySQLCommand.Parameters.AddWithValue("@mvarID", mvarID)
            mySQLCommand.CommandType = CommandType.StoredProcedure
            Dim myReader As OleDb.OleDbDataReader = mySQLCommand.ExecuteReader
            If Not GetObject(myReader, True) Then Return False
            myReader = Nothing
            mySQLCommand = Nothing

            Load = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Inserts when mvarID is 0 and otherwise updates by mvarID. Either way every field is sent,
    ''' with MaTK as its Ma code, and an empty Guid is first replaced by a new one. Example: a fresh
    ''' line with ID 0 runs TableName_Insert and afterwards holds the ID the procedure returned
    ''' through the output parameter.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Dim StrSQL As String
        Dim mySQLCommand As New SqlClient.SqlCommand

        If mvarID = 0 Then
            mySQLCommand.CommandText = TableName & "_Insert"
            mySQLCommand.Parameters.AddWithValue("@mvarID", mvarID)
            ' The value passed in is 0; marking it Output lets the procedure return the new row's
            ' ID, which is read back after the commit.
            mySQLCommand.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            mySQLCommand.Parameters.AddWithValue("@mvarID", mvarID)
            mySQLCommand.CommandText = TableName & "_Update"
        End If

        If mvarGuid = Guid.Empty Then
            ' Assigned before the parameters are built, so the new Guid is both saved and kept on
            ' the object, even if the save then fails.
            mvarGuid = Guid.NewGuid
        End If

        mySQLCommand.Connection = DBWork
        mySQLCommand.CommandType = CommandType.StoredProcedure
        mySQLCommand.Parameters.AddWithValue("@mvarGuid", mvarGuid)
        mySQLCommand.Parameters.AddWithValue("@mvarParent", mvarParent)
        mySQLCommand.Parameters.AddWithValue("@mvarParentGuid", mvarParentGuid)

        mySQLCommand.Parameters.AddWithValue("@mvarPackageCode", mvarPackageCode)
        mySQLCommand.Parameters.AddWithValue("@mvarNgayThang", mvarNgayThang)
        mySQLCommand.Parameters.AddWithValue("@mvarMaTK", mvarMaTK.Ma)
        mySQLCommand.Parameters.AddWithValue("@mvarDonGia", mvarDonGia)
        mySQLCommand.Parameters.AddWithValue("@mvarSoLuong", mvarSoLuong)
        mySQLCommand.Parameters.AddWithValue("@mvarThanhTien", mvarThanhTien)
        mySQLCommand.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)

        Dim myTran As SqlClient.SqlTransaction
        Try
            ' The insert runs under one transaction, and the new ID is read once it is committed.
            ' On failure the row is rolled back and Save returns False.
            myTran = DBWork.BeginTransaction
            mySQLCommand.Transaction = myTran
            mySQLCommand.ExecuteNonQuery()
            myTran.Commit()
            ' Only the insert path has an output ID; on update mvarID already holds the key.
            If mvarID = 0 Then
                mvarID = mySQLCommand.Parameters("@mvarID").Value
            End If
            Save = True
        Catch ex As Exception
            ' SqlTransaction drops its Connection once committed or rolled back, so this check
            ' skips the rollback when the failure came after the commit.
            If myTran IsNot Nothing AndAlso myTran.Connection IsNot Nothing Then myTran.Rollback()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        mySQLCommand = Nothing
    End Function
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim StrSQL As String

        Dim mySQLCommand As New OleDb.OleDbCommand
        If mvarID = 0 Then
            mySQLCommand.CommandText = TableName & "_Insert"
        Else
            ' OleDb binds parameters by position rather than by name, so @mvarID goes first for
            ' the update procedure, and the order below must match the procedure's parameter
            ' order.
            mySQLCommand.Parameters.AddWithValue("@mvarID", mvarID)
            mySQLCommand.CommandText = TableName & "_Update"
        End If

        mySQLCommand.Connection = ACCWork
        mySQLCommand.CommandType = CommandType.StoredProcedure
        mySQLCommand.Parameters.AddWithValue("@mvarGuid", mvarGuid)
        mySQLCommand.Parameters.AddWithValue("@mvarParent", mvarParent)
        mySQLCommand.Parameters.AddWithValue("@mvarParentGuid", mvarParentGuid)
        mySQLCommand.Parameters.AddWithValue("@mvarPackageCode", mvarPackageCode)

        mySQLCommand.Parameters.AddWithValue("@mvarNgayThang", mvarNgayThang)
        mySQLCommand.Parameters.AddWithValue("@mvarMaTK", mvarMaTK.ID)
        mySQLCommand.Parameters.AddWithValue("@mvarDonGia", mvarDonGia)
        mySQLCommand.Parameters.AddWithValue("@mvarSoLuong", mvarSoLuong)
        mySQLCommand.Parameters.AddWithValue("@mvarThanhTien", mvarThanhTien)
        mySQLCommand.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)

        Try
            mySQLCommand.ExecuteNonQuery()
            If mvarID = 0 Then
                'get the ID just in case we need it later
                Dim IDCommand As New OleDb.OleDbCommand
                IDCommand.Connection = ACCWork
                ' @@IDENTITY gives the last identity value generated on this connection, which is
                ' the row just inserted as long as no other insert runs on ACCWork in between.
                IDCommand.CommandText = "SELECT @@IDENTITY "
                Try
                    ' If this lookup fails, Save returns False and mvarID stays 0.
                    mvarID = IDCommand.ExecuteScalar
                    IDCommand = Nothing
                Catch ex As Exception
                    IDCommand = Nothing
                    MessageBox.Show(ex.Message.ToString & "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End Try
            End If
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        mySQLCommand = Nothing
    End Function
    ''' <summary>
    ''' Each construction raises the shared counter and stamps this instance with it; both Guids
    ''' start empty, so the first SQL Save generates mvarGuid.
    ''' </summary>
    Public Sub New()
        mvarCount += 1
        mvarCountMe = mvarCount
        TableName = "DMUC_FOPackagesDetails"
        mvarguid = Guid.Empty
        mvarParentGuid = Guid.Empty

    End Sub

    ''' <summary>
    ''' Same as the default constructor, but the table name is replaced, so every procedure name
    ''' follows it: New("X") makes Save call X_Insert or X_Update.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        mvarCount += 1
        mvarCountMe = mvarCount
        TableName = "DMUC_FOPackagesDetails"
        mvarguid = Guid.Empty
        mvarParentGuid = Guid.Empty
        TableName = Table
    End Sub

    ''' <summary>
    ''' MemberwiseClone is a shallow copy, so the clone shares the original's MaTK object; changing
    ''' MaTK.Ma on the copy also changes it on the original.
    ''' </summary>
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As DMUC_FOPackagesDetails_Cls
        Try
            Copy = New DMUC_FOPackagesDetails_Cls
            Copy = CType(Me.MemberwiseClone(), DMUC_FOPackagesDetails_Cls)
            ' The New above has just raised the shared counter, and the clone takes that latest
            ' value as its Count instead of the original's.
            Copy.mvarCountMe = mvarCount
            ' An ID of 0 makes the following Save an insert rather than an update, and an empty
            ' Guid gives the copy a Guid of its own there, so Delete(Guid) removes one line only.
            Copy.ID = 0
            Copy.Guid = Guid.Empty
            ' Copy returns the clone whatever Save reports; a failed save shows a message and
            ' leaves the clone's ID at 0.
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
    ''' An unsaved line (ID 0) has no row, so it counts as deleted without a call. Otherwise it runs
    ''' TableName_Delete by ID and returns True on success, or the default False after an error.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim mySQLCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand

        If mvarID = 0 Then
            Delete = True
            Exit Function
        End If

        mySQLCommand = New SqlClient.SqlCommand
        mySQLCommand.CommandText = TableName & "_Delete"
        mySQLCommand.Connection = DBWork
        mySQLCommand.CommandType = CommandType.StoredProcedure
        mySQLCommand.Parameters.AddWithValue("@mvarID", mvarID)
        Try
            mySQLCommand.ExecuteNonQuery()
            mySQLCommand = Nothing
            Delete = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        mySQLCommand = Nothing
    End Function
    ''' <summary>
    ''' Deletes the row of that Guid through TableName & "_Delete_Guid", sending the Guid as text.
    ''' An empty Guid returns False without calling the database.
    ''' </summary>
    Overloads Function Delete(ByVal sGUID As System.Guid) As Boolean
        Dim mySQLCommand As SqlClient.SqlCommand

        If sGUID = Guid.Empty Then
            Exit Function
        End If

        mySQLCommand = New SqlClient.SqlCommand
        mySQLCommand.CommandText = TableName & "_Delete_Guid"
        mySQLCommand.Connection = DBWork
        mySQLCommand.CommandType = CommandType.StoredProcedure
        mySQLCommand.Parameters.AddWithValue("@mvarGuid", sGUID.ToString)
        Try
            mySQLCommand.ExecuteNonQuery()
            mySQLCommand = Nothing
            Delete = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Delete = False
        End Try
        mySQLCommand = Nothing
    End Function
    ''' <summary>
    ''' Returns True at once for an unsaved line (ID 0); otherwise sends this line's own Guid to
    ''' TableName_Delete_ByParent over DBWork. After an error it returns the default False.
    ''' </summary>
    Public Function DeleteByParent() As Boolean
        Dim mySQLCommand As New SqlClient.SqlCommand

        If mvarID = 0 Then
            DeleteByParent = True
            Exit Function
        End If

        mySQLCommand = New SqlClient.SqlCommand
        mySQLCommand.CommandText = TableName & "_Delete_ByParent"
        mySQLCommand.Connection = DBWork
        mySQLCommand.CommandType = CommandType.StoredProcedure
        mySQLCommand.Parameters.AddWithValue("@mvarGuid", mvarGuid)
        Try
            mySQLCommand.ExecuteNonQuery()
            DeleteByParent = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        mySQLCommand = Nothing
    End Function
    ''' <summary>
    ''' Access counterpart over ACCWork with the same ID guard and the same Guid parameter, setting
    ''' False explicitly on error.
    ''' </summary>
    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Dim StrSQL As String
        Dim mySQLCommand As New OleDb.OleDbCommand

        If mvarID = 0 Then
            DeleteByParent = True
            Exit Function
        End If

        mySQLCommand = New OleDb.OleDbCommand
        mySQLCommand.CommandText = TableName & "_Delete_ByParent"
        mySQLCommand.Connection = ACCWork
        mySQLCommand.CommandType = CommandType.StoredProcedure
        mySQLCommand.Parameters.AddWithValue("@mvarGuid", mvarGuid)
        Try
            mySQLCommand.ExecuteNonQuery()
            DeleteByParent = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            DeleteByParent = False
        End Try
        mySQLCommand = Nothing
    End Function
End Class
