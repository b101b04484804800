''' <summary>
''' The scanned passport image of a stay's guest (table DATA_FOGuestPassport): the stay (Parent,
''' ParentGUID), the guest (ParentGuest), the scanner's image file and the image itself, the users who
''' scanned and saved it. Procedures TableName_Insert (new key in @mvarID), _Update.
''' </summary>
Public Class DATA_FOGuestPassport
    Inherits BLData60.BNHBaseDataClass
    ''' <summary>
    ''' Zero means the passport row has not been stored yet. Save uses this value to choose between
    ''' the insert and update procedures, and on a successful insert it replaces it with the key the
    ''' procedure returns.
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
    Private mvarParentGuest As Integer
    Public Property ParentGuest() As Integer
        Get
            Return mvarParentGuest
        End Get
        Set(ByVal value As Integer)
            mvarParentGuest = value
        End Set
    End Property
    Private mvarParentGUID As System.Guid
    Public Property ParentGUID() As System.Guid
        Get
            Return mvarParentGUID
        End Get
        Set(ByVal value As System.Guid)
            mvarParentGUID = value
        End Set
    End Property
    ''' <summary>
    ''' This starts as an empty string. Save also sends an empty string when the value has been set
    ''' to Nothing, so the procedure never receives a null path.
    ''' </summary>
    Private mvarPathOfImage As String = ""
    Public Property PathOfImage() As String
        Get
            Return mvarPathOfImage
        End Get
        Set(ByVal value As String)
            mvarPathOfImage = value
        End Set
    End Property
    ''' <summary>
    ''' The bitmap is held only in memory. Each Save encodes it again as JPEG, a lossy format, so
    ''' the stored bytes are not the bytes of the scanner's file at PathOfImage.
    ''' </summary>
    Private mvarPassImage As System.Drawing.Bitmap
    Public Property PassImage() As System.Drawing.Bitmap
        Get
            Return mvarPassImage
        End Get
        Set(ByVal value As System.Drawing.Bitmap)
            mvarPassImage = value
        End Set
    End Property
    ''' <summary>
    ''' Save sends only this user's ID, or 0 when no user object has been set; the same holds for
    ''' NguoiDung2.
    ''' </summary>
    Private mvarNguoiDung As BNH_SECURYTY05.BSNguoiDung
    Public Property NguoiDung() As BNH_SECURYTY05.BSNguoiDung
        Get
            Return mvarNguoiDung
        End Get
        Set(ByVal value As BNH_SECURYTY05.BSNguoiDung)
            mvarNguoiDung = value
        End Set
    End Property
    Private mvarNguoiDung2 As BNH_SECURYTY05.BSNguoiDung
    Public Property NguoiDung2() As BNH_SECURYTY05.BSNguoiDung
        Get
            Return mvarNguoiDung2
        End Get
        Set(ByVal value As BNH_SECURYTY05.BSNguoiDung)
            mvarNguoiDung2 = value
        End Set
    End Property
    ''' <summary>
    ''' Inserts when ID = 0 (the new key comes back in @mvarID), else updates. The image is kept as
    ''' JPEG bytes; no image gives NULL.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Dim myCom As New SqlClient.SqlCommand
        Try
            ' The value stays DBNull when there is no bitmap. This makes the image column NULL
            ' instead of failing on a missing value.
            Dim oImage As Object = DBNull.Value
            If mvarPassImage IsNot Nothing Then
                Dim ms As New IO.MemoryStream
                ' The bitmap is written to a memory stream as JPEG, and ToArray takes the whole
                ' buffer as a byte array for the VarBinary parameter.
                mvarPassImage.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
                oImage = ms.ToArray()
            End If
            myCom.Connection = DBWork
            myCom.CommandType = CommandType.StoredProcedure
            ' The procedure name is built from TableName set in the constructor. With ID 0 this
            ' gives "DATA_FOGuestPassport_Insert"; with ID 57 it gives
            ' "DATA_FOGuestPassport_Update".
            myCom.CommandText = TableName + IIf(mvarID = 0, "_Insert", "_Update")
            myCom.Parameters.AddWithValue("@mvarParent", mvarParent)
            myCom.Parameters.AddWithValue("@mvarParentGuest", mvarParentGuest)
            myCom.Parameters.AddWithValue("@mvarParentGUID", mvarParentGUID)
            myCom.Parameters.AddWithValue("@mvarPathOfImage", If(mvarPathOfImage, ""))
            ' The parameter is declared as VarBinary with size -1, which is varbinary(max). This
            ' gives it a binary type whether its value is a byte array or DBNull, which
            ' AddWithValue could not infer from DBNull.
            myCom.Parameters.Add("@mvarPassImage", SqlDbType.VarBinary, -1).Value = oImage
            myCom.Parameters.AddWithValue("@mvarNguoiDung", If(mvarNguoiDung Is Nothing, 0, mvarNguoiDung.ID))
            myCom.Parameters.AddWithValue("@mvarNguoiDung2", If(mvarNguoiDung2 Is Nothing, 0, mvarNguoiDung2.ID))
            ' @mvarID is sent on both paths. For an update it is input only and names the row to
            ' change.
            Dim pID As SqlClient.SqlParameter = myCom.Parameters.AddWithValue("@mvarID", mvarID)
            ' Only on insert is the parameter made InputOutput, so the procedure can write the new
            ' key back into it.
            If mvarID = 0 Then pID.Direction = ParameterDirection.InputOutput
            myCom.ExecuteNonQuery()
            ' The test still sees the old ID here, because mvarID is not changed until this line.
            If mvarID = 0 Then mvarID = pID.Value
            Return True
        Catch ex As Exception
            ' After the message the function ends without a Return, so it yields False. On a
            ' failed insert ID stays 0.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Sub New()
        MyBase.New()
        ' Every procedure name in Save is built from TableName, so it must be set before Save is
        ' called.
        TableName = "DATA_FOGuestPassport"
        Title = "Guest Passport"
    End Sub
End Class
