' Holds one room transaction row from DATA_FOTransactRooms, mostly as properties over mvar fields,
' plus read-only properties that format names, dates and status codes for display. Option Compare
' Text makes the string comparisons in this file case-insensitive. Some getters run their own SQL
' against the DBWork connection, keyed by the current ID. Load and LoadByID_AddArrivalDeparture
' fill the fields from a stored procedure through a data reader. DBWork and ID must be set before
' any of these database calls. Both constructors give every string an empty value and every date
' the BNH_MIN_DATE floor, so the getters that call Trim or Replace work on a freshly built object.
Option Compare Text

Imports System.Data.SqlClient

Partial Public Class BFOInHouseMini
    Inherits BLData60.BNHBaseDataClass


    ''' <summary>
    ''' Shared by every instance of the class and raised by one in each constructor, so each new
    ''' object can record its own creation number in mvarCountMe.
    ''' </summary>
    Private Shared mintCount As Integer

    ''' <summary>
    ''' Discards any rate details already held and reloads them from the database, using this
    ''' record's GUID as the parent key. The new collection uses the same DBWork connection as this
    ''' object. Always returns True, so a failed load can only surface as an exception from
    ''' LoadByParentGUID.
    ''' </summary>
    Public Overloads Function Load_RateDetails() As Boolean
        mvarColRateDetails = New DATA_FOTransactRoomsRateDetails_Col
        mvarColRateDetails.DBWork = DBWork
        mvarColRateDetails.LoadByParentGUID(mvarGUID, Nothing)
        Return True
    End Function


