' Maps one hotel row to private fields and loads, saves and deletes it through stored procedures
' named from TableName plus a suffix such as "_Load" or "_Insert". Each operation has two
' overloads: one uses SqlClient on the connection DBWork, and the one with an IsAccess parameter
' uses OleDb on ACCWork. Load passes the opened reader to GetObject, which copies at most one row
' into the fields by column position. Save picks insert or update by testing whether ID is 0 and
' writes the new key back into ID. Errors are shown in a message box and reported as a False
' result rather than thrown.
Imports BLData60
Public Class BFOLinkInHouseMini : Inherits BFOInHouseMini
    Private Shared mintCount As Integer
    Private mvarCountMe As Integer
End Class
Public Class DMUC_CHHotels_Cls
    Inherits BNHBaseDataClass
    ''' <summary>
    ''' Shared by all instances and raised by 1 in each constructor. This code never lowers it, so
    ''' it counts objects ever created, not objects still alive.
    ''' </summary>
    Private Shared mvarCount As Integer
    Private mvarCountMe As Integer
    ''' <summary>
    ''' Returns this instance's own number, not the running total. For example, the third object
    ''' created reports 3 even after more objects exist.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            Count = mvarCountMe
        End Get
    End Property
    '' ============================================

    Private mvarIsSpyAction As Boolean = True
    Property IsSpyAction As Boolean
        Get
            IsSpyAction = mvarIsSpyAction
        End Get
        Set(ByVal value As Boolean)
            mvarIsSpyAction = value
        End Set
    End Property
    '' =============================================
    Private mvarReportFileName As String
    Property ReportFileName As String
        Get
            ReportFileName = mvarReportFileName
        End Get
        Set(ByVal value As String)
            mvarReportFileName = value
        End Set
    End Property
    '' ============================================


    Private mvarID As Integer
    ''' <summary>
    ''' Key used by both DeleteByParent overloads to remove every row that carries this GUID. It
    ''' loads as Guid.Empty when its column is null.
    ''' </summary>
    Private mvarHotelGUID As Guid
    ''' <summary>
    ''' String fields start as "", the same value GetObject writes for a null column, so an object
    ''' that was never loaded sends empty strings rather than Nothing when saved.
    ''' </summary>
    Private mvarHotelCode As String = ""
    Private mvarHotelName As String = ""
    Private mvarAddress As String = ""
    Private mvarAddressGUID As Guid
    Private mvarDBName As String = ""
    Private mvarIPAddress As String = ""
    Private mvarDBNameMELREMEX As String = ""
    Private mvarIPAddressMELREMEX As String = ""
    Private mvarHotelNotes As String = ""
    ''' <summary>
    ''' A null port column loads as 0, the same as a fresh object.
    ''' </summary>
    Private mvarPortNo As Integer
    Private mvarHotelCode1 As String = ""
    Private mvarHotelCode2 As String = ""
    Private mvarHotelCode3 As String = ""
    ''' <summary>
    ''' Only the SqlClient path reads and writes this field and mvarIPServerLocal. The OleDb Load
    ''' and Save never touch them, so on that path they keep whatever value they already held.
    ''' </summary>
    Private mvarStatus As EnumStatus
    Private mvarIPServerLocal As String = ""

    Property Status As EnumStatus
        Get
            Status = mvarStatus
        End Get
        Set(value As EnumStatus)
            mvarStatus = value
        End Set
    End Property

    ''' <summary>
    ''' A null status column loads as 0, which is Online.
    ''' </summary>
    Enum EnumStatus As Integer
        Online = 0
        Offline = 1
    End Enum

    Property IPServerLocal As String
        Get
            IPServerLocal = mvarIPServerLocal
        End Get
        Set(value As String)
            mvarIPServerLocal = value
        End Set
    End Property

    Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(value As Integer)
            mvarID = value
        End Set
    End Property

    Property HotelGUID() As Guid
        Get
            HotelGUID = mvarHotelGUID
        End Get
        Set(value As Guid)
            mvarHotelGUID = value
        End Set
    End Property

    Property HotelCode() As String
        Get
            HotelCode = mvarHotelCode
        End Get
        Set(value As String)
            mvarHotelCode = value
        End Set
    End Property

    Property HotelName() As String
        Get
            HotelName = mvarHotelName
        End Get
        Set(value As String)
            mvarHotelName = value
        End Set
    End Property

    Property Address() As String
        Get
            Address = mvarAddress
        End Get
        Set(value As String)
            mvarAddress = value
        End Set
    End Property

    Property AddressGUID() As Guid
        Get
            AddressGUID = mvarAddressGUID
        End Get
        Set(value As Guid)
            mvarAddressGUID = value
        End Set
    End Property

    Property DBName() As String
        Get
            DBName = mvarDBName
        End Get
        Set(value As String)
            mvarDBName = value
        End Set
    End Property

    Property IPAddress() As String
        Get
            IPAddress = mvarIPAddress
        End Get
        Set(value As String)
            mvarIPAddress = value
        End Set
    End Property

    Property DBNameMELREMEX() As String
        Get
            DBNameMELREMEX = mvarDBNameMELREMEX
        End Get
        Set(value As String)
            mvarDBNameMELREMEX = value
        End Set
    End Property

    Property IPAddressMELREMEX() As String
        Get
            IPAddressMELREMEX = mvarIPAddressMELREMEX
        End Get
        Set(value As String)
            mvarIPAddressMELREMEX = value
        End Set
    End Property

    Property HotelNotes() As String
        Get
            HotelNotes = mvarHotelNotes
        End Get
        Set(value As String)
            mvarHotelNotes = value
        End Set
    End Property

    Property PortNo() As Integer
        Get
            PortNo = mvarPortNo
        End Get
        Set(value As Integer)
            mvarPortNo = value
        End Set
    End Property

    Property HotelCode1() As String
        Get
            HotelCode1 = mvarHotelCode1
        End Get
        Set(value As String)
            mvarHotelCode1 = value
        End Set
    End Property

    Property HotelCode2() As String
        Get
            HotelCode2 = mvarHotelCode2
        End Get
        Set(value As String)
            mvarHotelCode2 = value
        End Set
    End Property

    Property HotelCode3() As String
        Get
            HotelCode3 = mvarHotelCode3
        End Get
        Set(value As String)
            mvarHotelCode3 = value
        End Set
    End Property

    ''' <summary>
    ''' Copies columns 0 to 14 by ordinal, so the OleDb "_Load" procedure must return them in this
    ''' exact order. Returns True even when no row came back. On an exception it falls off the end
    ''' and returns False, the Boolean default.
    ''' </summary>
    Private Function GetObject(ByRef myReader As OleDb.OleDbDataReader, ByRef IsAccess As Boolean) As Boolean
        Try
            ' Only the first row is read. With no row, every field keeps its earlier value.
            If myReader.Read Then
                ' IIf evaluates both branches, so GetValue also runs for a null column, where it
                ' yields DBNull and that value is discarded. The chosen Object is then converted
                ' to the field type. For example, a null column 11 gives PortNo 0.
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarHotelGUID = IIf(myReader.IsDBNull(1), Guid.Empty, myReader.GetValue(1))
                mvarHotelCode = IIf(myReader.IsDBNull(2), "", myReader.GetValue(2))
                mvarHotelName = IIf(myReader.IsDBNull(3), "", myReader.GetValue(3))
                mvarAddress = IIf(myReader.IsDBNull(4), "", myReader.GetValue(4))
                mvarAddressGUID = IIf(myReader.IsDBNull(5), Guid.Empty, myReader.GetValue(5))
                mvarDBName = IIf(myReader.IsDBNull(6), "", myReader.GetValue(6))
                mvarIPAddress = IIf(myReader.IsDBNull(7), "", myReader.GetValue(7))
                mvarDBNameMELREMEX = IIf(myReader.IsDBNull(8), "", myReader.GetValue(8))
                mvarIPAddressMELREMEX = IIf(myReader.IsDBNull(9), "", myReader.GetValue(9))
                mvarHotelNotes = IIf(myReader.IsDBNull(10), "", myReader.GetValue(10))
                mvarPortNo = IIf(myReader.IsDBNull(11), 0, myReader.GetValue(11))
                mvarHotelCode1 = IIf(myReader.IsDBNull(12), "", myReader.GetValue(12))
                mvarHotelCode2 = IIf(myReader.IsDBNull(13), "", myReader.GetValue(13))
                mvarHotelCode3 = IIf(myReader.IsDBNull(14), "", myReader.GetValue(14))
            End If
            ' The reader is closed on both the success and error paths, so an open reader cannot
            ' block the next command on the same connection.
            myReader.Close()
            Return True
        Catch ex As Exception
            myReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Same mapping as the OleDb version plus columns 15 and 16, so the SqlClient "_Load" must
    ''' return 17 columns in field order.
    ''' </summary>
    Private Function GetObject(ByRef myReader As SqlClient.SqlDataReader) As Boolean
        Try
            If myReader.Read Then
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarHotelGUID = IIf(myReader.IsDBNull(1), Guid.Empty, myReader.GetValue(1))
                mvarHotelCode = IIf(myReader.IsDBNull(2), "", myReader.GetValue(2))
                mvarHotelName = IIf(myReader.IsDBNull(3), "", myReader.GetValue(3))
                mvarAddress = IIf(myReader.IsDBNull(4), "", myReader.GetValue(4))
                mvarAddressGUID = IIf(myReader.IsDBNull(5), Guid.Empty, myReader.GetValue(5))
                mvarDBName = IIf(myReader.IsDBNull(6), "", myReader.GetValue(6))
                mvarIPAddress = IIf(myReader.IsDBNull(7), "", myReader.GetValue(7))
                mvarDBNameMELREMEX = IIf(myReader.IsDBNull(8), "", myReader.GetValue(8))
                mvarIPAddressMELREMEX = IIf(myReader.IsDBNull(9), "", myReader.GetValue(9))
                mvarHotelNotes = IIf(myReader.IsDBNull(10), "", myReader.GetValue(10))
                mvarPortNo = IIf(myReader.IsDBNull(11), 0, myReader.GetValue(11))
                mvarHotelCode1 = IIf(myReader.IsDBNull(12), "", myReader.GetValue(12))
                mvarHotelCode2 = IIf(myReader.IsDBNull(13), "", myReader.GetValue(13))
                mvarHotelCode3 = IIf(myReader.IsDBNull(14), "", myReader.GetValue(14))
                ' A null status gives 0, that is EnumStatus.Online. A stored number outside 0 and
                ' 1 is still assigned unchanged.
                mvarStatus = IIf(myReader.IsDBNull(15), 0, myReader.GetValue(15))
                mvarIPServerLocal = IIf(myReader.IsDBNull(16), "", myReader.GetValue(16))

            End If
            myReader.Close()
            Return True
        Catch ex As Exception
            myReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' ID must be set before calling. True only means the command ran and GetObject read
    ''' it. With no matching row the fields stay unchanged. The procedure name is
    ''' TableName &amp; "_Load", for example "DMUC_CHHotels_Load".
    ''' </summary>
    Overrides Function Load() As Boolean
        Dim myCommand As New SqlClient.SqlCommand
        Try
            Dim myName As String = TableName & "_Load"
            myCommand.CommandText = myName
            myCommand.Connection = DBWork
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandType = CommandType.StoredProcedure
            ' GetObject returns False only when it caught its own error. A failure inside
            ' ExecuteReader is caught here instead and also ends with False, through the Function
            ' default.
            If Not GetObject(myCommand.ExecuteReader) Then Return False
            myCommand = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Reads through the 15-column GetObject, so Status and IPServerLocal are not refreshed by this
    ''' overload.
    ''' </summary>
    Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDb.OleDbCommand
        Try
            Dim myName As String = TableName & "_Load"
            myCommand.CommandText = myName
            myCommand.Connection = ACCWork
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandType = CommandType.StoredProcedure
            If Not GetObject(myCommand.ExecuteReader, True) Then Return False
            myCommand = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Overrides Function Save() As Boolean
        Dim myCommand As New SqlClient.SqlCommand

        ' For example, a new object with ID 0 runs "DMUC_CHHotels_Insert", while ID 7 runs
        ' "DMUC_CHHotels_Update" with @mvarID = 7 as input.
        If mvarID = 0 Then
            myCommand.CommandText = TableName & "_Insert"

            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.Parameters.Item("@mvarID").Direction = ParameterDirection.Output
        Else
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandText = TableName & "_Update"
        End If

        myCommand.Connection = DBWork
        myCommand.CommandType = CommandType.StoredProcedure

        myCommand.Parameters.AddWithValue("@mvarHotelGUID", mvarHotelGUID)
        myCommand.Parameters.AddWithValue("@mvarHotelCode", mvarHotelCode)
        myCommand.Parameters.AddWithValue("@mvarHotelName", mvarHotelName)
        myCommand.Parameters.AddWithValue("@mvarAddress", mvarAddress)
        myCommand.Parameters.AddWithValue("@mvarAddressGUID", mvarAddressGUID)
        myCommand.Parameters.AddWithValue("@mvarDBName", mvarDBName)
        myCommand.Parameters.AddWithValue("@mvarIPAddress", mvarIPAddress)
        myCommand.Parameters.AddWithValue("@mvarDBNameMELREMEX", mvarDBNameMELREMEX)
        myCommand.Parameters.AddWithValue("@mvarIPAddressMELREMEX", mvarIPAddressMELREMEX)
        myCommand.Parameters.AddWithValue("@mvarHotelNotes", mvarHotelNotes)
        myCommand.Parameters.AddWithValue("@mvarPortNo", mvarPortNo)
        myCommand.Parameters.AddWithValue("@mvarHotelCode1", mvarHotelCode1)
        myCommand.Parameters.AddWithValue("@mvarHotelCode2", mvarHotelCode2)
        myCommand.Parameters.AddWithValue("@mvarHotelCode3", mvarHotelCode3)
        ' Status and IPServerLocal are sent only on this SqlClient path.
        myCommand.Parameters.AddWithValue("@mvarStatus", mvarStatus)
        myCommand.Parameters.AddWithValue("@mvarIPServerLocal", mvarIPServerLocal)

        ' The new ID is taken from the output parameter after Commit. If the procedure fails, the
        ' transaction is rolled back, the message is shown and False is returned.
        Dim myTrans As SqlClient.SqlTransaction
        Try
            ' The command must be enlisted in the transaction on the next line. SqlClient refuses
            ' to run a command on a connection with a pending local transaction unless the
            ' command's Transaction is set.
            myTrans = DBWork.BeginTransaction
            myCommand.Transaction = myTrans
            myCommand.ExecuteNonQuery()
            myTrans.Commit()
            If mvarID = 0 Then
                ' The output value comes back as Object and is converted to Integer here. The
                ' first Save sets ID, so a second Save of the same object runs the update
                ' procedure.
                mvarID = myCommand.Parameters.Item("@mvarID").Value
            End If

            Return True
        Catch ex As Exception
            ' After a Commit or Rollback, Connection becomes Nothing, and myTrans stays Nothing
            ' when BeginTransaction itself failed. This test therefore avoids a second rollback,
            ' for example when reading the output fails after a successful commit.
            If myTrans IsNot Nothing AndAlso myTrans.Connection IsNot Nothing Then myTrans.Rollback()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        myCommand = Nothing
    End Function

    Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDb.OleDbCommand

        If mvarID = 0 Then
            ' No ID parameter is sent on insert. The new key is read back afterwards with SELECT
            ' @@IDENTITY.
            myCommand.CommandText = TableName & "_Insert"

        Else
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandText = TableName & "_Update"
        End If

        myCommand.Connection = ACCWork
        myCommand.CommandType = CommandType.StoredProcedure

        ' Only 14 fields are sent after the optional ID. Status and IPServerLocal are not written
        ' on this path.
        myCommand.Parameters.AddWithValue("@mvarHotelGUID", mvarHotelGUID)
        myCommand.Parameters.AddWithValue("@mvarHotelCode", mvarHotelCode)
        myCommand.Parameters.AddWithValue("@mvarHotelName", mvarHotelName)
        myCommand.Parameters.AddWithValue("@mvarAddress", mvarAddress)
        myCommand.Parameters.AddWithValue("@mvarAddressGUID", mvarAddressGUID)
        myCommand.Parameters.AddWithValue("@mvarDBName", mvarDBName)
        myCommand.Parameters.AddWithValue("@mvarIPAddress", mvarIPAddress)
        myCommand.Parameters.AddWithValue("@mvarDBNameMELREMEX", mvarDBNameMELREMEX)
        myCommand.Parameters.AddWithValue("@mvarIPAddressMELREMEX", mvarIPAddressMELREMEX)
        myCommand.Parameters.AddWithValue("@mvarHotelNotes", mvarHotelNotes)
        myCommand.Parameters.AddWithValue("@mvarPortNo", mvarPortNo)
        myCommand.Parameters.AddWithValue("@mvarHotelCode1", mvarHotelCode1)
        myCommand.Parameters.AddWithValue("@mvarHotelCode2", mvarHotelCode2)
        myCommand.Parameters.AddWithValue("@mvarHotelCode3", mvarHotelCode3)

        Try
            myCommand.ExecuteNonQuery()
            ' @@IDENTITY is kept per connection, so this must run on ACCWork right after the
            ' insert and before any other insert on that connection. If it fails, the row stays
            ' inserted and the error is shown. mvarID then keeps 0 and Save returns False.
            If mvarID = 0 Then     '' Nếu insert vào và trường ID là trường Autonumber thì phải thêm đoạn này. Để Select @@Identity from TableName
                Dim myCommand1 As New OleDb.OleDbCommand
                myCommand1.Connection = ACCWork
                myCommand1.CommandText = "SELECT @@IDENTITY "
                Try
                    ' ExecuteScalar returns Object, which is converted to Integer and becomes the
                    ' new ID.
                    mvarID = myCommand1.ExecuteScalar
                    myCommand1 = Nothing
                Catch ex As Exception
                    myCommand1 = Nothing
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
    ''' Each new object raises the shared count and takes the new total as its number. For example,
    ''' if the count is 2, this object's Count becomes 3. Setting TableName here fixes every
    ''' procedure name the object will call.
    ''' </summary>
    Sub New()
        mvarCount = mvarCount + 1 '' Nếu là đối tượng đếm thêm đoạn này, mỗi khi new đối tượng là đếm thêm 1
        mvarCountMe = mvarCount
        MyBase.TableName = "DMUC_CHHotels"
    End Sub
    Public Sub New(ByVal Table As String)
        mvarCount = mvarCount + 1 '' Nếu là đối tượng đếm thêm đoạn này, mỗi khi new đối tượng là đếm thêm 1
        mvarCountMe = mvarCount
        MyBase.TableName = "DMUC_CHHotels"
        ' Replaces the default, so for a Table of "X", Load runs "X_Load" and Save runs "X_Insert"
        ' or "X_Update".
        MyBase.TableName = Table
    End Sub

    ''' <summary>
    ''' Returns a field-by-field copy with ID reset to 0. When IsSave is True, the copy is inserted
    ''' at once through the SqlClient Save, or through the OleDb Save when IsAccess is also True.
    ''' The Boolean result of that Save is not passed back.
    ''' </summary>
    Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As DMUC_CHHotels_Cls
        Try
            Copy = New DMUC_CHHotels_Cls
            ' MemberwiseClone copies every field, including base-class state such as TableName, so
            ' the copy targets the same table and connection.
            Copy = CType(Me.MemberwiseClone(), DMUC_CHHotels_Cls)
            Copy.mvarCountMe = mvarCount
            ' With ID 0, Save on the copy inserts a new row instead of updating the source
            ' object's row.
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

    Overrides Function Delete() As Boolean
        ' An ID of 0 means there is no stored row, so True is returned without touching the
        ' database.
        If mvarID = 0 Then Return True
        Dim myCommand As New SqlClient.SqlCommand

        myCommand = New SqlClient.SqlCommand
        myCommand.CommandText = TableName & "_Delete"
        myCommand.Connection = DBWork
        myCommand.CommandType = CommandType.StoredProcedure

        myCommand.Parameters.AddWithValue("@mvarID", mvarID)
        Try
            myCommand.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Exit Function returns the Boolean default, False.
            Exit Function
        End Try
        myCommand = Nothing
    End Function

    Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDb.OleDbCommand

        ' An unsaved object succeeds here without running a command, the same as the SqlClient
        ' overload.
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
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
            Exit Function
        End Try
        myCommand = Nothing
    End Function
    ''' <summary>
    ''' Deletes through "_Delete_ByParent" using HotelGUID, not ID, so it removes every row with
    ''' that GUID. The guard still tests ID, so an object with ID 0 deletes nothing even when its
    ''' HotelGUID is set. On an error it returns False through Exit Function.
    ''' </summary>
    Function DeleteByParent() As Boolean
        If mvarID = 0 Then Return True
        Dim myCommand As New SqlClient.SqlCommand

        myCommand = New SqlClient.SqlCommand
        myCommand.CommandText = TableName & "_Delete_ByParent"
        myCommand.Connection = DBWork
        myCommand.CommandType = CommandType.StoredProcedure

        myCommand.Parameters.AddWithValue("@mvarHotelGUID", mvarHotelGUID)
        Try
            myCommand.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
        myCommand = Nothing
    End Function
    ''' <summary>
    ''' OleDb counterpart on ACCWork. It sends only the GUID parameter and returns False on an
    ''' error.
    ''' </summary>
    Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDb.OleDbCommand

        If mvarID = 0 Then Return True

        myCommand = New OleDb.OleDbCommand
        myCommand.CommandText = TableName & "_Delete_ByParent"
        myCommand.Connection = ACCWork
        myCommand.CommandType = CommandType.StoredProcedure

        myCommand.Parameters.AddWithValue("@mvarHotelGUID", mvarHotelGUID)
        Try
            myCommand.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
            Exit Function
        End Try
        myCommand = Nothing
    End Function
    ''' <summary>
    ''' Controls that display items through ToString show the hotel name. An object that was never
    ''' loaded shows "".
    ''' </summary>
    Overrides Function ToString() As String
        ToString = HotelName
    End Function

End Class
