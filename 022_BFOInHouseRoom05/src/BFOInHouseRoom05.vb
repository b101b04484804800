' Reads and updates front-office room transaction rows in DATA_FOTransactRooms, as part of a
' partial class built on BNHBaseDataClass. The instance loaders run their queries over the
' inherited DBWork connection and copy the results into mvar fields. The shared helpers instead
' take an open SqlConnection from the caller, and either update one row by ID or read fixed-charge
' totals and details for a group. Every database method catches its own exceptions, shows the
' message in a MessageBox and reports failure through its return value instead of rethrowing.
' Enums name the status and type codes, and small helper classes generate random codes and hold
' tax-code lookup results deserialized from a web service.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Net.Http
Imports Newtonsoft.Json
Imports System.Threading.Tasks
Imports System.Text
Imports System.Windows.Forms
Partial Public Class BFOInHouseRoom
    Inherits BLData60.BNHBaseDataClass


    'lay thong tin da su dung khach san nay bao nhieu lan va tong so tien

    Public Enum typeChilds
        None = 0
        HasChilds = 1
        HasBaby = 2
    End Enum

    Public Enum ApplyRate
        Room = 0
        ThisGroup = 1
        SameRoomType = 2
    End Enum

    Public Enum TypeFlag
        Reservation = 1
        Group = 2
        WalkIn = 3
    End Enum

    ''' <summary>
    ''' UnAssign and NOASSIGN share the value 0, so either name matches the same stored value;
    ''' All_StatusAssign uses -1, which lies outside the other values.
    ''' </summary>
    Public Enum TypeStatusAssign
        UnAssign = 0
        NOASSIGN = 0
        Assigned = 1
        All_StatusAssign = -1
    End Enum

    Public Enum TypeStatusBlock
        Normal = 0
        Block = 1
        Allotment = 2
        SeriBooking = 3
        OTAAllotment = 4
    End Enum

    ''' <summary>
    ''' Several names alias one value: 0 for the reservation-side states and 1 for the in-house
    ''' states. Comparisons cannot tell the aliases apart, and ToString on 0 or 1 may return any one
    ''' of its names.
    ''' </summary>
    Public Enum TypeStatusRoom
        Reservation = 0
        ROOMASSIGNED = 0
        WaitCheckIn = 0
        CheckIn = 1
        CHECKED_IN = 1
        HIENTAI = 1
        InHouseRoom = 1
        Experiod = 1
        CheckOut = 2
        Cancel = 3
        NoShow = 4
        WaitingList = 5
        Res_In_Out_Cancel = 6
        MICE = 10
        NONE = 11
        ReservationCheckIn = 12
        DeletedByAllotment = 13
        CheckOut_NightAudit_TransferToMELREMEX = 14
        ReservationCheckInCheckOut = 15
        PickedUpFromAllotment = 50
    End Enum


    ''' <summary>
    ''' Counts the guest's transaction rows with Status 2, the value TypeStatusRoom.CheckOut holds,
    ''' and sums their room, F&amp;B and other revenue into the mvarHis fields. It needs mvarGuest
    ''' set and DBWork open, and returns False after showing the error if the query fails.
    ''' </summary>
    Public Function LoadHistory() As Boolean
        Dim SQL As String 'chuoi sql
        Dim cmd As New SqlCommand
        Dim dr As SqlDataReader = Nothing

        Try
            'lay thogn tin cua han
            SQL = "SELECT     COUNT(dbo.DATA_FOTransactRooms.ID) AS GuestCount, " & _
                " SUM(dbo.DATA_FOTransactRooms.RoomRevenue + dbo.DATA_FOTransactRooms.FBRevenue + dbo.DATA_FOTransactRooms.OtherRevenue) AS TotalRevenue, " & _
                "  SUM(dbo.DATA_FOTransactRooms.RoomRevenue) AS RoomRevenue, SUM(dbo.DATA_FOTransactRooms.FBRevenue) AS FBRevenue " & _
                " FROM         dbo.DATA_FOTransactRooms INNER JOIN " & _
                "  dbo.DATA_FOGuest ON dbo.DATA_FOTransactRooms.Guest = dbo.DATA_FOGuest.ID " & _
                " WHERE(dbo.DATA_FOGuest.ID = @GuestID ) And (dbo.DATA_FOTransactRooms.Status = 2)"
            'load

            cmd.Parameters.AddWithValue("@GuestID", mvarGuest.ID)
            cmd.CommandText = SQL
            cmd.Connection = Me.DBWork
            cmd.CommandType = CommandType.Text

            dr = cmd.ExecuteReader

            ' An aggregate query without GROUP BY always returns one row. When the guest has no
            ' matching rows, COUNT is 0 and the SUMs are NULL, which the IsDBNull checks turn into
            ' 0.
            If dr.Read Then
                ' With Option Strict Off, the Object from IIf converts to each field's type
                ' implicitly. IIf evaluates both branches, but GetValue on a null column just
                ' returns DBNull, so no error arises.
                mvarHisTotalTimeVisited = IIf(dr.IsDBNull(0), 0, dr.GetValue(0))
                mvarHisTotalRevenue = IIf(dr.IsDBNull(1), 0, dr.GetValue(1))
                mvarHisRoomRevenue = IIf(dr.IsDBNull(2), 0, dr.GetValue(2))
                mvarHisFBRevenue = IIf(dr.IsDBNull(3), 0, dr.GetValue(3))
            End If
            dr.Close()
            cmd = Nothing

            Return True

        Catch ex As Exception
            ' The reader is closed only if it was opened; when ExecuteReader itself fails, dr is
            ' still Nothing and this step is skipped. The shared connection is left open either
            ' way.
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
            MessageBox.Show(ex.Message.ToString, "Get Revenue", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Runs the last-room stored procedure for the guest and fills mvarHisLastRoom and
    ''' mvarHisLastRate from the first result row, turning nulls into an empty string and 0. If the
    ''' procedure returns no row, both fields keep their earlier values.
    ''' </summary>
    Public Function LoadLastRoomAndRate() As Boolean
        Dim SQL As String 'chuoi sql
        Dim cmd As New SqlCommand
        Dim dr As SqlDataReader = Nothing

        Try
            'lay thogn tin cua han
            SQL = "DATA_FOTransactRooms_LoadLastRoom"
            'load

            cmd.Parameters.AddWithValue("@mvarGuestID", mvarGuest.ID)
            cmd.CommandText = SQL
            cmd.Connection = Me.DBWork
            cmd.CommandType = CommandType.StoredProcedure

            dr = cmd.ExecuteReader

            If dr.Read Then
                mvarHisLastRoom = IIf(dr.IsDBNull(0), "", dr.GetValue(0))
                mvarHisLastRate = IIf(dr.IsDBNull(1), 0, dr.GetValue(1))
            End If
            dr.Close()
            cmd = Nothing

            Return True

        Catch ex As Exception
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
            MessageBox.Show(ex.Message.ToString, "Get Last Room", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Writes 1 or 0 into Confirmed for the row whose ID is nIDInHouse, using a connection the
    ''' caller has already opened. It returns True once the statement runs, even if no row matched;
    ''' on an exception it shows the message and falls through to the default False.
    ''' </summary>
    Public Shared Function UpdateConfirmation(ByRef DBW As SqlConnection, _
                                            ByVal bConfirm As Boolean, _
                                            ByVal nIDInHouse As Integer) As Boolean

        Dim cmd As New SqlCommand
        cmd.Connection = DBW
        Dim SQL As String
        Dim intConfirm As Integer
        If bConfirm Then
            intConfirm = 1
        Else
            intConfirm = 0
        End If

        SQL = "UPDATE DATA_FOTransactRooms " & _
            " Set [Confirmed]=@Confirmed" & _
            " Where ID = @ID"

        cmd.Parameters.AddWithValue("@Confirmed", intConfirm)
        cmd.Parameters.AddWithValue("@ID", nIDInHouse)
        cmd.CommandText = SQL
        cmd.CommandType = CommandType.Text

        Try
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Update Confimation InHouse", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


        cmd = Nothing
    End Function

    ''' <summary>
    ''' Works like UpdateConfirmation but also sets IsBlock to 0 in the same UPDATE, so both changes
    ''' are applied together or not at all.
    ''' </summary>
    Public Shared Function UpdateConfirmation_FromAllment(ByRef DBW As SqlConnection, _
                                        ByVal bConfirm As Boolean, _
                                        ByVal nIDInHouse As Integer) As Boolean

        Dim cmd As New SqlCommand
        cmd.Connection = DBW
        Dim SQL As String
        Dim intConfirm As Integer
        If bConfirm Then
            intConfirm = 1
        Else
            intConfirm = 0
        End If

        SQL = "UPDATE DATA_FOTransactRooms " & _
            " Set IsBlock=0, [Confirmed]=@Confirmed" & _
            " Where ID = @ID"

        cmd.Parameters.AddWithValue("@Confirmed", intConfirm)
        cmd.Parameters.AddWithValue("@ID", nIDInHouse)
        cmd.CommandText = SQL
        cmd.CommandType = CommandType.Text

        Try
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Update Confimation InHouse", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


        cmd = Nothing
    End Function


    ''' <summary>
    ''' Replaces Deposit with dDeposit rather than adding to the old amount, and uses the same
    ''' True/False convention as UpdateConfirmation.
    ''' </summary>
    Public Shared Function UpdateDeposit(ByRef DBW As SqlConnection, _
                                            ByVal dDeposit As Double, _
                                            ByVal nIDInHouse As Integer) As Boolean

        Dim cmd As New SqlCommand
        cmd.Connection = DBW
        Dim SQL As String


        SQL = "UPDATE DATA_FOTransactRooms " & _
            " Set [Deposit]=@Deposit" & _
            " Where ID = @ID"

        cmd.Parameters.AddWithValue("@Deposit", dDeposit)
        cmd.Parameters.AddWithValue("@ID", nIDInHouse)
        cmd.CommandText = SQL
        cmd.CommandType = CommandType.Text

        Try
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Update Confimation InHouse", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


        cmd = Nothing
    End Function


    ''---Chi update lai new excrare ~ 
    Public Function CheckAndUpdateExchangeRate(ByVal dNewExcRate As Double, _
                                               ByVal mSoLeTien As Integer, _
                                               ByVal bMultply As Boolean, _
                                               ByVal sUserName As String, _
                                               ByVal bSaved As Boolean, _
                                               ByVal bAutoUpdate As Boolean) As Boolean
        Try
            ' The rate is recomputed only when bAutoUpdate is set. When bAutoUpdate is False, the
            ' Try block ends without a Return and the function gives back the default False.
            If bAutoUpdate Then
                ' Both exchange rates are rounded to 2 decimals before comparing, so 23000.004 and
                ' 23000.001 count as equal and nothing changes. RateRef must be nonzero and
                ' ParentMe must be 0.
                If Math.Round(mvarExchangeRateRef, 2) <> Math.Round(dNewExcRate, 2) And RateRef <> 0 And ParentMe = 0 Then
                    ' The old rate is kept before it is overwritten, so the trace entry can log
                    ' both the old and the new value.
                    Dim oldRate As Double = mvarRate

                    If bMultply Then
                        ' Example with mSoLeTien 0: mvarRateRef 50 times dNewExcRate 23000 gives
                        ' 1150000. With bMultply False, a reference of 1150000 divided by 23000
                        ' gives 50.
                        mvarRate = Math.Round(mvarRateRef * dNewExcRate, mSoLeTien)
                    Else
                        mvarRate = Math.Round(mvarRateRef / dNewExcRate, mSoLeTien)
                    End If

                    ' Without bSaved, only the in-memory mvarRate changes. With it, the row is
                    ' updated and a trace entry under sUserName records the old and new exchange
                    ' rate and rate, with action code 1000 cast to the trace enum.
                    If bSaved Then
                        UpdateExhRateAndRate(Me.DBWork, dNewExcRate, mvarRate, mvarID)
                        'update trace
                        BSHotelSercurity.BSTraceInHouse.CreateNewTrace(Me.DBWork, mvarID, CType(1000, BSHotelSercurity.BSTraceInHouse.TypeActionCode), sUserName, _
                                                      "Old Exc. rate: " & Math.Round(mvarExchangeRateRef, 2) & " - Old Rate:  " & oldRate, _
                                                      "New Exc Rate: " & dNewExcRate & " - New Rate: " & mvarRate, _
                                                      oldRate, mvarRate, BNH_MIN_DATE, BNH_MIN_DATE, 0, 0)
                    End If


                    Return True
                End If
                Return False
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Update Exc Rate", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Builds a code nLenght characters long from the fixed character set. NextDouble is always
    ''' below 1, so Fix of it times the length gives an index from 0 to Length-1. A length of 0 or
    ''' less gives an empty string, and codes are not checked for uniqueness.
    ''' </summary>
    Public Shared Function GenerateRandomCode(ByVal nLenght As Integer) As String
        Dim str As String = "ABCDEFGOPQRSTUVWXY1234567890ZabcdefghijklmHIJKLMNnopqrstuvwxyz"
        Dim builder As New System.Text.StringBuilder()
        Dim r As New Random()
        For i As Integer = 0 To nLenght - 1
            builder.Append(str(CInt(Fix(r.NextDouble() * str.Length))))
        Next
        Return builder.ToString()
    End Function

    ''' <summary>
    ''' Returns the stored procedure's scalar total for group nGroupID as a Double. A null or
    ''' missing result falls through to the default 0, while an exception returns -1 after a
    ''' message, so callers can tell a failure from an empty total.
    ''' </summary>
    Public Shared Function GetFixChargeGroup_TotalAmount(ByRef DBW As SqlConnection, _
                                                         ByVal nGroupID As Integer) As Double
        Dim Amount As Object
        Try
            Dim cmd As New SqlCommand
            Dim SQL As String
            SQL = "DATA_FOTransactRooms_GetTotalOfFixCharrgeGroup"
            cmd.CommandText = SQL
            cmd.Connection = DBW

            cmd.Parameters.AddWithValue("@mvarParent", nGroupID)

            cmd.CommandType = CommandType.StoredProcedure

            Amount = cmd.ExecuteScalar

            If Not IsDBNull(Amount) Then
                If Not Amount Is Nothing Then
                    Return CType(Amount, Double)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "DATA_FOTransactRooms_GetTotalOfFixCharrgeGroup", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End Try

    End Function

    ''' <summary>
    ''' Fills a new DataTable with the fixed-charge detail rows for group nGroupID. Fill opens and
    ''' then closes the connection itself only if it was closed. On an exception the function shows
    ''' a message and returns Nothing.
    ''' </summary>
    Public Shared Function GetFixChargeGroup_Details(ByRef DBW As SqlConnection, _
                                                     ByVal nGroupID As Integer) As DataTable

        Try
            Dim cmd As New SqlCommand
            Dim svTransfers As SqlDataAdapter = New SqlDataAdapter()
            Dim SQL As String
            Dim dt As DataTable = New DataTable()

            SQL = "DATA_FOTransactRooms_GetFixChargeDetails"
            cmd.CommandText = SQL
            cmd.Parameters.AddWithValue("@mvarParent", nGroupID)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = DBW

            svTransfers.SelectCommand = cmd
            svTransfers.Fill(dt)

            Return dt

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "DATA_FOTransactRooms_GetFixChargeDetails", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Function

    ''' <summary>
    ''' Holds a room count and a guest count as a pair; DueOutInfo has the same layout.
    ''' </summary>
    Public Structure DueInInfo
        Public Rooms As Integer
        Public Guests As Integer
    End Structure

    Public Structure DueOutInfo
        Public Rooms As Integer
        Public Guests As Integer
    End Structure

    ''' <summary>
    ''' Appends sTax to RestURL and sends a GET, so any endpoint passed in must take the tax code as
    ''' its final query value. Any exception shows a message, after which the function returns
    ''' Nothing.
    ''' </summary>
    Public Shared Async Function GetFromVATCode(ByVal sTax As String, Optional RestURL As String = "https://mst.minvoice.com.vn/api/System/SearchTaxCodeV2?tax=") As Task(Of GetInfoFromTaxCode)
        Try
            Using client As HttpClient = New HttpClient()
            Dim JSS = New JsonSerializerSettings
            JSS.NullValueHandling = NullValueHandling.Ignore
            JSS.DefaultValueHandling = DefaultValueHandling.Ignore
            JSS.Formatting = Formatting.Indented
            JSS.ReferenceLoopHandling = ReferenceLoopHandling.Ignore
            RestURL = RestURL & sTax
            Dim jsonObject As String = JsonConvert.SerializeObject(RestURL, JSS)
            Dim contentPost = New StringContent(jsonObject, Encoding.UTF8, "application/json")
            'GetMethod
            Using response As HttpResponseMessage = Await client.GetAsync(RestURL)
            Dim jsonString As Object = response.Content.ReadAsStringAsync()
            jsonObject.ToString()
            Dim retObj = New GetInfoFromTaxCode()
            ' Result waits until the body has been read. Newtonsoft then copies each JSON property
            ' onto the public field with the same name, and properties with no matching field are
            ' ignored.
            retObj = JsonConvert.DeserializeObject(Of GetInfoFromTaxCode)(jsonString.Result)
            Return retObj
            End Using
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Get VAT Code", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        Return Nothing
    End Function

End Class


''' <summary>
''' Holds the tax-code lookup response. Each public field takes the JSON property of the same name,
''' and a property missing from the response leaves its field Nothing.
''' </summary>
Public Class GetInfoFromTaxCode
    Public ma_so_thue As String
    Public masothue_id As String
    Public ten_cty As String
    Public dia_chi As String
    Public cqthuecap_tinh As String
    Public cqthue_ql As String
    Public nguoi_dai_dien As String
    Public ngay_thanh_lap As String
    Public tthai As String
    Public ten_tthai As String
End Class

''' <summary>
''' Has the same field layout as GetInfoFromTaxCode, so the same JSON shape deserializes into either
''' class.
''' </summary>
Public Class GetInfoFromCCCD
    Public ma_so_thue As String
    Public masothue_id As String
    Public ten_cty As String
    Public dia_chi As String
    Public cqthuecap_tinh As String
    Public cqthue_ql As String
    Public nguoi_dai_dien As String
    Public ngay_thanh_lap As String
    Public tthai As String
    Public ten_tthai As String
End Class

''' <summary>
''' Hands out 8-character codes made of uppercase letters and digits. Each code is unique within one
''' instance, because the instance remembers every code it has returned.
''' </summary>
Public Class UniqueRandomString
    Private allocated As List(Of String)

    Public Sub New()
        allocated = New List(Of String)
    End Sub

    Public Function generate() As String
        Dim chars As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789"
        Dim rnd As New Random()
        Dim sb As New StringBuilder()
        ' The whole code is redrawn whenever it matches an earlier one. The list only grows, and
        ' each Contains check scans it from the start.
        Do
            sb.Clear()
            For i As Integer = 1 To 8
                Dim idx As Integer = rnd.Next(0, chars.Length)
                sb.Append(chars.Substring(idx, 1))
            Next
        Loop While allocated.Contains(sb.ToString())
        ' The code is recorded before it is returned, so later calls on this instance reject it.
        allocated.Add(sb.ToString())
        Return sb.ToString()
    End Function
End Class
