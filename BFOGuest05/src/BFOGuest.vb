''' <summary>
''' The guest of a stay or reservation (table DATA_FOGuest): name, title, type, nationality, city,
''' agent/company, passport and credit card. Procedures TableName_Load, _Load_ParentGUID, _Insert
''' (new key in @mvarID), _Update, _UpdateIDFix, _Delete, _Delete_ByParent.
''' </summary>
Public Class BFOGuest
    Inherits BLData60.BNHBaseDataClass
    ''' <summary>
    ''' 0 marks a guest not yet stored. Save inserts it and takes the new key, and Copy sets the
    ''' value back to 0.
    ''' </summary>
    Private mvarID As Integer
    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal value As Integer)
            mvarID = value
        End Set
    End Property
    Private mvarParent As Integer
    Public Property Parent() As Integer
        Get
            Return mvarParent
        End Get
        Set(ByVal value As Integer)
            mvarParent = value
        End Set
    End Property
    ''' <summary>
    ''' Save assigns a new GUID when this is empty, so every guest that has been saved has one. Copy
    ''' clears it so the copy gets its own.
    ''' </summary>
    Private mvarGUID As System.Guid
    Public Property GUID() As System.Guid
        Get
            Return mvarGUID
        End Get
        Set(ByVal value As System.Guid)
            mvarGUID = value
        End Set
    End Property
    ''' <summary>
    ''' The value LoadParentGUID searches by.
    ''' </summary>
    Private mvarParentGUID As System.Guid
    Public Property ParentGUID() As System.Guid
        Get
            Return mvarParentGUID
        End Get
        Set(ByVal value As System.Guid)
            mvarParentGUID = value
        End Set
    End Property
    Private mvarGuestName As String = ""
    Public Property GuestName() As String
        Get
            Return mvarGuestName
        End Get
        Set(ByVal value As String)
            mvarGuestName = value
        End Set
    End Property
    Private mvarFistName As String = ""
    Public Property FistName() As String
        Get
            Return mvarFistName
        End Get
        Set(ByVal value As String)
            mvarFistName = value
        End Set
    End Property
    ''' <summary>
    ''' Each look-up holds only an ID until it is loaded. GetObject loads it when the ID is not 0,
    ''' and Save writes just its ID.
    ''' </summary>
    Private mvarTitles As BLIndex = New BLIndex("DMUC_FOGuestTitle")
    Public Property Titles() As BLIndex
        Get
            Return mvarTitles
        End Get
        Set(ByVal value As BLIndex)
            mvarTitles = value
        End Set
    End Property
    Private mvarGuestType As BLIndex = New BLIndex("DMUC_FOGuestType")
    Public Property GuestType() As BLIndex
        Get
            Return mvarGuestType
        End Get
        Set(ByVal value As BLIndex)
            mvarGuestType = value
        End Set
    End Property
    Private mvarCountry As BLIndex = New BLIndex("DMUC_CHQuocGia")
    Public Property Country() As BLIndex
        Get
            Return mvarCountry
        End Get
        Set(ByVal value As BLIndex)
            mvarCountry = value
        End Set
    End Property
    Private mvarCity As String = ""
    Public Property City() As String
        Get
            Return mvarCity
        End Get
        Set(ByVal value As String)
            mvarCity = value
        End Set
    End Property
    ''' <summary>
    ''' Agent and company are saved by ID only. AgentCompany prefers the agent when its ID is above
    ''' 0.
    ''' </summary>
    Private mvarAgent As BL05KhachHang1.BLKhachHang1 = New BL05KhachHang1.BLKhachHang1
    Public Property Agent() As BL05KhachHang1.BLKhachHang1
        Get
            Return mvarAgent
        End Get
        Set(ByVal value As BL05KhachHang1.BLKhachHang1)
            mvarAgent = value
        End Set
    End Property
    Private mvarCompany As BL05KhachHang1.BLKhachHang1 = New BL05KhachHang1.BLKhachHang1
    Public Property Company() As BL05KhachHang1.BLKhachHang1
        Get
            Return mvarCompany
        End Get
        Set(ByVal value As BL05KhachHang1.BLKhachHang1)
            mvarCompany = value
        End Set
    End Property
    Private mvarPassport As String = ""
    Public Property Passport() As String
        Get
            Return mvarPassport
        End Get
        Set(ByVal value As String)
            mvarPassport = value
        End Set
    End Property
    Private mvarCCNo As String = ""
    Public Property CCNo() As String
        Get
            Return mvarCCNo
        End Get
        Set(ByVal value As String)
            mvarCCNo = value
        End Set
    End Property
    ''' <summary>
    ''' 1/1/1900 is the value used for no date. A NULL read back becomes it, and Save writes it
    ''' unchanged.
    ''' </summary>
    Private mvarCCExpDate As Date = #1/1/1900#
    Public Property CCExpDate() As Date
        Get
            Return mvarCCExpDate
        End Get
        Set(ByVal value As Date)
            mvarCCExpDate = value
        End Set
    End Property
    Private mvarCCMadeBy As BLIndex = New BLIndex("DMUC_CHCreditCardMadeBy")
    Public Property CCMadeBy() As BLIndex
        Get
            Return mvarCCMadeBy
        End Get
        Set(ByVal value As BLIndex)
            mvarCCMadeBy = value
        End Set
    End Property
    Private mvarDeposit As Double
    Public Property Deposit() As Double
        Get
            Return mvarDeposit
        End Get
        Set(ByVal value As Double)
            mvarDeposit = value
        End Set
    End Property
    Private mvarIDFix As Integer
    Public Property IDFix() As Integer
        Get
            Return mvarIDFix
        End Get
        Set(ByVal value As Integer)
            mvarIDFix = value
        End Set
    End Property
    Private mvarTGTN As Date = #1/1/1900#
    Public Property TGTN() As Date
        Get
            Return mvarTGTN
        End Get
        Set(ByVal value As Date)
            mvarTGTN = value
        End Set
    End Property
    ''' <summary>
    ''' Title, first name and name, e.g. "Mr. John Smith".
    ''' </summary>
    Public ReadOnly Property FullName() As String
        Get
            ' The inner Trim drops the gap when the title or first name is missing. For example,
            ' no title with first name "Anna" and name "Lee" gives "Anna Lee"; title "Mr." with no
            ' first name gives "Mr. Lee".
            Return Trim(Trim(mvarTitles.Ten & " " & mvarFistName) & " " & mvarGuestName)
        End Get
    End Property
    ''' <summary>
    ''' The agent's name, or the company's when there is no agent.
    ''' </summary>
    Public ReadOnly Property AgentCompany() As String
        Get
            ' An agent with ID 0 counts as none, and the company's name is returned instead.
            If mvarAgent.ID > 0 Then Return mvarAgent.Ten
            Return mvarCompany.Ten
        End Get
    End Property
    ''' <summary>
    ''' Reads one row by position: 0 ID, 1 Parent, 2 GUID, 3 ParentGUID, 4 GuestName, 5 FistName, 6 Titles, 7 GuestType, 8 Country, 9 City, 10 Agent, 11 Company, 12 Passport, 13 CCNo, 14 CCExpDate, 15 CCMadeBy, 16 Deposit, 17 IDFix, 18 TGTN; then loads the look-ups that are set.
    ''' </summary>
    Private Function GetObject(ByRef myReader As SqlClient.SqlDataReader) As Boolean
        Try
            ' Reads the row itself, so callers pass a reader that has not been read. With no row,
            ' the reader is closed and False is returned, with the fields unchanged.
            If Not myReader.Read Then
                myReader.Close()
                Return False
            End If
            ' IIf evaluates GetValue for NULL columns too, which only returns DBNull. Each NULL
            ' default matches the field's initial value.
            mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
            mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
            mvarGUID = IIf(myReader.IsDBNull(2), Guid.Empty, myReader.GetValue(2))
            mvarParentGUID = IIf(myReader.IsDBNull(3), Guid.Empty, myReader.GetValue(3))
            mvarGuestName = IIf(myReader.IsDBNull(4), "", myReader.GetValue(4))
            mvarFistName = IIf(myReader.IsDBNull(5), "", myReader.GetValue(5))
            mvarTitles.ID = IIf(myReader.IsDBNull(6), 0, myReader.GetValue(6))
            mvarGuestType.ID = IIf(myReader.IsDBNull(7), 0, myReader.GetValue(7))
            mvarCountry.ID = IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8))
            mvarCity = IIf(myReader.IsDBNull(9), "", myReader.GetValue(9))
            mvarAgent.ID = IIf(myReader.IsDBNull(10), 0, myReader.GetValue(10))
            mvarCompany.ID = IIf(myReader.IsDBNull(11), 0, myReader.GetValue(11))
            mvarPassport = IIf(myReader.IsDBNull(12), "", myReader.GetValue(12))
            mvarCCNo = IIf(myReader.IsDBNull(13), "", myReader.GetValue(13))
            mvarCCExpDate = IIf(myReader.IsDBNull(14), #1/1/1900#, myReader.GetValue(14))
            mvarCCMadeBy.ID = IIf(myReader.IsDBNull(15), 0, myReader.GetValue(15))
            mvarDeposit = IIf(myReader.IsDBNull(16), 0, myReader.GetValue(16))
            mvarIDFix = IIf(myReader.IsDBNull(17), 0, myReader.GetValue(17))
            mvarTGTN = IIf(myReader.IsDBNull(18), #1/1/1900#, myReader.GetValue(18))
            ' Closed before the look-ups load, because each runs its own command on the same
            ' connection.
            myReader.Close()
            LoadLookup(mvarTitles)
            LoadLookup(mvarGuestType)
            LoadLookup(mvarCountry)
            LoadLookup(mvarCCMadeBy)
            LoadLookup(mvarAgent)
            LoadLookup(mvarCompany)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Late-bound through Object, so it serves both BLIndex and BLKhachHang1 as long as they have
    ''' ID, DBWork and Load. ID 0 means none is set, and nothing is loaded.
    ''' </summary>
    Private Sub LoadLookup(ByVal mObj As Object)
        If mObj.ID = 0 Then Exit Sub
        mObj.DBWork = DBWork
        mObj.Load()
    End Sub
    Private Function LoadBy(ByVal sProc As String, ByVal sPara As String, ByVal oValue As Object) As Boolean
        Dim myCom As New SqlClient.SqlCommand
        Try
            ' With the default TableName, "_Load" gives "DATA_FOGuest_Load".
            myCom.CommandText = TableName + sProc
            myCom.Connection = DBWork
            myCom.CommandType = CommandType.StoredProcedure
            myCom.Parameters.AddWithValue(sPara, oValue)
            ' Errors after the command runs are handled inside GetObject. This Catch covers
            ' building and executing the command.
            Return GetObject(myCom.ExecuteReader)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Overrides Function Load() As Boolean
        Return LoadBy("_Load", "@mvarID", mvarID)
    End Function
    ''' <summary>
    ''' Loads the guest whose ParentGUID is this object's ParentGUID (the stay's GUID).
    ''' </summary>
    Public Function LoadParentGUID() As Boolean
        Return LoadBy("_Load_ParentGUID", "@mvarParentGUID", mvarParentGUID)
    End Function
    ''' <summary>
    ''' Inserts when ID = 0 (the new key comes back in @mvarID), else updates. It runs on the caller's
    ''' connection and in the caller's transaction (the stay save holds a TransactionScope).
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Dim myCom As New SqlClient.SqlCommand
        Try
            ' Done before the command is built, so an insert always sends a non-empty GUID, and an
            ' update also fills one that was empty.
            If mvarGUID = Guid.Empty Then mvarGUID = Guid.NewGuid
            myCom.Connection = DBWork
            myCom.CommandType = CommandType.StoredProcedure
            ' Example: ID 0 runs DATA_FOGuest_Insert, and ID 25 runs DATA_FOGuest_Update with 25
            ' naming the row.
            myCom.CommandText = TableName + IIf(mvarID = 0, "_Insert", "_Update")
            myCom.Parameters.AddWithValue("@mvarParent", mvarParent)
            myCom.Parameters.AddWithValue("@mvarGUID", mvarGUID)
            myCom.Parameters.AddWithValue("@mvarParentGUID", mvarParentGUID)
            myCom.Parameters.AddWithValue("@mvarGuestName", mvarGuestName)
            myCom.Parameters.AddWithValue("@mvarFistName", mvarFistName)
            myCom.Parameters.AddWithValue("@mvarTitles", mvarTitles.ID)
            myCom.Parameters.AddWithValue("@mvarGuestType", mvarGuestType.ID)
            myCom.Parameters.AddWithValue("@mvarCountry", mvarCountry.ID)
            myCom.Parameters.AddWithValue("@mvarCity", mvarCity)
            myCom.Parameters.AddWithValue("@mvarAgent", mvarAgent.ID)
            myCom.Parameters.AddWithValue("@mvarCompany", mvarCompany.ID)
            myCom.Parameters.AddWithValue("@mvarPassport", mvarPassport)
            myCom.Parameters.AddWithValue("@mvarCCNo", mvarCCNo)
            myCom.Parameters.AddWithValue("@mvarCCExpDate", mvarCCExpDate)
            myCom.Parameters.AddWithValue("@mvarCCMadeBy", mvarCCMadeBy.ID)
            myCom.Parameters.AddWithValue("@mvarDeposit", mvarDeposit)
            myCom.Parameters.AddWithValue("@mvarIDFix", mvarIDFix)
            myCom.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)
            Dim pID As SqlClient.SqlParameter = myCom.Parameters.AddWithValue("@mvarID", mvarID)
            ' InputOutput sends the 0 and takes back the new key. On update the parameter stays
            ' input only and selects the row.
            If mvarID = 0 Then pID.Direction = ParameterDirection.InputOutput
            myCom.ExecuteNonQuery()
            ' Runs only after success. On error ID stays 0, so a retry inserts again.
            If mvarID = 0 Then mvarID = pID.Value
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Marks the guest's fixed ID (the ID of the guest's first record).
    ''' </summary>
    Public Function UpdaIDFix(ByVal nIDFix As Integer) As Boolean
        Dim myCom As New SqlClient.SqlCommand
        Try
            myCom.CommandText = TableName + "_UpdateIDFix"
            myCom.Connection = DBWork
            myCom.CommandType = CommandType.StoredProcedure
            ' Changes only the IDFix column of this guest's row.
            myCom.Parameters.AddWithValue("@mvarID", mvarID)
            myCom.Parameters.AddWithValue("@mvarIDFix", nIDFix)
            myCom.ExecuteNonQuery()
            ' Set only after the update has run, so on error the object keeps its old value.
            mvarIDFix = nIDFix
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' A separate guest with the same details, ID 0 and no GUID, so its Save inserts a new row.
    ''' </summary>
    Public Function Copy() As BFOGuest
        ' MemberwiseClone copies references, so the copy shares the Titles, GuestType, Country,
        ' CCMadeBy, Agent and Company objects with this guest. Changing e.g. Copy.Country.ID
        ' changes this guest's too, while assigning a new object through the property does not.
        ' Parent, ParentGUID and IDFix carry over unchanged.
        Copy = CType(Me.MemberwiseClone(), BFOGuest)
        Copy.ID = 0
        Copy.GUID = Guid.Empty
    End Function
    Public Overrides Function Delete() As Boolean
        Return Execute("_Delete", "@mvarID", mvarID)
    End Function
    ''' <summary>
    ''' Deletes the guests whose Parent is this object's Parent.
    ''' </summary>
    Public Function DeleteByParent() As Boolean
        ' Removes every guest sharing this Parent, this one included.
        Return Execute("_Delete_ByParent", "@mvarParent", mvarParent)
    End Function
    Public Function DeleteByParent(ByVal IsAccess As Boolean) As Boolean
        ' Runs the same procedure name through OleDb on ACCWork instead of the SQL connection
        ' DBWork.
        Dim myCom As New OleDb.OleDbCommand
        Try
            myCom.CommandText = TableName + "_Delete_ByParent"
            myCom.Connection = ACCWork
            myCom.CommandType = CommandType.StoredProcedure
            myCom.Parameters.AddWithValue("@mvarParent", mvarParent)
            myCom.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Shared by Delete and DeleteByParent. It sends one input parameter and returns True on
    ''' success, or False after a message box on error.
    ''' </summary>
    Private Function Execute(ByVal sProc As String, ByVal sPara As String, ByVal oValue As Object) As Boolean
        Dim myCom As New SqlClient.SqlCommand
        Try
            myCom.CommandText = TableName + sProc
            myCom.Connection = DBWork
            myCom.CommandType = CommandType.StoredProcedure
            myCom.Parameters.AddWithValue(sPara, oValue)
            myCom.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Sub New()
        MyBase.New()
        ' TableName prefixes every procedure name, and Title is the caption of the error boxes.
        TableName = "DATA_FOGuest"
        Title = "Guest"
    End Sub
End Class
