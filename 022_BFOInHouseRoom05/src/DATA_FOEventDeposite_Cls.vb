''' <summary>
''' A deposit paid for a banquet event (Parent = the event).
''' Procedures TableName_Load/_Insert/_Update/_Delete; _Insert returns the new key in @mvarID.
''' </summary>
Public Class DATA_FOEventDeposite_Cls
    Inherits BLData60.BNHBaseDataClass
    ''' <summary>
    ''' Key of the row. 0 means not yet stored, so Save calls TableName_Insert and keeps the key the
    ''' procedure returns; later saves then call TableName_Update.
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
    ''' Save fills this with Guid.NewGuid when it is Guid.Empty, before the procedure runs. A row
    ''' read with a NULL GUID therefore gets a new one on its next save, and the new value stays in
    ''' the object even if that save rolls back.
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
    ''' Passed through as read or set. Unlike GUID it is never generated here, so it stays
    ''' Guid.Empty unless the caller sets it.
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
    ''' <summary>
    ''' BNH_MIN_DATE marks an unset date. GetObject maps a NULL column to the same value, so a
    ''' never-set date and a NULL one look alike.
    ''' </summary>
    Private mvarNgayThang As Date = BNH_MIN_DATE
    Public Property NgayThang() As Date
        Get
            Return mvarNgayThang
        End Get
        Set(ByVal value As Date)
            mvarNgayThang = value
        End Set
    End Property
    Private mvarNguoiDat As String
    Public Property NguoiDat() As String
        Get
            Return mvarNguoiDat
        End Get
        Set(ByVal value As String)
            mvarNguoiDat = value
        End Set
    End Property
    Private mvarCMT As String
    Public Property CMT() As String
        Get
            Return mvarCMT
        End Get
        Set(ByVal value As String)
            mvarCMT = value
        End Set
    End Property
    ''' <summary>
    ''' The collection's Sum adds this amount, and the list view shows it with two decimals. A NULL
    ''' column reads as 0.
    ''' </summary>
    Private mvarSoTien As Double
    Public Property SoTien() As Double
        Get
            Return mvarSoTien
        End Get
        Set(ByVal value As Double)
            mvarSoTien = value
        End Set
    End Property
    Private mvarPaymentBy As String
    Public Property PaymentBy() As String
        Get
            Return mvarPaymentBy
        End Get
        Set(ByVal value As String)
            mvarPaymentBy = value
        End Set
    End Property
    Private mvarGhiChu As String
    Public Property GhiChu() As String
        Get
            Return mvarGhiChu
        End Get
        Set(ByVal value As String)
            mvarGhiChu = value
        End Set
    End Property
    Private mvarGhiChu2 As String
    Public Property GhiChu2() As String
        Get
            Return mvarGhiChu2
        End Get
        Set(ByVal value As String)
            mvarGhiChu2 = value
        End Set
    End Property
    Private mvarFlagType As Integer
    Public Property FlagType() As Integer
        Get
            Return mvarFlagType
        End Get
        Set(ByVal value As Integer)
            mvarFlagType = value
        End Set
    End Property
    ''' <summary>
    ''' GetObject writes only the ID into this object, and Save sends only its ID, so it must not be
    ''' Nothing when either runs. The initializer gives each instance its own object; one assigned
    ''' through NguoiDung has its ID overwritten on the next read.
    ''' </summary>
    Private mvarNguoiDung As BNH_SECURYTY05.BSNguoiDung = New BNH_SECURYTY05.BSNguoiDung
    Public Property NguoiDung() As BNH_SECURYTY05.BSNguoiDung
        Get
            Return mvarNguoiDung
        End Get
        Set(ByVal value As BNH_SECURYTY05.BSNguoiDung)
            mvarNguoiDung = value
        End Set
    End Property
    Private mvarTGTN As Date = BNH_MIN_DATE
    Public Property TGTN() As Date
        Get
            Return mvarTGTN
        End Get
        Set(ByVal value As Date)
            mvarTGTN = value
        End Set
    End Property
    Private mvarNguoiDung2 As BNH_SECURYTY05.BSNguoiDung = New BNH_SECURYTY05.BSNguoiDung
    Public Property NguoiDung2() As BNH_SECURYTY05.BSNguoiDung
        Get
            Return mvarNguoiDung2
        End Get
        Set(ByVal value As BNH_SECURYTY05.BSNguoiDung)
            mvarNguoiDung2 = value
        End Set
    End Property
    Private mvarTGTN2 As Date = BNH_MIN_DATE
    Public Property TGTN2() As Date
        Get
            Return mvarTGTN2
        End Get
        Set(ByVal value As Date)
            mvarTGTN2 = value
        End Set
    End Property
    ''' <summary>
    ''' Not part of any procedure call. The list control's InputData copies it from the collection
    ''' into each new deposit.
    ''' </summary>
    Private mvarReportFileName As String
    Public Property ReportFileName() As String
        Get
            Return mvarReportFileName
        End Get
        Set(ByVal value As String)
            mvarReportFileName = value
        End Set
    End Property
    ''' <summary>
    ''' Reads one row by position: 0 ID, 1 Parent, 2 GUID, 3 ParentGUID, 4 NgayThang, 5 NguoiDat, 6 CMT, 7 SoTien, 8 PaymentBy, 9 GhiChu, 10 GhiChu2, 11 FlagType, 12 NguoiDung, 13 TGTN, 14 NguoiDung2, 15 TGTN2.
    ''' </summary>
    Friend Function GetObject(ByRef myReader As SqlClient.SqlDataReader) As Boolean
        ' Each IIf returns Object, and the assignment converts it to the field's type. The reader
        ' must already be on a row with these sixteen columns in this order.
        Try
            mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
            mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
            mvarGUID = IIf(myReader.IsDBNull(2), Guid.Empty, myReader.GetValue(2))
            mvarParentGUID = IIf(myReader.IsDBNull(3), Guid.Empty, myReader.GetValue(3))
            mvarNgayThang = IIf(myReader.IsDBNull(4), BNH_MIN_DATE, myReader.GetValue(4))
            mvarNguoiDat = IIf(myReader.IsDBNull(5), "", myReader.GetValue(5))
            mvarCMT = IIf(myReader.IsDBNull(6), "", myReader.GetValue(6))
            mvarSoTien = IIf(myReader.IsDBNull(7), 0, myReader.GetValue(7))
            mvarPaymentBy = IIf(myReader.IsDBNull(8), "", myReader.GetValue(8))
            mvarGhiChu = IIf(myReader.IsDBNull(9), "", myReader.GetValue(9))
            mvarGhiChu2 = IIf(myReader.IsDBNull(10), "", myReader.GetValue(10))
            mvarFlagType = IIf(myReader.IsDBNull(11), 0, myReader.GetValue(11))
            mvarNguoiDung.ID = IIf(myReader.IsDBNull(12), 0, myReader.GetValue(12))
            mvarTGTN = IIf(myReader.IsDBNull(13), BNH_MIN_DATE, myReader.GetValue(13))
            mvarNguoiDung2.ID = IIf(myReader.IsDBNull(14), 0, myReader.GetValue(14))
            mvarTGTN2 = IIf(myReader.IsDBNull(15), BNH_MIN_DATE, myReader.GetValue(15))
            Return True
        Catch ex As Exception
            ' After the message the function returns False by default. Fields assigned before the
            ' error keep their new values.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Overrides Function Load() As Boolean
        Dim myCom As New SqlClient.SqlCommand
        Dim myReader As SqlClient.SqlDataReader
        Try
            ' Uses the current ID, so ID must be set before Load; only the first row is read.
            myCom.CommandText = TableName + "_Load"
            myCom.Connection = DBWork
            myCom.CommandType = CommandType.StoredProcedure
            myCom.Parameters.AddWithValue("@mvarID", mvarID)
            myReader = myCom.ExecuteReader
            ' When no row comes back, Load is never assigned and returns False, leaving the fields
            ' untouched.
            If myReader.Read Then Load = GetObject(myReader)
            myReader.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Inserts when ID = 0 (the new key comes back in @mvarID), else updates, in one SqlTransaction.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Dim myCom As New SqlClient.SqlCommand
        Dim myTrans As SqlClient.SqlTransaction = Nothing
        Try
            ' BeginTransaction needs DBWork to be open. The procedure call and the read-back of
            ' the key share this transaction.
            myTrans = DBWork.BeginTransaction
            myCom.Connection = DBWork
            myCom.Transaction = myTrans
            myCom.CommandType = CommandType.StoredProcedure
            If mvarGUID = Guid.Empty Then mvarGUID = Guid.NewGuid
            ' Example: a new deposit has ID 0, so DATA_FOEventDeposite_Insert runs with @mvarID as
            ' InputOutput. If the procedure writes 57, mvarID becomes 57, and the next Save runs
            ' DATA_FOEventDeposite_Update with @mvarID as input only.
            myCom.CommandText = TableName + IIf(mvarID = 0, "_Insert", "_Update")
            myCom.Parameters.AddWithValue("@mvarParent", mvarParent)
            myCom.Parameters.AddWithValue("@mvarGUID", mvarGUID)
            myCom.Parameters.AddWithValue("@mvarParentGUID", mvarParentGUID)
            myCom.Parameters.AddWithValue("@mvarNgayThang", mvarNgayThang)
            myCom.Parameters.AddWithValue("@mvarNguoiDat", mvarNguoiDat)
            myCom.Parameters.AddWithValue("@mvarCMT", mvarCMT)
            myCom.Parameters.AddWithValue("@mvarSoTien", mvarSoTien)
            myCom.Parameters.AddWithValue("@mvarPaymentBy", mvarPaymentBy)
            myCom.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)
            myCom.Parameters.AddWithValue("@mvarGhiChu2", mvarGhiChu2)
            myCom.Parameters.AddWithValue("@mvarFlagType", mvarFlagType)
            myCom.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
            myCom.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)
            myCom.Parameters.AddWithValue("@mvarNguoiDung2", mvarNguoiDung2.ID)
            myCom.Parameters.AddWithValue("@mvarTGTN2", mvarTGTN2)
            Dim pID As SqlClient.SqlParameter = myCom.Parameters.AddWithValue("@mvarID", mvarID)
            pID.Direction = IIf(mvarID = 0, ParameterDirection.InputOutput, ParameterDirection.Input)
            myCom.ExecuteNonQuery()
            ' pID.Value is an Object holding what the procedure wrote, converted to Integer here;
            ' an update leaves mvarID unchanged.
            If mvarID = 0 Then mvarID = pID.Value
            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' myTrans is Nothing only when BeginTransaction itself failed. Otherwise the statement
            ' is rolled back and the function returns False.
            If myTrans IsNot Nothing Then myTrans.Rollback()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Overrides Function Delete() As Boolean
        Dim myCom As New SqlClient.SqlCommand
        Try
            ' Deletes by the current ID alone, outside any transaction. True means the procedure
            ' raised no error, not that a row existed.
            myCom.CommandText = TableName + "_Delete"
            myCom.Connection = DBWork
            myCom.CommandType = CommandType.StoredProcedure
            myCom.Parameters.AddWithValue("@mvarID", mvarID)
            myCom.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Sub New()
        MyBase.New()
        TableName = "DATA_FOEventDeposite"
    End Sub
    Public Sub New(ByVal Table As String)
        MyBase.New()
        ' Lets the collection pass its own TableName, as LoadByParent does, so items use the same
        ' procedure prefix as the collection that loaded them.
        TableName = Table
    End Sub
End Class
