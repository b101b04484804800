Option Strict Off
Option Explicit On
''' <summary>
''' One row of the activity log (BS_DATA_TheoDoiHoatDong): who (Parent, the user) did which action
''' (ActionID) to which record (ObjectID) of which table (TableID), and when (NgayThang, the server
''' time at Save). Shown and entered in frmTheoDoiHoatDong.
''' </summary>
Public Class BSTheoDoiHanhDong
    Inherits BLData60.BNHBaseDataClass

    ''' <summary>
    ''' Actions of the in-house screens: editing a stay, changing its guest.
    ''' </summary>
    Public Enum TypeAction
        Liveroom_SuaDoi = 13
        Liveroom_ThayTenKH = 11
    End Enum

    ''' <summary>
    ''' Actions of the guest screens: editing an in-house guest, checking a reservation in.
    ''' </summary>
    Public Enum TypeActionCodeSpy
        InHouse_EditGuests = 13
        Reservation_CheckIn = 11
    End Enum

#Region " UI Controls "
    Private WithEvents cmdOK As System.Windows.Forms.Button
    Private WithEvents txtTableID As System.Windows.Forms.TextBox
    Private WithEvents txtActionID As System.Windows.Forms.TextBox
    Private WithEvents txtObjectID As System.Windows.Forms.TextBox
#End Region

#Region " Properties "
    Private mvarReportFileName As String
    Public Property ReportFileName() As String
        Get
            ReportFileName = mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property

    Private mvarID As Integer
    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property

    Private mvarParent As BNH_SECURYTY05.BSNguoiDung
    Public Property Parent() As BNH_SECURYTY05.BSNguoiDung
        Get
            Parent = mvarParent
        End Get
        Set(ByVal Value As BNH_SECURYTY05.BSNguoiDung)
            mvarParent = Value
        End Set
    End Property

    Private mvarTableID As Integer
    Public Property TableID() As Integer
        Get
            TableID = mvarTableID
        End Get
        Set(ByVal Value As Integer)
            mvarTableID = Value
        End Set
    End Property

    Private mvarActionID As Integer
    Public Property ActionID() As Integer
        Get
            ActionID = mvarActionID
        End Get
        Set(ByVal Value As Integer)
            mvarActionID = Value
        End Set
    End Property

    Private mvarObjectID As Integer
    Public Property ObjectID() As Integer
        Get
            ObjectID = mvarObjectID
        End Get
        Set(ByVal Value As Integer)
            mvarObjectID = Value
        End Set
    End Property

    Private mvarNgayThang As Date = Now
    Public Property NgayThang() As Date
        Get
            NgayThang = mvarNgayThang
        End Get
        Set(ByVal Value As Date)
            mvarNgayThang = Value
        End Set
    End Property
#End Region

#Region " Methods "
    ''' <summary>
    ''' Binds the dialog's boxes and buttons to this object, so its handlers follow the form, and
    ''' writes the row under the user of the dialog's collection.
    ''' </summary>
    Friend Function SetControlToObject(ByRef mForm As Object) As Boolean
        Try
            mvarParent = mForm.Col.NguoiDung
            txtTableID = mForm.txtTableID
            txtActionID = mForm.txtActionID
            txtObjectID = mForm.txtObjectID
            cmdOK = mForm.cmdOk
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Public Function ShowObject() As Boolean
        Try
            txtTableID.Text = mvarTableID.ToString
            txtActionID.Text = mvarActionID.ToString
            txtObjectID.Text = mvarObjectID.ToString
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Friend Function TakeObject() As Boolean
        Try
            mvarTableID = CInt(Val(txtTableID.Text))
            mvarActionID = CInt(Val(txtActionID.Text))
            mvarObjectID = CInt(Val(txtObjectID.Text))
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' OK is enabled once a box holds something.
    ''' </summary>
    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txtTableID.TextChanged, txtActionID.TextChanged, txtObjectID.TextChanged
        If sender.Text.Trim <> "" Then
            cmdOK.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Inserts the row (ID 0; the new ID comes back) or updates it, stamped with the server time.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Return SaveWithTrans(Nothing)
    End Function

    ''' <summary>
    ''' Save inside the caller's transaction on DBWork (Nothing: no transaction). Errors give False
    ''' with no message, as in BSTraceInHouse, so the caller decides whether to roll back.
    ''' </summary>
    Public Function SaveWithTrans(ByVal externalTrans As SqlClient.SqlTransaction) As Boolean
        Dim myCommand As New SqlClient.SqlCommand
        Try
            If mvarID = 0 Then
                myCommand.CommandText = TableName & "_Insert"
                myCommand.Parameters.AddWithValue("@mvarID", mvarID)
                myCommand.Parameters("@mvarID").Direction = ParameterDirection.Output
            Else
                myCommand.CommandText = TableName & "_Update"
                myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            End If
            myCommand.Connection = DBWork
            myCommand.Transaction = externalTrans
            myCommand.CommandType = CommandType.StoredProcedure
            BSHSubFunctions.GetServeDate(mvarNgayThang, DBWork)
            myCommand.Parameters.AddWithValue("@mvarParent", If(mvarParent Is Nothing, 0, mvarParent.ID))
            myCommand.Parameters.AddWithValue("@mvarTableID", mvarTableID)
            myCommand.Parameters.AddWithValue("@mvarActionID", mvarActionID)
            myCommand.Parameters.AddWithValue("@mvarObjectID", mvarObjectID)
            myCommand.Parameters.AddWithValue("@mvarNgayThang", mvarNgayThang)
            myCommand.ExecuteNonQuery()
            If mvarID = 0 Then
                mvarID = myCommand.Parameters("@mvarID").Value
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

    Public Sub New()
        MyBase.New()
        TableName = TABLE_TheoDoiHoatDong
    End Sub

    Public Sub New(ByVal Table As String)
        MyBase.New()
        TableName = Table
    End Sub

    Public Sub New(ByVal SQLOpen As SqlClient.SqlConnection, ByVal IOMethod As BLData60.BNHEnumData.BNHDatabeseIOMethod)
        Me.New()
        DBWork = SQLOpen
        DataIOMethod = IOMethod
    End Sub
End Class