#Region " Class Properties "
    Property ResMarketCode() As String
        Get
            Return mvarResMarketCode
        End Get
        Set(ByVal Value As String)
            mvarResMarketCode = Value
        End Set
    End Property

    Property ResMarketName() As String
        Get
            Return mvarResMarketName
        End Get
        Set(ByVal Value As String)
            mvarResMarketName = Value
        End Set
    End Property

    ''' <summary>
    ''' A new customer object is created for every instance, so ComAgent can read its ID without a
    ''' null check. An ID of zero or less there means no company or agent has been linked.
    ''' </summary>
    Public CompanyAgentObj As BL05KhachHang1.BLKhachHang1 = New BL05KhachHang1.BLKhachHang1()

    Property Address() As String
        Get
            Return mvarAddress
        End Get
        Set(ByVal Value As String)
            mvarAddress = Value
        End Set
    End Property

    Property Birthday() As Date
        Get
            Return mvarBirthday
        End Get
        Set(ByVal Value As Date)
            mvarBirthday = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads the stored PackageCodes column for this ID directly from the database, not from
    ''' mvarPackageCode.
    ''' </summary>
    ReadOnly Property GetPackageCodes() As String
        Get
            ' Every failure, including a closed connection or a bad ID, returns an empty string
            ' rather than raising an error.
            Try
                Dim Cmd As New SqlClient.SqlCommand
                Dim strSQL As String = "Select PackageCodes from DATA_FOTransactRooms Where ID=" & Me.mvarID
                Cmd.CommandText = strSQL
                Cmd.Connection = DBWork
                Cmd.CommandType = CommandType.Text
                Dim Value As Object = Cmd.ExecuteScalar
                ' ExecuteScalar gives Nothing when no row matches and DBNull when the column is
                ' null. Both cases return "".
                If Not IsDBNull(Value) AndAlso Value IsNot Nothing Then
                    Dim ReturnStr As String = ""
                    ' Relies on an implicit Object-to-String conversion.
                    ReturnStr = Value
                    If ReturnStr Is Nothing Then Return ""
                    Return ReturnStr
                Else
                    Return ""
                End If
            Catch Ex As Exception
                Return ""
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as GetPackageCodes, but reads the SpecialsCodes column.
    ''' </summary>
    ReadOnly Property GetSpecialCodes() As String
        Get
            Try
                Dim Cmd As New SqlClient.SqlCommand
                Dim strSQL As String = "Select SpecialsCodes from DATA_FOTransactRooms Where ID=" & Me.mvarID
                Cmd.CommandText = strSQL
                Cmd.Connection = DBWork
                Cmd.CommandType = CommandType.Text
                Dim Value As Object = Cmd.ExecuteScalar
                If Not IsDBNull(Value) AndAlso Value IsNot Nothing Then
                    Dim ReturnStr As String = ""
                    ReturnStr = Value
                    If ReturnStr Is Nothing Then Return ""
                    Return ReturnStr
                Else
                    Return ""
                End If
            Catch Ex As Exception
                Return ""
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Reads both code columns in one query and builds a single display line.
    ''' </summary>
    ReadOnly Property GetPackageSpecial() As String
        Get
            Try
                Dim Cmd As New SqlClient.SqlCommand
                Dim strSQL As String = "Select PackageCodes, SpecialsCodes from DATA_FOTransactRooms Where ID=" & Me.mvarID
                Cmd.CommandText = strSQL
                Cmd.Connection = DBWork
                Cmd.CommandType = CommandType.Text
                Dim myReader As SqlDataReader = Cmd.ExecuteReader
                Dim PakageCode As String, SpecialCode As String
                ' When no row matches, both variables stay Nothing. Concatenating Nothing gives an
                ' empty string, so the result is "PACKAGES:  - SPECIAL: ".
                If myReader.Read Then
                    ' IIf evaluates both branches. That causes no error here, because GetValue on
                    ' a null column returns DBNull instead of throwing.
                    PakageCode = IIf(myReader.IsDBNull(0), "", myReader.GetValue(0))
                    SpecialCode = IIf(myReader.IsDBNull(1), "", myReader.GetValue(1))
                End If
                ' The reader is closed before returning, which frees the shared DBWork connection
                ' for its next command.
                myReader.Close()
                Return "PACKAGES: " & PakageCode & " - SPECIAL: " & SpecialCode
            Catch Ex As Exception
                Return ""
            End Try
        End Get
    End Property


    Property PackageCode() As String
        Get
            Return mvarPackageCode
        End Get
        Set(ByVal Value As String)
            mvarPackageCode = Value
        End Set
    End Property

    Property SumInformation() As String
        Get
            Return mvarSumInformation
        End Get
        Set(ByVal Value As String)
            mvarSumInformation = Value
        End Set
    End Property

    Property Tem_Deposite() As Double
        Get
            Return mvarTem_Deposite
        End Get
        Set(ByVal Value As Double)
            mvarTem_Deposite = Value
        End Set
    End Property

    Property Passport() As String
        Get
            Return mvarPassport
        End Get
        Set(ByVal Value As String)
            mvarPassport = Value
        End Set
    End Property

    Property City() As String
        Get
            Return mvarCity
        End Get
        Set(ByVal Value As String)
            mvarCity = Value
        End Set
    End Property

    Property GuestTitle() As String
        Get
            Return mvarGuestTitle
        End Get
        Set(ByVal Value As String)
            mvarGuestTitle = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter trims but the setter stores the value unchanged, so setting " G1 " reads back as
    ''' "G1".
    ''' </summary>
    Property GroupCode() As String
        Get
            Return mvarGroupCode.Trim()
        End Get
        Set(ByVal Value As String)
            mvarGroupCode = Value
        End Set
    End Property
    Public Property RateCodeName As String = ""
    Public Property OTA_Id As String = ""
    
    Property RateCode() As String
        Get
            Return mvarRateCode.Trim()
        End Get
        Set(ByVal Value As String)
            mvarRateCode = Value
        End Set
    End Property
    Property ServerDate() As Date
        Get
            Return mvarServerDate
        End Get
        Set(ByVal Value As Date)
            mvarServerDate = Value
        End Set
    End Property
    ''' <summary>
    ''' The getter does not return mvarStatusRoom. It returns whatever GetStatusRoom produces, so a
    ''' value just set may not read back the same.
    ''' </summary>
    Property StatusRoom() As String
        Get
            Return GetStatusRoom()
        End Get
        Set(ByVal Value As String)
            mvarStatusRoom = Value
        End Set
    End Property
    Property CapDo() As Integer
        Get
            Return mvarCapDo
        End Get
        Set(ByVal Value As Integer)
            mvarCapDo = Value
        End Set
    End Property
    Property StatusAssign() As BFOInHouseRoom.TypeStatusAssign
        Get
            Return mvarStatusAssign
        End Get
        Set(ByVal Value As BFOInHouseRoom.TypeStatusAssign)
            mvarStatusAssign = Value
        End Set
    End Property
    Property RoomID() As Integer
        Get
            Return mvarRoomID
        End Get
        Set(ByVal Value As Integer)
            mvarRoomID = Value
        End Set
    End Property
    Property Floor() As Integer
        Get
            Return mvarFloor
        End Get
        Set(ByVal Value As Integer)
            mvarFloor = Value
        End Set
    End Property
    ''' <summary>
    ''' Room types are trimmed and uppercased before matching, so " p.m " becomes "P.M" and is
    ''' treated as one of the four listed room codes.
    ''' </summary>
    ReadOnly Property IsDumpRoom() As Boolean
        Get
            If Me.RoomType.Trim().ToUpper() = "PM" Or _
                      Me.RoomType.Trim().ToUpper() = "P.M" Or _
                      Me.RoomType.Trim().ToUpper() = "PF" Or _
                      Me.RoomType.Trim().ToUpper() = "P.F" Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    Property Rate() As Double
        Get
            Return mvarRate
        End Get
        Set(ByVal Value As Double)
            mvarRate = Value
        End Set
    End Property
    Property ParentMe() As Integer
        Get
            Return mvarParentMe
        End Get
        Set(ByVal Value As Integer)
            mvarParentMe = Value
        End Set
    End Property
    Property GuestID() As Integer
        Get
            Return mvarGuestID
        End Get
        Set(ByVal Value As Integer)
            mvarGuestID = Value
        End Set
    End Property
    Property AgentID() As Integer
        Get
            Return mvarAgentID
        End Get
        Set(ByVal Value As Integer)
            mvarAgentID = Value
        End Set
    End Property
    Property CompanyID() As Integer
        Get
            Return mvarCompanyID
        End Get
        Set(ByVal Value As Integer)
            mvarCompanyID = Value
        End Set
    End Property

    ''' <summary>
    ''' Always shows both day/month pairs. For example, arrival on 5 March and departure on 8 April
    ''' give "5/3-8/4".
    ''' </summary>
    Public ReadOnly Property Arr_Dep() As String
        Get
            Return mvarArrivalDate.Day & "/" & mvarArrivalDate.Month & "-" & mvarDepartureDate.Day & "/" & mvarDepartureDate.Month
        End Get
    End Property
    ''' <summary>
    ''' When the two months match, the arrival month is left out. For example, 5 to 8 March gives
    ''' "5-8/3". Only the month numbers are compared; the year is ignored.
    ''' </summary>
    Public ReadOnly Property Arr_Dep_Short() As String
        Get
            If mvarArrivalDate.Month = mvarDepartureDate.Month Then
                Return mvarArrivalDate.Day & "-" & mvarDepartureDate.Day & "/" & mvarDepartureDate.Month
            Else
                Return mvarArrivalDate.Day & "/" & mvarArrivalDate.Month & "-" & mvarDepartureDate.Day & "/" & mvarDepartureDate.Month
            End If
        End Get
    End Property
    ''' <summary>
    ''' Picks a display name in priority order: the linked customer object when its ID is positive,
    ''' then the company text, then the agent text.
    ''' </summary>
    ReadOnly Property ComAgent() As String
        Get
            If Me.CompanyAgentObj.ID > 0 Then
                Return Me.CompanyAgentObj.Ten.Trim
            ElseIf Me.mvarCompany.Trim <> "" Then
                Return mvarCompany.Trim
            Else
                Return Me.mvarAgent.Trim
            End If
        End Get
    End Property
    Property Agent() As String
        Get
            Return mvarAgent
        End Get
        Set(ByVal Value As String)
            mvarAgent = Value
        End Set
    End Property

    Property Company() As String
        Get
            Return mvarCompany
        End Get
        Set(ByVal Value As String)
            mvarCompany = Value
        End Set
    End Property
    ''' <summary>
    ''' Any flag value other than the three listed falls through and returns Nothing.
    ''' </summary>
    ReadOnly Property FlagTypeShow() As String
        Get
            Select Case True
                Case mvarFlagType = TypeFlag.Reservation
                    Return "Reservation"
                Case mvarFlagType = TypeFlag.WalkIn
                    Return "Walk In"
                Case mvarFlagType = TypeFlag.Group
                    Return "Group"
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Reservations are split by the Confirmed flag into definite and tentative. Any status not
    ''' listed, such as NONE, returns Nothing.
    ''' </summary>
    ReadOnly Property StatusShow() As String
        Get
            Select Case True
                Case mvarStatus = TypeStatusRoom.CheckIn
                    Return "Check In"
                Case mvarStatus = TypeStatusRoom.CheckOut
                    Return "Check Out"
                Case mvarStatus = TypeStatusRoom.Reservation
                    If Confirmed Then
                        Return "Res: Definite"
                    Else
                        Return "Res: Tentative"
                    End If
                Case mvarStatus = TypeStatusRoom.Cancel
                    Return "Cancelled"
                Case mvarStatus = TypeStatusRoom.NoShow
                    Return "No Show"
                Case mvarStatus = TypeStatusRoom.WaitingList
                    Return "Waiting"
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same mapping as StatusShow, except that reservation labels drop the "Res: " prefix.
    ''' </summary>
    ReadOnly Property StatusShow105() As String
        Get
            Select Case True
                Case mvarStatus = TypeStatusRoom.CheckIn
                    Return "Check In"
                Case mvarStatus = TypeStatusRoom.CheckOut
                    Return "Check Out"
                Case mvarStatus = TypeStatusRoom.Reservation
                    If Confirmed Then
                        Return "Definite"
                    Else
                        Return "Tentative"
                    End If
                Case mvarStatus = TypeStatusRoom.Cancel
                    Return "Cancelled"
                Case mvarStatus = TypeStatusRoom.NoShow
                    Return "No Show"
                Case mvarStatus = TypeStatusRoom.WaitingList
                    Return "Waiting"
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The dates are turned into text by the default Date-to-String conversion, so their format
    ''' follows the current culture settings.
    ''' </summary>
    ReadOnly Property FullName_Arr_Dep() As String
        Get
            Return Me.mvarGuestLastName & ", " & mvarGuestFirstName & " - " & mvarArrivalDate & " - " & mvarDepartureDate
        End Get
    End Property

    ReadOnly Property FullName() As String
        Get
            ' Gives "Last, First; Title". mvarGuestTitle is trimmed, but the name parts are used
            ' as stored.
            Return Me.mvarGuestLastName & ", " & mvarGuestFirstName & "; " & mvarGuestTitle.Trim
        End Get
    End Property

    ReadOnly Property FullName_VNM() As String
        Get
            Return Me.mvarGuestLastName & " " & mvarGuestFirstName
        End Get
    End Property
    ''' <summary>
    ''' Orders the name by bIsFirst, then removes commas, periods and apostrophes. For example, last
    ''' name "St. Clair" and first name "J." with bIsFirst False give "St Clair J".
    ''' </summary>
    ReadOnly Property FullNamePA18(Optional ByVal bIsFirst As Boolean = False) As String
        Get
            Dim giatri As String
            If bIsFirst Then
                giatri = mvarGuestFirstName & " " & mvarGuestLastName
            Else
                giatri = mvarGuestLastName & " " & mvarGuestFirstName
            End If
            giatri = giatri.Replace(",", "")
            giatri = giatri.Replace(".", "")
            giatri = giatri.Replace("'", "")
            Return giatri
        End Get
    End Property
    ''' <summary>
    ''' Title first, then first and last name. FullNamePrint2 differs only in putting the last name
    ''' before the first.
    ''' </summary>
    ReadOnly Property FullNamePrint() As String
        Get
            Return Me.mvarGuestTitle.Trim & " " & mvarGuestFirstName & " " & mvarGuestLastName
        End Get
    End Property
    ReadOnly Property FullNamePrint2() As String
        Get
            Return Me.mvarGuestTitle.Trim & " " & mvarGuestLastName & " " & mvarGuestFirstName
        End Get
    End Property
    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property
    Property Parent() As Integer
        Get
            Parent = mvarParent
        End Get
        Set(ByVal Value As Integer)
            mvarParent = Value
        End Set
    End Property
    Property Room() As String
        Get
            Room = mvarRoom
        End Get
        Set(ByVal Value As String)
            mvarRoom = Value
        End Set
    End Property
    Public Property GuestFirstName() As String
        Get
            Return mvarGuestFirstName
        End Get
        Set(ByVal Value As String)
            mvarGuestFirstName = Value
        End Set
    End Property
    Public Property GuestLastName() As String
        Get
            Return mvarGuestLastName
        End Get
        Set(ByVal Value As String)
            mvarGuestLastName = Value
        End Set
    End Property
    Property ArrivalDate() As Date
        Get
            Return mvarArrivalDate
        End Get
        Set(ByVal Value As Date)
            mvarArrivalDate = Value
        End Set
    End Property
    Property DepartureDate() As Date
        Get
            Return mvarDepartureDate
        End Get
        Set(ByVal Value As Date)
            mvarDepartureDate = Value
        End Set
    End Property
    Public Property RoomType() As String
        Get
            RoomType = mvarRoomType
        End Get
        Set(ByVal Value As String)
            mvarRoomType = Value
        End Set
    End Property
    ''' <summary>
    ''' Line breaks in the stored comments are flattened to "; " on read, so the text stays on one
    ''' line. The setter keeps the raw text.
    ''' </summary>
    Public Property Comments() As String
        Get
            Return mvarComments.Replace(vbCrLf, "; ")
        End Get
        Set(ByVal Value As String)
            mvarComments = Value
        End Set
    End Property

    Public Property Status() As TypeStatusRoom
        Get
            Status = mvarStatus
        End Get
        Set(ByVal Value As TypeStatusRoom)
            mvarStatus = Value
        End Set
    End Property

    Public Property FlagType() As TypeFlag
        Get
            Return mvarFlagType
        End Get
        Set(ByVal Value As TypeFlag)
            mvarFlagType = Value
        End Set
    End Property

    ''' <summary>
    ''' Runs the DATA_FOTransactionMini_LoadByID procedure with the current mvarID. GetObject then
    ''' copies the reader's row into this object's fields.
    ''' </summary>
    Public Overrides Function Load() As Boolean
        Dim blnResult As Boolean
        Dim strSQL As String

        Dim objCmd As New SqlClient.SqlCommand
        Try
            strSQL = "DATA_FOTransactionMini_LoadByID"
            objCmd.CommandText = strSQL
            objCmd.Connection = DBWork
            ' The parameter name must match the one declared by the stored procedure.
            objCmd.Parameters.AddWithValue("@mvarID", mvarID)
            objCmd.CommandType = CommandType.StoredProcedure
            Dim dr As SqlClient.SqlDataReader
            dr = objCmd.ExecuteReader()
            ' Any exception from the query or from GetObject jumps to the Catch block, so
            ' blnResult stays False.
            Call GetObject(dr)
            ' Setting these to Nothing only drops the local references.
            dr = Nothing
            objCmd = Nothing

            blnResult = True
        Catch ex As Exception
            blnResult = False
            ' Errors are shown to the user in a message box with the class Title rather than
            ' passed back to the caller. The caller sees only the False result.
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return blnResult
    End Function

    ''' <summary>
    ''' Works like Load, but uses the _AddArrDep procedure and GetObject_AddArrDep, which handle a
    ''' wider column set that includes arrival and departure data.
    ''' </summary>
    Public Function LoadByID_AddArrivalDeparture() As Boolean
        Dim blnResult As Boolean
        Dim strSQL As String

        Dim objCmd As New SqlClient.SqlCommand
        Try
            strSQL = "DATA_FOTransactionMini_LoadByID_AddArrDep"
            objCmd.CommandText = strSQL
            objCmd.Connection = DBWork
            objCmd.Parameters.AddWithValue("@mvarID", mvarID)
            objCmd.CommandType = CommandType.StoredProcedure
            Dim dr As SqlClient.SqlDataReader
            dr = objCmd.ExecuteReader()
            Call GetObject_AddArrDep(dr)
            dr = Nothing
            objCmd = Nothing

            blnResult = True
        Catch ex As Exception
            blnResult = False
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return blnResult
    End Function
