' Represents one rate-code row with its discount values, audit users and times, date range, market
' and detail lines, and moves it between this object and a SQL Server or Access database through
' stored procedures named after TableName. Load and LoadByMa open a reader and pass it to
' GetObject, which fills the fields by column position, closes the reader, then loads the two
' users, the market and the detail collection. Save inserts when ID is 0 and updates otherwise,
' then may write an audit record and saves each detail under the resulting ID. Copy clones the
' record with ID 0 and fresh detail copies, so saving the copy inserts a new set. The database
' methods catch their own errors, show them in a message box and do not rethrow.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports BLData60
Imports BNH_SECURYTY05
Imports BSHotelSercurity
Imports BSHotelSercurity.BSHSubFunctions
Public Class BFORateCode
    Inherits BNHBaseDataClass
    ''' <summary>
    ''' Shared by every instance and raised by one in each constructor, so it holds the number of
    ''' rate-code objects created so far in the process.
    ''' </summary>
    Private Shared mvarCount As Integer
    ''' <summary>
    ''' This instance's snapshot of mvarCount taken at construction, exposed through Count; for
    ''' example, the third object built has Count 3.
    ''' </summary>
    Private mvarCountMe As Integer
    ''' <summary>
    ''' Defaults to True, so the SQL Server Save writes an audit record after each commit unless a
    ''' caller turns this off.
    ''' </summary>
    Private mvarIsSpyAction As Boolean = True
    Public ReadOnly Property Count() As Integer
        Get
            Count = mvarCountMe
        End Get
    End Property
    Public Property IsSpyAction() As Boolean
        Get
            IsSpyAction = mvarIsSpyAction
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSpyAction = Value
        End Set
    End Property

    ''' <summary>
    ''' Only the market's ID is stored with the rate code; GetObject sets it from column 16 and then
    ''' calls Load on this object to fill the rest.
    ''' </summary>
    Private mvarMarket As New BLMaTenParent(TABLE_ReserMarket)
    Public Property Market As BLMaTenParent
        Get
            Market = mvarMarket
        End Get
        Set(ByVal value As BLMaTenParent)
            mvarMarket = value
        End Set
    End Property
    ''' <summary>
    ''' A NULL date column loads as BNH_MIN_DATE, so that value marks a rate code with no end date
    ''' set.
    ''' </summary>
    Private mvarDateTo As Date = BNH_MIN_DATE
    Public Property DateTo() As Date
        Get
            DateTo = mvarDateTo
        End Get
        Set(ByVal Value As Date)

            mvarDateTo = Value

        End Set
    End Property
    Private mvarDateFrom As Date = BNH_MIN_DATE
    Public Property DateFrom() As Date
        Get
            DateFrom = mvarDateFrom
        End Get
        Set(ByVal Value As Date)

            mvarDateFrom = Value

        End Set
    End Property
    ''' <summary>
    ''' An ID of 0 means the row is not stored yet: Save then inserts, and both Delete overloads
    ''' return True without touching the database.
    ''' </summary>
    Private mvarID As Integer 'local copy
    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)

            mvarID = Value

        End Set
    End Property
    ''' <summary>
    ''' Saved with the row and used by DeleteByParent as the key of the rows it removes.
    ''' </summary>
    Private mvarParrent As Integer 'local copy
    Public Property Parrent() As Integer
        Get
            Parrent = mvarParrent
        End Get
        Set(ByVal Value As Integer)

            mvarParrent = Value

        End Set
    End Property
    Private mvarMa As String = ""
    Public Property Ma() As String
        Get
            Ma = mvarMa
        End Get
        Set(ByVal Value As String)
            mvarMa = Value
        End Set
    End Property
    Private mvarTen As String = ""
    Public Property Ten() As String
        Get
            Ten = mvarTen
        End Get
        Set(ByVal Value As String)
            mvarTen = Value
        End Set
    End Property
    Private mvarGhiChu As String = ""
    Public Property GhiChu() As String
        Get
            GhiChu = mvarGhiChu
        End Get
        Set(ByVal Value As String)
            mvarGhiChu = Value
        End Set
    End Property
    ''' <summary>
    ''' The four discount values load as 0 when their columns are NULL and are saved unchanged; no
    ''' range is checked here.
    ''' </summary>
    Private mvarDiscountFB As Double
    Public Property DiscountFB() As Double
        Get
            DiscountFB = mvarDiscountFB
        End Get
        Set(ByVal Value As Double)
            mvarDiscountFB = Value
        End Set
    End Property
    Private mvarDiscountLaundry As Double
    Public Property DiscountLaundry() As Double
        Get
            DiscountLaundry = mvarDiscountLaundry
        End Get
        Set(ByVal Value As Double)
            mvarDiscountLaundry = Value
        End Set
    End Property
    Private mvarDiscountOther As Double
    Public Property DiscountOther() As Double
        Get
            DiscountOther = mvarDiscountOther
        End Get
        Set(ByVal Value As Double)
            mvarDiscountOther = Value
        End Set
    End Property
    Private mvarDiscountMinibar As Double
    Public Property DiscountMinibar() As Double
        Get
            DiscountMinibar = mvarDiscountMinibar
        End Get
        Set(ByVal Value As Double)
            mvarDiscountMinibar = Value
        End Set
    End Property
    Private mvarNguoiDung As New BSNguoiDung
    Public Property NguoiDung() As BSNguoiDung
        Get
            NguoiDung = mvarNguoiDung
        End Get
        Set(ByVal Value As BSNguoiDung)
            mvarNguoiDung = Value
        End Set
    End Property
    Private mvarCapDo As Integer
    Public Property CapDo() As Integer
        Get
            CapDo = mvarCapDo
        End Get
        Set(ByVal Value As Integer)
            mvarCapDo = Value
        End Set
    End Property
    ''' <summary>
    ''' Passed to GetServeDate before every save, in both overloads, so each save sends whatever
    ''' value that call leaves here.
    ''' </summary>
    Private mvarTGTN As Date = BNH_MIN_DATE
    Public Property TGTN() As Date
        Get
            TGTN = mvarTGTN
        End Get
        Set(ByVal Value As Date)
            mvarTGTN = Value
        End Set
    End Property
    ''' <summary>
    ''' On insert the first user's ID is saved in this slot; on update this object's own ID is sent,
    ''' so a loaded record keeps the user it was first inserted with.
    ''' </summary>
    Private mvarNguoiDung2 As New BSNguoiDung
    Public Property NguoiDung2() As BSNguoiDung
        Get
            NguoiDung2 = mvarNguoiDung2
        End Get
        Set(ByVal Value As BSNguoiDung)
            mvarNguoiDung2 = Value
        End Set
    End Property
    ''' <summary>
    ''' Passed to GetServeDate only when inserting, so on later updates the loaded value is sent
    ''' back unchanged.
    ''' </summary>
    Private mvarTGTN2 As Date = BNH_MIN_DATE
    Public Property TGTN2() As Date
        Get
            TGTN2 = mvarTGTN2
        End Get
        Set(ByVal Value As Date)
            mvarTGTN2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Child lines tied to this rate code by its ID; filled by GetObject and saved after the header
    ''' in both Save overloads.
    ''' </summary>
    Private mvarRateCodeDetails As New BFOColRateCodeDetails
    Public Property RateCodeDetails As BFOColRateCodeDetails
        Get
            RateCodeDetails = mvarRateCodeDetails
        End Get
        Set(ByVal value As BFOColRateCodeDetails)
            mvarRateCodeDetails = value
        End Set
    End Property
    ''' <summary>
    ''' When left as Nothing, GetObject keeps the detail collection's own table name.
    ''' </summary>
    Private mvarTableNameRateCodeDetails As String
    Public Property TableNameRateCodeDetails As String
        Get
            TableNameRateCodeDetails = mvarTableNameRateCodeDetails
        End Get
        Set(ByVal value As String)
            mvarTableNameRateCodeDetails = value
        End Set
    End Property
    ''' <summary>
    ''' Reads at most one row; the column order 0 to 16 must match the select of the _Load and
    ''' _Load_ByMa procedures. If no row is returned, the fields keep their previous values, yet the
    ''' users, details and market are still loaded with those values.
    ''' </summary>
    Private Function GetObject(ByRef myReader As SqlDataReader) As Boolean
        Try
            If myReader.Read Then
                ' IIf evaluates both branches, but GetValue on a NULL column returns DBNull
                ' without throwing, and Option Strict Off lets the chosen Object convert to the
                ' field's type.
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParrent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarMa = IIf(myReader.IsDBNull(2), "", myReader.GetValue(2))
                mvarTen = IIf(myReader.IsDBNull(3), "", myReader.GetValue(3))
                mvarGhiChu = IIf(myReader.IsDBNull(4), "", myReader.GetValue(4))
                mvarDiscountFB = IIf(myReader.IsDBNull(5), 0, myReader.GetValue(5))
                mvarDiscountLaundry = IIf(myReader.IsDBNull(6), 0, myReader.GetValue(6))
                mvarDiscountOther = IIf(myReader.IsDBNull(7), 0, myReader.GetValue(7))
                mvarDiscountMinibar = IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8))
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarCapDo = IIf(myReader.IsDBNull(10), 0, myReader.GetValue(10))
                mvarTGTN = IIf(myReader.IsDBNull(11), BNH_MIN_DATE, myReader.GetValue(11))
                mvarNguoiDung2.ID = IIf(myReader.IsDBNull(12), 0, myReader.GetValue(12))
                mvarTGTN2 = IIf(myReader.IsDBNull(13), BNH_MIN_DATE, myReader.GetValue(13))
                mvarDateFrom = IIf(myReader.IsDBNull(14), BNH_MIN_DATE, myReader.GetValue(14))
                mvarDateTo = IIf(myReader.IsDBNull(15), BNH_MIN_DATE, myReader.GetValue(15))
                mvarMarket.ID = IIf(myReader.IsDBNull(16), 0, myReader.GetValue(16))
            End If
            ' A connection can only have one open data reader at a time unless multiple active
            ' result sets are enabled, so the reader is closed before the related objects run
            ' their own queries on DBWork.
            myReader.Close()
            'Get UserNote  
            mvarNguoiDung.DBWork = Me.DBWork
            mvarNguoiDung.DataIOMethod = Me.DataIOMethod
            mvarNguoiDung.Load()
            mvarNguoiDung2.DBWork = Me.DBWork
            mvarNguoiDung2.DataIOMethod = Me.DataIOMethod
            mvarNguoiDung2.Load()
            ' Setting this before LoadByParent lets one caller read details from another table.
            If TableNameRateCodeDetails IsNot Nothing Then
                mvarRateCodeDetails.TableName = TableNameRateCodeDetails
            End If
            mvarRateCodeDetails.DBWork = Me.DBWork
            ' Details are looked up by this row's ID, so they must be loaded after the fields
            ' above are read.
            mvarRateCodeDetails.LoadByParent(mvarID, Nothing)

            mvarMarket.DBWork = Me.DBWork
            mvarMarket.DataIOMethod = Me.DataIOMethod
            mvarMarket.Load()

            ' Reached only when no step threw; on any exception the message is shown and the
            ' function returns its default False.
            GetObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    'ByID
    Public Overrides Function Load() As Boolean
        Dim mySQL As String
        Dim myCommand As New SqlCommand
        Try
            ' The procedure name is built from TableName, which the second constructor can
            ' replace, so the same class can serve other tables with the same layout.
            mySQL = TableName & "_Load"
            myCommand.CommandText = mySQL
            myCommand.Connection = DBWork
            ' Looks up by the ID the caller set before calling Load.
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlDataReader
            myReader = myCommand.ExecuteReader
            ' GetObject shows its own errors and does not throw. Load returns True even when no row
            ' was found, and False when loading failed.
            If Not GetObject(myReader) Then Return False
            myReader = Nothing
            myCommand = Nothing
            Load = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    'by Ma
    Public Function LoadByMa() As Boolean
        Dim mySQL As String
        Dim myCommand As New SqlCommand
        Try
            ' Looks up by the Ma value the caller set beforehand; if several rows match, GetObject
            ' reads only the first.
            mySQL = TableName & "_Load_ByMa"
            myCommand.CommandText = mySQL
            myCommand.Connection = DBWork
            myCommand.Parameters.AddWithValue("@mvarMa", mvarMa)
            myCommand.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlDataReader
            myReader = myCommand.ExecuteReader
            If Not GetObject(myReader) Then Return False
            myCommand = Nothing
            LoadByMa = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Overrides Function Save() As Boolean
        Dim myTrans As SqlTransaction
        Dim myCommand As New SqlCommand
        Dim IsUpdate As Boolean
        ' The choice between insert and update is made once here, and IsUpdate carries it to the
        ' audit record after mvarID has been overwritten.
        If mvarID = 0 Then 'New object
            myCommand.CommandText = TableName & "_Insert"
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            ' On insert @mvarID is an output parameter through which the procedure returns the new
            ' key.
            myCommand.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else 'Update
            IsUpdate = True
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandText = TableName & "_Update"
        End If
        myCommand.Connection = DBWork
        myCommand.CommandType = CommandType.StoredProcedure

        myCommand.Parameters.AddWithValue("@mvarParrent", mvarParrent)

        myCommand.Parameters.AddWithValue("@mvarMa", mvarMa)
        myCommand.Parameters.AddWithValue("@mvarTen", mvarTen)
        myCommand.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)
        myCommand.Parameters.AddWithValue("@mvarDiscountFB", mvarDiscountFB)
        myCommand.Parameters.AddWithValue("@mvarDiscountLaundry", mvarDiscountLaundry)
        myCommand.Parameters.AddWithValue("@mvarDiscountOther", mvarDiscountOther)
        myCommand.Parameters.AddWithValue("@mvarDiscountMinibar", mvarDiscountMinibar)
        myCommand.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
        myCommand.Parameters.AddWithValue("@mvarCapDo", mvarCapDo)

        GetServeDate(mvarTGTN, DBWork)

        myCommand.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)
        ' Tests mvarID again, still 0 for a new object at this point, so the creator also goes in
        ' as the second user and the second time is set only on insert.
        If mvarID = 0 Then
            myCommand.Parameters.AddWithValue("@mvarNguoiDung2", mvarNguoiDung.ID)
            GetServeDate(mvarTGTN2, DBWork)
        Else
            myCommand.Parameters.AddWithValue("@mvarNguoiDung2", mvarNguoiDung2.ID)
        End If
        myCommand.Parameters.AddWithValue("@mvarTGTN2", mvarTGTN2)
        myCommand.Parameters.AddWithValue("@mvarDateFrom", mvarDateFrom)
        myCommand.Parameters.AddWithValue("@mvarDateTo", mvarDateTo)
        myCommand.Parameters.AddWithValue("@mvarMarketCode", mvarMarket.ID)
        Try

            ' Created inside Try so a failure to begin the transaction falls into the handler,
            ' where a Nothing transaction is skipped.
            myTrans = DBWork.BeginTransaction
            myCommand.Transaction = myTrans

            myCommand.ExecuteNonQuery()
            If mvarID = 0 Then 'Update back A_ID
                ' The new key is read from the output parameter before the commit and is used by
                ' the audit record and the details below.
                mvarID = (myCommand.Parameters("@mvarID").Value)
            End If
            ' The commit happens before the audit record and detail saves, because a SqlCommand on
            ' a connection with a pending local transaction must be given that transaction; as a
            ' result a failure in those later steps does not undo the header row.
            myTrans.Commit()
            If mvarIsSpyAction = True Then

                Dim myAction As New BSTheoDoiHanhDong
                myAction.DBWork = Me.DBWork
                myAction.DataIOMethod = Me.DataIOMethod
                myAction.Parent = mvarNguoiDung
                myAction.ObjectID = mvarID
                If IsUpdate = True Then
                    myAction.ActionID = BSTheoDoiAction.Edit
                Else
                    myAction.ActionID = BSTheoDoiAction.Add
                End If
                ' The audit record uses the fixed table number 36 together with the new or
                ' existing ID.
                myAction.TableID = 36
                GetServeDate(myAction.NgayThang, DBWork)
                myAction.Save()
            End If

            ' Each detail gets this object's connection, IO method and ID as parent before saving,
            ' so new details on a new rate code link to the key just returned.
            For Each dbObject1 As BFORateCodeDetails In mvarRateCodeDetails
                dbObject1.DBWork = Me.DBWork
                dbObject1.DataIOMethod = Me.DataIOMethod
                dbObject1.Parent = mvarID
                dbObject1.Save()
            Next

            Save = True
        Catch ex As Exception
            ' After Commit the transaction's Connection becomes Nothing, so an exception raised by
            ' the audit record or a detail save skips the rollback instead of calling it on a
            ' finished transaction.
            If myTrans IsNot Nothing AndAlso myTrans.Connection IsNot Nothing Then myTrans.Rollback()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        myCommand = Nothing
    End Function
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        ' Runs over the Access connection without a transaction or audit record; the key of a new
        ' row is fetched separately after the insert.
        Dim myCommand As New OleDb.OleDbCommand
        If mvarID = 0 Then 'New object
            myCommand.CommandText = TableName & "_Insert"
        Else 'Update
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandText = TableName & "_Update"
        End If
        myCommand.Connection = ACCWork
        myCommand.CommandType = CommandType.StoredProcedure

        ' OleDb binds parameters by position rather than by name, so the order of these calls must
        ' match the parameter order of the Access query, with @mvarID first only on update.
        myCommand.Parameters.AddWithValue("@mvarParrent", mvarParrent)

        myCommand.Parameters.AddWithValue("@mvarMa", mvarMa)
        myCommand.Parameters.AddWithValue("@mvarTen", mvarTen)
        myCommand.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)
        myCommand.Parameters.AddWithValue("@mvarDiscountFB", mvarDiscountFB)
        myCommand.Parameters.AddWithValue("@mvarDiscountLaundry", mvarDiscountLaundry)
        myCommand.Parameters.AddWithValue("@mvarDiscountOther", mvarDiscountOther)
        myCommand.Parameters.AddWithValue("@mvarDiscountMinibar", mvarDiscountMinibar)
        myCommand.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
        myCommand.Parameters.AddWithValue("@mvarCapDo", mvarCapDo)
        GetServeDate(mvarTGTN, DBWork)

        myCommand.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)
        If mvarID = 0 Then

            myCommand.Parameters.AddWithValue("@mvarNguoiDung2", mvarNguoiDung.ID)
            GetServeDate(mvarTGTN2, DBWork)
        Else
            myCommand.Parameters.AddWithValue("@mvarNguoiDung2", mvarNguoiDung2.ID)
        End If
        myCommand.Parameters.AddWithValue("@mvarTGTN2", mvarTGTN2)
        myCommand.Parameters.AddWithValue("@mvarMarketCode", mvarMarket.ID)
        Try
            myCommand.ExecuteNonQuery()
            ' @@IDENTITY must run on the same connection straight after the insert. If it fails,
            ' the message is shown, mvarID stays 0, and Save returns False without saving the details.
            If mvarID = 0 Then 'Update back A_ID
                Dim mvarIDComm As New OleDb.OleDbCommand
                mvarIDComm.Connection = ACCWork
                mvarIDComm.CommandText = "SELECT @@IDENTITY "
                Try
                    mvarID = (mvarIDComm.ExecuteScalar())
                    mvarIDComm = Nothing
                Catch ex As Exception
                    mvarIDComm = Nothing
                    MessageBox.Show(ex.Message.ToString & "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End Try
            End If
            ' Every detail is saved through its own Access overload with this object's ID as
            ' parent, whether the header was inserted or updated.
            For Each ChildObj As BFORateCodeDetails In mvarRateCodeDetails
                ChildObj.Parent = mvarID
                Dim mvarIsAccess As Boolean = True
                ChildObj.Save(mvarIsAccess)
            Next
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        myCommand = Nothing
    End Function

    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As BFORateCode
        Try
            ' The object built by New is replaced at once by a shallow clone, so the copy shares
            ' the same user and market objects as the original while its value fields are
            ' independent.
            Copy = New BFORateCode
            Copy = CType(Me.MemberwiseClone(), BFORateCode)
            ' The copy takes the counter's current value; for example, with three objects already
            ' made, New raises the counter to 4 and the copy's Count is 4.
            Copy.mvarCountMe = mvarCount
            Copy.ID = 0

            ' The copy takes copies of the details with ID and parent 0, so they are inserted again
            ' and linked to the new parent ID during Save, and the original keeps its own.
            Copy.RateCodeDetails = New BFOColRateCodeDetails
            For Each Obj1 As BFORateCodeDetails In mvarRateCodeDetails
                ' Each detail's own Copy is used, and its parent is set to 0 until the copy's Save
                ' assigns the new ID.
                Dim Obj1Copy As BFORateCodeDetails = Obj1.Copy()
                Obj1Copy.Parent = 0
                Copy.RateCodeDetails.Add(Obj1Copy)
            Next

            ' With IsSave True the copy is inserted at once, over Access when IsAccess is True and
            ' over SQL Server otherwise; a failed save is only shown in its message box and the
            ' copy is still returned.
            If IsSave = True Then
                If IsAccess = False Then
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
    ''' Removes the row with this ID through the _Delete procedure; an exception shows a message and
    ''' the function returns its default False.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        'Delete By ID
        Dim myCommand As New SqlCommand
        If mvarID = 0 Then
            Delete = True
            Exit Function
        End If
        myCommand = New SqlCommand
        myCommand.CommandText = TableName & "_Delete"
        myCommand.Connection = DBWork
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.AddWithValue("@mvarID", mvarID)
        Try
            myCommand.ExecuteNonQuery()
            ' The details go only once the rate code itself is deleted. The loop body runs at most
            ' once: DeleteByParent is called on the first detail only, and not at all when the
            ' collection is empty.
            For Each ChildObj As BFORateCodeDetails In mvarRateCodeDetails
                ChildObj.DeleteByParent()
                Exit For
            Next
            Delete = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Try
        End Try
        myCommand = Nothing
    End Function
    ''' <summary>
    ''' Same as Delete but over ACCWork, and it sets False explicitly when the delete fails.
    ''' </summary>
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        'Delete By ID
        Dim myCommand As New OleDb.OleDbCommand
        If mvarID = 0 Then
            Delete = True
            Exit Function
        End If
        myCommand = New OleDb.OleDbCommand
        myCommand.CommandText = TableName & "_Delete"
        myCommand.Connection = ACCWork
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.AddWithValue("@mvarID", mvarID)
        Try
            myCommand.ExecuteNonQuery()
            For Each ChildObj As BFORateCodeDetails In mvarRateCodeDetails
                ChildObj.DeleteByParent(True)
                Exit For
            Next
            Delete = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Delete = False
            Exit Try
        End Try
        myCommand = Nothing
    End Function
    ''' <summary>
    ''' Runs TableName_Delete_ByParent with this object's own Parrent value rather than its ID; an
    ''' exception shows a message and the function returns False.
    ''' </summary>
    Public Function DeleteByParent() As Boolean
        Dim myCommand As New SqlCommand
        ' The guard tests mvarParrent, the same value the rows are removed by.
        If mvarParrent = 0 Then
            DeleteByParent = True
            Exit Function
        End If
        myCommand = New SqlCommand
        myCommand.CommandText = TableName & "_Delete_ByParent"
        myCommand.Connection = DBWork
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.AddWithValue("@mvarParrent", mvarParrent)
        Try
            myCommand.ExecuteNonQuery()
            DeleteByParent = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Try
        End Try
        myCommand = Nothing
    End Function
    ''' <summary>
    ''' The Access form of DeleteByParent, over ACCWork, with the same guard on a Parrent of 0.
    ''' </summary>
    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDb.OleDbCommand
        If mvarParrent = 0 Then
            DeleteByParent = True
            Exit Function
        End If
        myCommand = New OleDb.OleDbCommand
        myCommand.CommandText = TableName & "_Delete_ByParent"
        myCommand.Connection = ACCWork
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.AddWithValue("@mvarParrent", mvarParrent)
        Try
            myCommand.ExecuteNonQuery()
            DeleteByParent = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            DeleteByParent = False
            Exit Try
        End Try
        myCommand = Nothing
    End Function
    ''' <summary>
    ''' Returns the trimmed name, so an object placed in a list shows its Ten without padding.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mvarTen.Trim
    End Function
    ''' <summary>
    ''' Every constructor raises the shared counter first, so Count reflects creation order, then
    ''' points the base at the default rate-code table.
    ''' </summary>
    Public Sub New()
        mvarCount = mvarCount + 1
        mvarCountMe = mvarCount
        MyBase.TableName = TABLE_RateCode
    End Sub
    Public Sub New(ByVal Table As String)
        mvarCount = mvarCount + 1
        mvarCountMe = mvarCount
        MyBase.TableName = TABLE_RateCode
        ' The default table name is set first and then replaced by the given one, so every
        ' procedure name in this class is built from Table.
        TableName = Table
    End Sub
End Class
