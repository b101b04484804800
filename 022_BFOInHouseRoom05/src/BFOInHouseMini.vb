' Represents one room stay as a data object with room, guest, rate, reservation, group and hotel
' details, plus database lookups on stay records. Most members are plain property and
' backing-field pairs. The shared helpers open their own connection from a connection string or
' take one from the caller, and they call stored procedures for extra-charge totals and lists and
' for group room-charge totals. The instance methods read DATA_FOTransactRooms through the
' inherited DBWork connection, keyed on mvarID, so DBWork must be open and mvarID set before they
' are called. GetArrival_Departure and GetRateCode fill read-only properties that keep their
' defaults until those methods run, and failures come back as 0, -1, False or an empty table
' rather than as exceptions.
Imports System.Windows.Forms

Partial Public Class BFOInHouseMini
    Inherits BLData60.BNHBaseDataClass

    Private mvarCountMe As Integer
    Private _ApplyRateDetails As BFOInHouseRoom.ApplyRate
    Private _ConnectStringPRIRELORServer As String

    ''' <summary>
    ''' Room type and rate code are each held twice, as an integer id and as a Guid. These pairs are
    ''' set independently here, so a caller that changes one should keep its partner in step.
    ''' </summary>
    Private _RoomTypeId As Integer
    Private _RoomTypeGuid As System.Guid
    Private _RateCodeId As Integer
    Private _RateCodeGuid As System.Guid
    Private _ResMarketID As Integer
    Private _ResTypeID As Integer
    Private _ResSourceID As Integer
    Private _ResChanelID As Integer
    Private _PackageID As Integer
    Private _IsNoBKF As Boolean
    Private _DoNotMove As Boolean
    Private _GroupMaster As Integer
    Private _guestCountryId As Integer
    Private _guestCountryCode As String
    Private _guestProvince As String
    Private _guestDistrict As String
    Private _guestVillage As String
    Private _guestAddress As String
    Private _guestSoNhaDuong As String
    Private _guestPhone As String
    Private _TicketCode As String
    Private _IsNet As Boolean
    Private mvarID As Integer
    ''' <summary>
    ''' Group key passed to LoadByParent in GetTotalAmountGroup_OLD to gather the rooms that are
    ''' summed together.
    ''' </summary>
    Private mvarParent As Integer
    Private mvarRoom As String
    Private mvarRoomType As String
    Private mvarGuestFirstName As String
    Private mvarGuestLastName As String
    ''' <summary>
    ''' The property Arrival does not return this field. Arrival returns mvarArrival, which is
    ''' filled from the database by GetArrival_Departure.
    ''' </summary>
    Private mvarArrivalDate As Date
    Private mvarDepartureDate As Date
    Private mvarComments As String
    Private mvarCompany As String
    Private mvarAgent As String
    Private mvarStatus As TypeStatusRoom
    Private mvarFlagType As TypeFlag
    Private mvarCompanyID As Integer
    Private mvarAgentID As Integer
    Private mvarGuestID As Integer
    Private mvarParentMe As Integer
    Private mvarRate As Double
    Private mvarFloor As Integer
    Private mvarRoomID As Integer
    Private mvarStatusAssign As BFOInHouseRoom.TypeStatusAssign
    Private mvarCapDo As Integer
    Private mvarStatusRoom As String
    Private mvarServerDate As Date
    Private mvarRateCode As String
    Private mvarGroupCode As String
    Private mvarGuestTitle As String
    Private mvarCity As String
    Private mvarPassport As String
    Private mvarTem_Deposite As Double
    Private mvarSumInformation As String
    Private mvarBirthday As Date
    Private mvarAddress As String
    Private mvarPackageCode As String

    Public Property ApplyRateDetails() As BFOInHouseRoom.ApplyRate
        Get
            Return _ApplyRateDetails
        End Get
        Set(ByVal value As BFOInHouseRoom.ApplyRate)
            _ApplyRateDetails = value
        End Set
    End Property
    Public Property ConnectStringPRIRELORServer() As String
        Get
            Return _ConnectStringPRIRELORServer
        End Get
        Set(ByVal value As String)
            _ConnectStringPRIRELORServer = value
        End Set
    End Property
    Public Property RoomTypeId() As Integer
        Get
            Return _RoomTypeId
        End Get
        Set(ByVal value As Integer)
            _RoomTypeId = value
        End Set
    End Property
    Public Property RoomTypeGuid() As System.Guid
        Get
            Return _RoomTypeGuid
        End Get
        Set(ByVal value As System.Guid)
            _RoomTypeGuid = value
        End Set
    End Property
    Public Property RateCodeId() As Integer
        Get
            Return _RateCodeId
        End Get
        Set(ByVal value As Integer)
            _RateCodeId = value
        End Set
    End Property
    Public Property RateCodeGuid() As System.Guid
        Get
            Return _RateCodeGuid
        End Get
        Set(ByVal value As System.Guid)
            _RateCodeGuid = value
        End Set
    End Property
    Public Property ResMarketID() As Integer
        Get
            Return _ResMarketID
        End Get
        Set(ByVal value As Integer)
            _ResMarketID = value
        End Set
    End Property
    Public Property ResTypeID() As Integer
        Get
            Return _ResTypeID
        End Get
        Set(ByVal value As Integer)
            _ResTypeID = value
        End Set
    End Property

    Public Property ResSourceID() As Integer
        Get
            Return _ResSourceID
        End Get
        Set(ByVal value As Integer)
            _ResSourceID = value
        End Set
    End Property
    Public Property ResChanelID() As Integer
        Get
            Return _ResChanelID
        End Get
        Set(ByVal value As Integer)
            _ResChanelID = value
        End Set
    End Property
    Public Property PackageID() As Integer
        Get
            Return _PackageID
        End Get
        Set(ByVal value As Integer)
            _PackageID = value
        End Set
    End Property

    Public Property IsNoBKF() As Boolean
        Get
            Return _IsNoBKF
        End Get
        Set(ByVal value As Boolean)
            _IsNoBKF = value
        End Set
    End Property
    Public Property DoNotMove() As Boolean
        Get
            Return _DoNotMove
        End Get
        Set(ByVal value As Boolean)
            _DoNotMove = value
        End Set
    End Property

    Public Property GroupMaster() As Integer
        Get
            Return _GroupMaster
        End Get
        Set(ByVal value As Integer)
            _GroupMaster = value
        End Set
    End Property

    Public Property guestCountryId() As Integer
        Get
            Return _guestCountryId
        End Get
        Set(ByVal value As Integer)
            _guestCountryId = value
        End Set
    End Property
    Public Property guestCountryCode() As String
        Get
            Return _guestCountryCode
        End Get
        Set(ByVal value As String)
            _guestCountryCode = value
        End Set
    End Property

    Public Property guestProvince() As String
        Get
            Return _guestProvince
        End Get
        Set(ByVal value As String)
            _guestProvince = value
        End Set
    End Property
    Public Property guestDistrict() As String
        Get
            Return _guestDistrict
        End Get
        Set(ByVal value As String)
            _guestDistrict = value
        End Set
    End Property
    Public Property guestVillage() As String
        Get
            Return _guestVillage
        End Get
        Set(ByVal value As String)
            _guestVillage = value
        End Set
    End Property
    Public Property guestAddress() As String
        Get
            Return _guestAddress
        End Get
        Set(ByVal value As String)
            _guestAddress = value
        End Set
    End Property
    Public Property guestSoNhaDuong() As String
        Get
            Return _guestSoNhaDuong
        End Get
        Set(ByVal value As String)
            _guestSoNhaDuong = value
        End Set
    End Property

    Public Property guestPhone() As String
        Get
            Return _guestPhone
        End Get
        Set(ByVal value As String)
            _guestPhone = value
        End Set
    End Property

    Public Property IsBlock() As BFOInHouseRoom.TypeStatusBlock
        Get
            Return _IsBlock
        End Get
        Set(ByVal value As BFOInHouseRoom.TypeStatusBlock)
            _IsBlock = value
        End Set
    End Property

    Private _IsBlock As BFOInHouseRoom.TypeStatusBlock

    Public Property TicketCode() As String
        Get
            Return _TicketCode
        End Get
        Set(ByVal value As String)
            _TicketCode = value
        End Set
    End Property

    Public Property IsNet() As Boolean
        Get
            Return _IsNet
        End Get
        Set(ByVal value As Boolean)
            _IsNet = value
        End Set
    End Property

    Public Shared Function GetExtraChargeTotal(ByVal strConnect As String, ByVal nTSRoomID As Int32, ByVal gTSRoomGUID As Guid) As Double
        ' Each call opens and disposes its own connection built from strConnect, independent of
        ' DBWork, so it can be called without an object instance.
        Using mSQLConnect As New SqlClient.SqlConnection(strConnect)
            Try
                mSQLConnect.Open()
                Using mSQLCmd As New SqlClient.SqlCommand("SP_ExtraCharge_GetTotalAmount", mSQLConnect)
                    mSQLCmd.CommandType = CommandType.StoredProcedure
                    mSQLCmd.Parameters.AddWithValue("@TSRoomID", nTSRoomID)
                    ' Guid.Empty is sent as DBNull rather than as the zero Guid, which lets the
                    ' procedure treat the Guid as not supplied and match on the integer ID.
                    If gTSRoomGUID <> Guid.Empty Then
                        mSQLCmd.Parameters.AddWithValue("@TSRoomGUID", gTSRoomGUID)
                    Else
                        mSQLCmd.Parameters.AddWithValue("@TSRoomGUID", DBNull.Value)
                    End If
                    Dim mTmp As Object = mSQLCmd.ExecuteScalar
                    If mTmp IsNot Nothing AndAlso IsNumeric(mTmp) Then
                        Return CDbl(mTmp)
                    End If
                End Using
            Catch ex As Exception
                ' The procedure name is used as the message box caption so the user can see which
                ' call failed. The user must dismiss the box before the method continues.
                MessageBox.Show(ex.Message.ToString(), "SP_ExtraCharge_GetTotalAmount", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Using
        ' This is reached on an error (after the message box), no row, or a non-numeric result,
        ' so callers cannot tell a failure from a total of zero.
        Return 0
    End Function
    ''' <summary>
    ''' Returns the extra-charge detail rows for one room stay from SP_ExtraCharge_GetDetails_List.
    ''' It uses the same parameter rules as GetExtraChargeTotal.
    ''' </summary>
    Public Shared Function GetExtraChargeList(ByVal strConnect As String, ByVal nTSRoomID As Int32, ByVal gTSRoomGUID As Guid) As DataTable
        ' The table is created before the connection is opened, so the caller always gets a
        ' non-Nothing DataTable. Because the Catch below is empty, an error gives an empty table,
        ' or whatever rows were filled before the error, with no message.
        Dim mTmpDT As New DataTable
        Using mSQLConnect As New SqlClient.SqlConnection(strConnect)
            Try
                mSQLConnect.Open()
                Using mSQLCmd As New SqlClient.SqlCommand("SP_ExtraCharge_GetDetails_List", mSQLConnect)
                    mSQLCmd.CommandType = CommandType.StoredProcedure
                    mSQLCmd.Parameters.AddWithValue("@TSRoomID", nTSRoomID)
                    ' An empty Guid becomes DBNull here, the same as in GetExtraChargeTotal.
                    If gTSRoomGUID <> Guid.Empty Then
                        mSQLCmd.Parameters.AddWithValue("@TSRoomGUID", gTSRoomGUID)
                    Else
                        mSQLCmd.Parameters.AddWithValue("@TSRoomGUID", DBNull.Value)
                    End If
                    ' The adapter runs the command on the connection that is already open and
                    ' loads every returned row into mTmpDT.
                    Using mDA As New SqlClient.SqlDataAdapter(mSQLCmd)
                        mDA.Fill(mTmpDT)
                    End Using
                End Using
            Catch ex As Exception
            End Try
        End Using

        Return mTmpDT
    End Function

    Private mvarColRateDetails As DATA_FOTransactRoomsRateDetails_Col
    Public Property ColRateDetails() As DATA_FOTransactRoomsRateDetails_Col
        Get
            Return mvarColRateDetails
        End Get
        Set(ByVal value As DATA_FOTransactRoomsRateDetails_Col)
            mvarColRateDetails = value

        End Set
    End Property
    Private mvarColExtraCharge As DATA_FOExtraCharge_Coll
    Public Property ColExtraCharge() As DATA_FOExtraCharge_Coll
        Get
            Return mvarColExtraCharge
        End Get
        Set(ByVal value As DATA_FOExtraCharge_Coll)
            mvarColExtraCharge = value

        End Set
    End Property
    Private mvarArrival As Date
    Public ReadOnly Property Arrival() As Date
        Get
            Return mvarArrival

        End Get
    End Property

    Private mvarDeparture As Date
    Public ReadOnly Property Departure() As Date
        Get
            Return mvarDeparture
        End Get
    End Property

    Private mvarRateCodeMa As String
    Public ReadOnly Property RateCodeMa() As String
        Get
            Return mvarRateCodeMa
        End Get
    End Property
    Private mvarRateCodeDisFB As Double
    Public ReadOnly Property RateCodeDisFB() As Double
        Get
            Return mvarRateCodeDisFB
        End Get

    End Property
    Private mvarRateCodeDisOther As Double
    Public ReadOnly Property RateCodeDisOther() As Double
        Get
            Return mvarRateCodeDisOther
        End Get

    End Property
    Private mvarRateCodeDisLaundry As Double
    Public ReadOnly Property RateCodeDisLaundry() As Double
        Get
            Return mvarRateCodeDisLaundry
        End Get

    End Property
    Private mvarRateCodeDisMinibar As Double
    Public ReadOnly Property RateCodeDisMinibar() As Double
        Get
            Return mvarRateCodeDisMinibar
        End Get

    End Property
    ''' <summary>
    ''' Reads the RateRef column of this stay's row over DBWork. A missing row, a NULL value or any
    ''' error all give 0, so 0 does not show which of these happened.
    ''' </summary>
    Public ReadOnly Property GetRateRef() As Double
        Get
            Try
                Dim cmd As New SqlClient.SqlCommand
                Dim str As String
                str = "Select RateRef from DATA_FOTransactRooms Where ID=@ID"
                cmd.CommandText = str
                cmd.Parameters.AddWithValue("@ID", mvarID)
                ' The command borrows the inherited DBWork connection and does not open it, so
                ' DBWork must already be open. If it is closed, the call throws, and the Catch
                ' returns 0.
                cmd.Connection = Me.DBWork
                cmd.CommandType = CommandType.Text
                Dim tmp As Object
                tmp = cmd.ExecuteScalar

                ' ExecuteScalar gives Nothing when there is no row and DBNull when the column is
                ' NULL. Both are checked before CDbl, because CDbl would throw on DBNull.
                If IsDBNull(tmp) = False AndAlso tmp IsNot Nothing Then
                    Return CDbl(tmp)
                Else
                    Return 0
                End If

            Catch ex As Exception
                Return 0
            End Try
        End Get
    End Property


    ''' <summary>
    ''' Adds the flat and the detail room charges for the group nGroupID, using the caller's open
    ''' connection DBW. For example, flat 1,200,000 plus details 300,000 returns 1,500,000 and sets
    ''' the two ByRef values to those parts.
    ''' </summary>
    Public Function GetTotalAmountGroup_RoomCharge(ByRef DBW As SqlClient.SqlConnection, ByVal nGroupID As Int32, ByRef dRoomRevFlat As Double, ByRef dRoomRevDetails As Double) As Double

        Try
            ' Each part returns -1 on its own failure instead of throwing, and that -1 is
            ' returned as the total rather than summed. Both parts are also
            ' handed back ByRef so the caller can show the split.
            dRoomRevFlat = GetTotalAmountGroup_RoomChargeFlat(DBW, nGroupID)
            dRoomRevDetails = GetTotalAmountGroup_RoomChargeDetails(DBW, nGroupID)
            ' If flat is -1 and details is 500, the result is -1, not 499. The -1 check must come
            ' before the sum.
            If dRoomRevFlat = -1 OrElse dRoomRevDetails = -1 Then Return -1
            Return dRoomRevFlat + dRoomRevDetails
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Sums room revenue and fixed charges over the rooms loaded for mvarParent. It resets both
    ''' ByRef totals to 0 first and returns their sum.
    ''' </summary>
    Public Function GetTotalAmountGroup_OLD(ByRef dRoomRev As Double, ByRef dFixCharge As Double) As Double
        Try
            ' The collection shares this object's DBWork connection, so that connection must be
            ' open when LoadByParent runs.
            Dim mCol As New BFOColInHouseMini
            mCol.DBWork = Me.DBWork
            mCol.LoadByParent(mvarParent)
            Dim ncount As Double = 0
            dRoomRev = 0
            ' The ByRef totals are cleared before the loop. If an exception is thrown partway
            ' through, the method returns 0, but the caller's variables keep the partial sums
            ' reached so far.
            dFixCharge = 0


            For Each p As BFOInHouseMini In mCol
                ' A room counts only when ParentMe is 0 and Status is at or below OutHouse,
                ' compared by the enum's underlying numeric value. Changing the order of
                ' TypeStatusRoom would change which rooms are summed.
                If p.ParentMe = 0 And p.Status <= TypeStatusRoom.OutHouse Then
                    dRoomRev += p.GetTotalAmountRoomRevenue(False)
                    dFixCharge += p.GetTotalAmountFixCharge()
                    ncount += 1
                End If
            Next

            Return dRoomRev + dFixCharge
        Catch ex As Exception
            Return 0
        End Try


    End Function

#Region "TÌNH TỔNG TIỀN CHO CÁCH 3, GÁN 4 ROOM LẠI VỚI NHAU"
    Public Shared Function GetTotalAmountGroup_RoomChargeFlat(ByRef DBW As SqlClient.SqlConnection, ByVal nGroupID As Int32) As Double
        Try
            Dim cmd As New SqlClient.SqlCommand
            Dim str As String = "DATA_FOTransactRooms_GetRoomChargeGroupFlat"
            cmd.CommandText = str
            cmd.Connection = DBW
            cmd.Parameters.AddWithValue("@mvarParent", nGroupID)
            cmd.CommandType = CommandType.StoredProcedure
            Dim tmp As Object = cmd.ExecuteScalar
            ' When the procedure returns no row or NULL, this If is skipped and the function ends
            ' with no Return, so Visual Basic returns the Double default of 0.
            If IsDBNull(tmp) = False AndAlso tmp IsNot Nothing Then
                Return CDbl(tmp)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "DATA_FOTransactRooms_GetRoomChargeGroupFlat", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End Try

    End Function

    Public Shared Function GetTotalAmountGroup_RoomChargeDetails(ByRef DBW As SqlClient.SqlConnection, ByVal nGroupID As Int32) As Double
        Try
            Dim cmd As New SqlClient.SqlCommand
            Dim str As String = "DATA_FOTransactRooms_GetRoomChargeGroupDetails"
            cmd.CommandText = str
            cmd.Connection = DBW
            cmd.Parameters.AddWithValue("@mvarParent", nGroupID)
            cmd.CommandType = CommandType.StoredProcedure
            Dim tmp As Object = cmd.ExecuteScalar
            If IsDBNull(tmp) = False AndAlso tmp IsNot Nothing Then
                Return CDbl(tmp)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "DATA_FOTransactRooms_GetRoomChargeGroupDetails", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Loads Arrival and Departure for this stay into mvarArrival and mvarDeparture over DBWork. It
    ''' returns True even when no row matches, and in that case the previous values are left
    ''' unchanged.
    ''' </summary>
    Public Function GetArrival_Departure() As Boolean
        Try
            Dim cmd As New SqlClient.SqlCommand
            Dim str As String
            str = "SELECT Arrival, Departure FROM DATA_FOTransactRooms WHERE ID=@ID"
            cmd.CommandText = str
            cmd.Parameters.AddWithValue("@ID", mvarID)
            cmd.Connection = Me.DBWork
            cmd.CommandType = CommandType.Text
            Dim dr As SqlClient.SqlDataReader
            dr = cmd.ExecuteReader
            If dr.Read Then
                ' A NULL date becomes the sentinel 1900-01-01, so callers can test for that date
                ' instead of handling DBNull. IIf evaluates both branches and returns Object,
                ' which is converted to Date when assigned.
                mvarArrival = IIf(dr.IsDBNull(0) = True, #1900-01-01#, dr.GetValue(0))
                mvarDeparture = IIf(dr.IsDBNull(1) = True, #1900-01-01#, dr.GetValue(1))
            End If
            ' The reader is closed before returning because DBWork is shared. A later command on
            ' the same connection would fail while this reader is still open.
            dr.Close()
            dr = Nothing
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Loads the discount percentages of the rate code linked to this stay. It joins
    ''' DATA_FOTransactRooms.RateCode to DMUC_FORateCode.ID and returns False on any error.
    ''' </summary>
    Public Function GetRateCode() As Boolean
        Dim str As String
        Dim dr As SqlClient.SqlDataReader = Nothing
        Try
            ' All four discounts are reset first, so a stay with no matching row or no rate code
            ' ends with zeros rather than values left from an earlier call.
            mvarRateCodeDisFB = 0
            mvarRateCodeDisOther = 0
            mvarRateCodeDisLaundry = 0
            mvarRateCodeDisMinibar = 0
            Dim cmd As New SqlClient.SqlCommand
            ' The reads below go by column position, so this select order (FB, Laundry, Other,
            ' Minibar, then Ma) must stay in line with indexes 0 to 3. Reordering the columns
            ' would put the wrong discount in each field.
            str = "SELECT dbo.DMUC_FORateCode.DiscountFB, dbo.DMUC_FORateCode.DiscountLaundry, " _
            & "dbo.DMUC_FORateCode.DiscountOther, dbo.DMUC_FORateCode.DiscountMinibar, dbo.DMUC_FORateCode.Ma " _
            & "FROM     dbo.DATA_FOTransactRooms INNER JOIN dbo.DMUC_FORateCode ON " _
            & "dbo.DATA_FOTransactRooms.RateCode = dbo.DMUC_FORateCode.ID " _
            & " WHERE  (dbo.DATA_FOTransactRooms.ID =@ID)"
            cmd.CommandText = str
            cmd.Parameters.AddWithValue("@ID", mvarID)
            cmd.Connection = Me.DBWork
            cmd.CommandType = CommandType.Text
            dr = cmd.ExecuteReader
            If dr.Read Then
                ' A NULL discount becomes 0. The Object returned by IIf is converted implicitly to
                ' Double when assigned.
                mvarRateCodeDisFB = IIf(dr.IsDBNull(0) = True, 0, dr.GetValue(0))
                mvarRateCodeDisLaundry = IIf(dr.IsDBNull(1) = True, 0, dr.GetValue(1))
                mvarRateCodeDisOther = IIf(dr.IsDBNull(2) = True, 0, dr.GetValue(2))
                mvarRateCodeDisMinibar = IIf(dr.IsDBNull(3) = True, 0, dr.GetValue(3))

            End If

            dr.Close()
            dr = Nothing
            Return True
        Catch ex As Exception
            ' The reader is closed on the error path as well, so that DBWork is not left with an
            ' open reader that would block later commands on the same connection.
            If dr IsNot Nothing Then dr.Close()
            Return False
        End Try
    End Function

    Private mvarHotelGUID As System.Guid
    Public Property HotelGUID() As System.Guid
        Get
            Return mvarHotelGUID
        End Get
        Set(ByVal value As System.Guid)
            mvarHotelGUID = value
        End Set

    End Property
    Private mvarHotelName As String
    Public Property HotelName() As String
        Get
            Return mvarHotelName
        End Get
        Set(ByVal value As String)
            mvarHotelName = value
        End Set

    End Property
    ''' <summary>
    ''' These are Guid counterparts of the integer parent and record keys. They are plain stored
    ''' values and are not read by the lookups here.
    ''' </summary>
    Private mvarParentMeGUID As System.Guid
    Public Property ParentMeGUID() As System.Guid
        Get
            Return mvarParentMeGUID
        End Get
        Set(ByVal value As System.Guid)
            mvarParentMeGUID = value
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

    Private mvarGUID As System.Guid
    Public Property GUID() As System.Guid
        Get
            Return mvarGUID
        End Get
        Set(ByVal value As System.Guid)
            mvarGUID = value
        End Set
    End Property
    Private mvarIsChangesArrival As Boolean
    Public Property IsChangesArrival() As Boolean
        Get
            Return mvarIsChangesArrival
        End Get
        Set(ByVal value As Boolean)
            mvarIsChangesArrival = value
        End Set

    End Property
    Private mvarIsChangedDeparture As Boolean
    Public Property IsChangedDeparture() As Boolean
        Get
            Return mvarIsChangedDeparture
        End Get
        Set(ByVal value As Boolean)
            mvarIsChangedDeparture = value
        End Set

    End Property
    Private mvarIsChangedProperty As Boolean
    Public Property IsChangedProperty() As Boolean
        Get
            Return mvarIsChangedProperty
        End Get
        Set(ByVal value As Boolean)
            mvarIsChangedProperty = value
        End Set

    End Property
    ''' <summary>
    ''' Joins the trimmed last name, a space and the trimmed first name. For example, last "X " and
    ''' first " Y" give "X Y". Both names must be set before this is read, because Trim is called on
    ''' each one.
    ''' </summary>
    Public ReadOnly Property GuestFullName() As String
        Get
            Return mvarGuestLastName.Trim & " " & mvarGuestFirstName.Trim

        End Get
    End Property

    ''' <summary>
    ''' Read-only exposure of mvarCountMe. Nothing in this class assigns that field.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            Return mvarCountMe
        End Get
    End Property

    Private mvarAllotmentGuid As Guid
    Public Property AllotmentGuid() As Guid
        Get
            Return mvarAllotmentGuid
        End Get
        Set(ByVal value As Guid)
            mvarAllotmentGuid = value
        End Set
    End Property

    Private mvarAllotmentId As Integer
    Public Property AllotmentId() As Integer
        Get
            Return mvarAllotmentId
        End Get
        Set(ByVal value As Integer)
            mvarAllotmentId = value
        End Set
    End Property


    Private mvarOTARoomTypeID As String
    Public Property OTARoomTypeID() As String
        Get
            Return mvarOTARoomTypeID
        End Get
        Set(ByVal value As String)
            mvarOTARoomTypeID = value
        End Set
    End Property


    Private mvarIsOTA As Boolean
    Public Property IsOTA() As Boolean
        Get
            Return mvarIsOTA
        End Get
        Set(ByVal value As Boolean)
            mvarIsOTA = value
        End Set
    End Property

    Private mvarOriginParent As Integer
    Public Property OriginParent() As Integer
        Get
            Return mvarOriginParent
        End Get
        Set(ByVal value As Integer)
            mvarOriginParent = value
        End Set
    End Property


    Private mvarSeriCall As Guid
    Public Property SeriCall() As Guid
        Get
            Return mvarSeriCall
        End Get
        Set(ByVal value As Guid)
            mvarSeriCall = value
        End Set
    End Property


    Private mvarDockGuid As Guid
    Public Property DockGuid() As Guid
        Get
            Return mvarDockGuid
        End Get
        Set(ByVal value As Guid)
            mvarDockGuid = value
        End Set
    End Property


    Private mvarNoPost As Boolean
    Public Property NoPost() As Boolean
        Get
            Return mvarNoPost
        End Get
        Set(ByVal value As Boolean)
            mvarNoPost = value
        End Set
    End Property

    Private mvarComp As Boolean
    Public Property Comp() As Boolean
        Get
            Return mvarComp
        End Get
        Set(ByVal value As Boolean)
            mvarComp = value
        End Set
    End Property

    Private mvarHouseUse As Boolean
    Public Property HouseUse() As Boolean
        Get
            Return mvarHouseUse
        End Get
        Set(ByVal value As Boolean)
            mvarHouseUse = value
        End Set

    End Property

    ''' <summary>
    ''' Room kind flag, typed with the enum from BLFOPhong05's BFOPhong. It is kept separate from
    ''' the RoomTypeId, RoomTypeGuid and RoomTypeName values.
    ''' </summary>
    Private mvarRoomTypeFlag As BLFOPhong05.BFOPhong.TypeRoom
    Public Property RoomTypeFlag() As BLFOPhong05.BFOPhong.TypeRoom
        Get
            Return mvarRoomTypeFlag
        End Get
        Set(ByVal value As BLFOPhong05.BFOPhong.TypeRoom)
            mvarRoomTypeFlag = value
        End Set

    End Property
    Private mvarRoomTypeName As String
    Public Property RoomTypeName() As String
        Get
            Return mvarRoomTypeName
        End Get
        Set(ByVal value As String)
            mvarRoomTypeName = value
        End Set
    End Property
    Private mvarSpecialsCodesText As String
    Public Property SpecialsCodesText() As String
        Get
            Return mvarSpecialsCodesText
        End Get
        Set(ByVal value As String)
            mvarSpecialsCodesText = value
        End Set
    End Property
    Private mvarPackageCodesText As String
    Public Property PackageCodesText() As String
        Get
            Return mvarPackageCodesText
        End Get
        Set(ByVal value As String)
            mvarPackageCodesText = value
        End Set
    End Property

    Private mvarResTypeName As String
    Public Property ResTypeName() As String
        Get
            Return mvarResTypeName
        End Get
        Set(ByVal value As String)
            mvarResTypeName = value
        End Set
    End Property
    Private mvarConfirmed As Boolean
    Public Property Confirmed() As Boolean
        Get
            Return mvarConfirmed
        End Get
        Set(ByVal value As Boolean)
            mvarConfirmed = value
        End Set
    End Property
    Private mvarSpecials As String
    Public Property Specials() As String
        Get
            Return mvarSpecials
        End Get
        Set(ByVal value As String)
            mvarSpecials = value
        End Set
    End Property
    Private mvarPackageName As String
    Public Property PackageName() As String
        Get
            Return mvarPackageName
        End Get
        Set(ByVal value As String)
            mvarPackageName = value
        End Set
    End Property


    Private mvarResChanelCode As String
    Public Property ResChanelCode() As String
        Get
            Return mvarResChanelCode
        End Get
        Set(ByVal value As String)
            mvarResChanelCode = value
        End Set
    End Property

    Private mvarResChanelName As String
    Public Property ResChanelName() As String
        Get
            Return mvarResChanelName
        End Get
        Set(ByVal value As String)
            mvarResChanelName = value
        End Set
    End Property


    Private mvarResSourceCode As String
    Public Property ResSourceCode() As String
        Get
            Return mvarResSourceCode
        End Get
        Set(ByVal value As String)
            mvarResSourceCode = value
        End Set
    End Property

    Private mvarResSourceName As String
    Public Property ResSourceName() As String
        Get
            Return mvarResSourceName
        End Get
        Set(ByVal value As String)
            mvarResSourceName = value
        End Set
    End Property

    Private mvarResMarketCode As String

    Private mvarResMarketName As String


End Class