#End Region 'Class Methods

#Region " Manual Code "
    ' Manual code
    Public Sub New()
        MyBase.New()
        ' The first object created in the process gets 1, the next gets 2, and so on.
        mintCount += 1 : mvarCountMe = mintCount
        mvarStatus = TypeStatusRoom.NONE
        ' Every GUID key starts as Guid.Empty until a load or the caller assigns it.
        mvarGUID = System.Guid.Empty : mvarParentGUID = System.Guid.Empty : mvarDockGuid = System.Guid.Empty
        mvarHotelGUID = System.Guid.Empty : mvarParentMeGUID = System.Guid.Empty
        mvarSeriCall = System.Guid.Empty : mvarAllotmentGuid = System.Guid.Empty
        ' Date fields start at BNH_MIN_DATE, not at the Date default.
        mvarBirthday = BNH_MIN_DATE
        mvarHotelName = ""
        mvarRoom = ""
        mvarGuestFirstName = ""
        mvarGuestLastName = ""
        mvarRoomType = ""
        mvarArrivalDate = BNH_MIN_DATE
        mvarDepartureDate = BNH_MIN_DATE
        mvarArrival = BNH_MIN_DATE
        mvarDeparture = BNH_MIN_DATE
        ' Both child collections exist from construction, so callers can use them before any load.
        ' Load_RateDetails later replaces the rate detail collection.
        mvarColExtraCharge = New DATA_FOExtraCharge_Coll
        mvarColRateDetails = New DATA_FOTransactRoomsRateDetails_Col
        mvarComments = "" : mvarCompany = "" : mvarAgent = ""
        mvarRateCode = "" : mvarGroupCode = "" : mvarGuestTitle = ""
        mvarCity = ""
        mvarPassport = ""
        mvarSumInformation = ""
        mvarPackageCode = ""
        mvarAddress = ""
        ' Some fields here are assigned more than once within these lines. Each ends as an empty
        ' string.
        mvarResMarketCode = "" : mvarResSourceCode = "" : mvarResChanelCode = "" : mvarPackageCode = ""
        mvarPackageName = "" : mvarSpecials = ""
        mvarRoomTypeName = ""
        mvarConfirmed = False
        mvarResTypeName = "" : mvarResSourceCode = "" : mvarResSourceName = ""
        mvarResMarketCode = "" : mvarResMarketName = "" : mvarResChanelCode = "" : mvarResChanelName = ""
        mvarPackageCodesText = "" : mvarSpecialsCodesText = ""
        ' Ties this object to DATA_FOTransactRooms in the base class.
        MyBase.TableName = "DATA_FOTransactRooms"
    End Sub
    ''' <summary>
    ''' Initialises the fields exactly as the parameterless constructor does. The only difference is
    ''' the table name passed to the base class.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        MyBase.New()
        mintCount += 1 : mvarCountMe = mintCount
        mvarStatus = TypeStatusRoom.NONE
        mvarGUID = System.Guid.Empty : mvarParentGUID = System.Guid.Empty : mvarDockGuid = System.Guid.Empty
        mvarHotelGUID = System.Guid.Empty : mvarParentMeGUID = System.Guid.Empty
        mvarSeriCall = System.Guid.Empty : mvarAllotmentGuid = System.Guid.Empty
        mvarBirthday = BNH_MIN_DATE
        mvarHotelName = ""
        mvarRoom = ""
        mvarGuestFirstName = ""
        mvarGuestLastName = ""
        mvarRoomType = ""
        mvarArrivalDate = BNH_MIN_DATE
        mvarDepartureDate = BNH_MIN_DATE
        mvarArrival = BNH_MIN_DATE
        mvarDeparture = BNH_MIN_DATE
        mvarColExtraCharge = New DATA_FOExtraCharge_Coll
        mvarColRateDetails = New DATA_FOTransactRoomsRateDetails_Col
        mvarComments = "" : mvarCompany = "" : mvarAgent = ""
        mvarRateCode = "" : mvarGroupCode = "" : mvarGuestTitle = ""
        mvarCity = ""
        mvarPassport = ""
        mvarSumInformation = ""
        mvarPackageCode = ""
        mvarAddress = ""
        mvarResMarketCode = "" : mvarResSourceCode = "" : mvarResChanelCode = "" : mvarPackageCode = ""
        mvarPackageName = "" : mvarSpecials = ""
        mvarRoomTypeName = ""
        mvarConfirmed = False
        mvarResTypeName = "" : mvarResSourceCode = "" : mvarResSourceName = ""
        mvarResMarketCode = "" : mvarResMarketName = "" : mvarResChanelCode = "" : mvarResChanelName = ""
        mvarPackageCodesText = "" : mvarSpecialsCodesText = ""
        MyBase.TableName = "DATA_FOTransactRooms"
        ' Overwrites the default set on the line above, so the caller's Table is the name the base
        ' class keeps.
        MyBase.TableName = Table
    End Sub
#End Region 'Manual Code

End Class
