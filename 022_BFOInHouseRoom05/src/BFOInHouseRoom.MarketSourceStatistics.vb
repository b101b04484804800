' Front-office statistics queries. Each shared method runs one stored procedure on the caller's
' SqlConnection, usually with a date range and sometimes a confirmed flag plus a market, source or
' other filter. It hands back either a single count through ExecuteScalar, or a room or guest
' count and a revenue figure read from the first row of a SqlDataReader into ByRef arguments. The
' methods share no state, and each builds its own SqlCommand. The caller must open DBW beforehand
' and call the methods one after another, because an open reader ties up the connection. Option
' Strict Off lets the Object values from ExecuteScalar, GetValue and IIf convert implicitly to
' Integer and Double.
Option Strict Off
Imports System.Data.SqlClient

Partial Public Class BFOInHouseRoom
    Inherits BLData60.BNHBaseDataClass

#Region " Class Member Declarations "
#End Region

    ''' <summary>
    ''' Counts stay-over rooms for the period from dNgayDau to dNgayCuoi by returning the
    ''' procedure's scalar result as an Integer.
    ''' </summary>
    Public Shared Function CountStayOversRoomsByDate(ByRef DBW As SqlConnection, ByVal dNgayDau As DateTime, ByVal dNgayCuoi As DateTime) As Integer
        ' Any exception from the command or the conversion is caught without a message, and the
        ' function then returns the Integer default, 0.
        Try
            ' Each call builds a new command bound to DBW. DBW must already be open, because the
            ' method never opens or closes it.
            Dim adcom As New SqlClient.SqlCommand
            Dim strSQL As String
            strSQL = "DATA_FOTransactionRooms_GetStayOversRooms"
            adcom.CommandText = strSQL
            adcom.Connection = DBW
            ' AddWithValue infers the SQL type from the .NET value, so the two DateTime values go
            ' out as datetime parameters. The names must match the procedure's parameter names
            ' exactly.
            adcom.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            adcom.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            adcom.CommandType = CommandType.StoredProcedure
            ' ExecuteScalar returns the first column of the first row as Object, and the implicit
            ' conversion to Integer happens inside the Try. No rows gives Nothing, which becomes
            ' 0. A value of 12.5 becomes 12, because ties round to even. A DBNull fails the cast
            ' and lands in the Catch.
            Return adcom.ExecuteScalar
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Same call as CountStayOversRoomsByDate but against the _GRP procedure with the same two date
    ''' parameters. A failure also yields 0, so callers cannot tell an error from an empty period.
    ''' </summary>
    Public Shared Function CountStayOversRoomsByDate_GRP(ByRef DBW As SqlConnection, ByVal dNgayDau As DateTime, ByVal dNgayCuoi As DateTime) As Integer

        Try
            Dim adcom As New SqlClient.SqlCommand
            Dim strSQL As String
            strSQL = "DATA_FOTransactRooms_GetStayOverRoom_GRP"
            adcom.CommandText = strSQL
            adcom.Connection = DBW
            adcom.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            adcom.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            adcom.CommandType = CommandType.StoredProcedure
            Return adcom.ExecuteScalar
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Same pattern for the _FIT procedure, so the FIT and GRP counts are fetched by two separate
    ''' calls with identical arguments.
    ''' </summary>
    Public Shared Function CountStayOversRoomsByDate_FIT(ByRef DBW As SqlConnection, ByVal dNgayDau As DateTime, ByVal dNgayCuoi As DateTime) As Integer

        Try
            Dim adcom As New SqlClient.SqlCommand
            Dim strSQL As String
            strSQL = "DATA_FOTransactRooms_GetStayOverRoom_FIT"
            adcom.CommandText = strSQL
            adcom.Connection = DBW
            adcom.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            adcom.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            adcom.CommandType = CommandType.StoredProcedure
            Return adcom.ExecuteScalar
        Catch ex As Exception

        End Try
    End Function


    ''' <summary>
    ''' Fills nRooms with the stay-over room count and dRevenue with the revenue for one market,
    ''' taken from columns 0 and 1 of the procedure's first row.
    ''' </summary>
    Public Shared Function CountStayOversRoomsByDate_Market_Confirmed(ByRef DBW As SqlConnection, ByVal dNgayDau As DateTime, _
                                                    ByVal dNgayCuoi As DateTime, _
                                                    ByVal bConfirmed As Boolean, _
                                                    ByRef nRooms As Integer, _
                                                    ByRef dRevenue As Double, Optional ByVal nMarketID As Integer = 0) As Boolean
        Try
            Dim adcom As New SqlClient.SqlCommand
            Dim strSQL As String
            strSQL = "DATA_FOTransactRooms_GetStayOverRoomByMareket"
            adcom.CommandText = strSQL
            adcom.Connection = DBW
            adcom.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            adcom.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            ' bConfirmed is sent as a Boolean, which ADO.NET maps to SQL bit. Compare
            ' Get_Arrival_DEF_TEN, which sends 1 or 0 as an integer instead.
            adcom.Parameters.AddWithValue("@mvarConfirmed", bConfirmed)
            ' When the caller omits nMarketID it defaults to 0 and is passed through unchanged.
            ' How 0 is treated is left to the procedure.
            adcom.Parameters.AddWithValue("@mvarMarketID", nMarketID)
            adcom.CommandType = CommandType.StoredProcedure
            ' Without multiple active result sets, a SqlConnection allows only one open reader.
            ' Any other command on DBW must wait until this reader is closed.
            Dim drc As SqlDataReader = adcom.ExecuteReader()
            ' Only the first row is read, and any further rows are ignored. If the procedure
            ' returns no row, nRooms and dRevenue keep the values the caller passed in, so callers
            ' should set them to 0 first.
            If drc.Read Then
                ' IIf evaluates both branches and returns Object, so GetValue runs even on a NULL
                ' column and harmlessly returns DBNull. For example, a row of (7, NULL) leaves
                ' nRooms = 7 and dRevenue = 0. A non-integral column 0 such as 6.5 would round to
                ' 6 on assignment.
                nRooms = IIf(drc.IsDBNull(0), 0, drc.GetValue(0))
                dRevenue = IIf(drc.IsDBNull(1), 0, drc.GetValue(1))
            End If
            ' Closing the reader frees DBW for the next statistics call. On an exception before
            ' this line, control jumps to the Catch and the outputs keep whatever was assigned so
            ' far.
            drc.Close()
        Catch ex As Exception

        End Try
    End Function


    Public Shared Function CountStayOversRoomsByDate_Source_Confirmed(ByRef DBW As SqlConnection, ByVal dNgayDau As DateTime, _
                                                    ByVal dNgayCuoi As DateTime, _
                                                    ByVal bConfirmed As Boolean, _
                                                    ByRef nRooms As Integer, _
                                                    ByRef dRevenue As Double, Optional ByVal nSourceID As Integer = 0) As Boolean
        Try
            Dim adcom As New SqlClient.SqlCommand
            Dim strSQL As String
            strSQL = "DATA_FOTransactRooms_GetStayOverRoomBySource"
            adcom.CommandText = strSQL
            adcom.Connection = DBW
            adcom.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            adcom.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            adcom.Parameters.AddWithValue("@mvarConfirmed", bConfirmed)
            adcom.Parameters.AddWithValue("@mvarSourceID", nSourceID)
            adcom.CommandType = CommandType.StoredProcedure
            Dim drc As SqlDataReader = adcom.ExecuteReader()
            ' The reads are the same as in the market method: the first row only, NULL becomes 0,
            ' and the outputs are unchanged when no row comes back.
            If drc.Read Then
                nRooms = IIf(drc.IsDBNull(0), 0, drc.GetValue(0))
                dRevenue = IIf(drc.IsDBNull(1), 0, drc.GetValue(1))
            End If
            drc.Close()
        Catch ex As Exception

        End Try
    End Function


    ''' <summary>
    ''' Queries stay-over guests by market. Column 0 of the guest procedure lands in the argument
    ''' named nRooms and column 1 in dRevenue, the same mapping the room methods use.
    ''' </summary>
    Public Shared Function CountStayOversGuestsByDate_Market_Confirmed(ByRef DBW As SqlConnection, ByVal dNgayDau As DateTime, _
                                                    ByVal dNgayCuoi As DateTime, _
                                                    ByVal bConfirmed As Boolean, _
                                                    ByRef nRooms As Integer, _
                                                    ByRef dRevenue As Double, Optional ByVal nMarketID As Integer = 0) As Boolean
        Try
            Dim adcom As New SqlClient.SqlCommand
            Dim strSQL As String
            strSQL = "DATA_FOTransactRooms_GetStayOverGuestsByMareket"
            adcom.CommandText = strSQL
            adcom.Connection = DBW
            adcom.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            adcom.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            adcom.Parameters.AddWithValue("@mvarConfirmed", bConfirmed)
            adcom.Parameters.AddWithValue("@mvarMarketID", nMarketID)
            adcom.CommandType = CommandType.StoredProcedure
            Dim drc As SqlDataReader = adcom.ExecuteReader()
            ' If there is no row, the caller's nRooms and dRevenue stay as they were, so a reused
            ' variable would carry over the previous market's figures.
            If drc.Read Then
                nRooms = IIf(drc.IsDBNull(0), 0, drc.GetValue(0))
                dRevenue = IIf(drc.IsDBNull(1), 0, drc.GetValue(1))
            End If
            drc.Close()
        Catch ex As Exception

        End Try
    End Function


    Public Shared Function CountStayOversGuestsByDate_Source_Confirmed(ByRef DBW As SqlConnection, ByVal dNgayDau As DateTime, _
                                                    ByVal dNgayCuoi As DateTime, _
                                                    ByVal bConfirmed As Boolean, _
                                                    ByRef nRooms As Integer, _
                                                    ByRef dRevenue As Double, Optional ByVal nSourceID As Integer = 0) As Boolean
        Try
            Dim adcom As New SqlClient.SqlCommand
            Dim strSQL As String
            strSQL = "DATA_FOTransactRooms_GetStayOverGuestsBySource"
            adcom.CommandText = strSQL
            adcom.Connection = DBW
            adcom.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            adcom.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            adcom.Parameters.AddWithValue("@mvarConfirmed", bConfirmed)
            adcom.Parameters.AddWithValue("@mvarSourceID", nSourceID)
            adcom.CommandType = CommandType.StoredProcedure
            Dim drc As SqlDataReader = adcom.ExecuteReader()
            ' Reads only the first row and maps NULL to 0 exactly like the other ByRef readers.
            If drc.Read Then
                nRooms = IIf(drc.IsDBNull(0), 0, drc.GetValue(0))
                dRevenue = IIf(drc.IsDBNull(1), 0, drc.GetValue(1))
            End If
            drc.Close()
        Catch ex As Exception

        End Try
    End Function

    Public Shared Function CountRevenue_By_Source(ByRef DBW As SqlConnection, ByVal dNgayDau As DateTime, ByVal dNgayCuoi As DateTime, ByRef dFBRevenue As Double, ByRef OtherRevenue As Double, ByVal nSourceID As Integer) As Boolean
        Try
            Dim adcom As New SqlClient.SqlCommand
            Dim strSQL As String
            strSQL = "DATA_TKCOUNT_REVENUE_SOURCE"
            adcom.CommandText = strSQL
            adcom.Connection = DBW
            adcom.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            adcom.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            adcom.Parameters.AddWithValue("@mvarSource", nSourceID)
            adcom.CommandType = CommandType.StoredProcedure
            Dim drc As SqlDataReader = adcom.ExecuteReader()
            ' With no row, both ByRef revenues keep their incoming values. Otherwise NULL columns
            ' become 0.
            If drc.Read Then
                dFBRevenue = IIf(drc.IsDBNull(0), 0, drc.GetValue(0))
                OtherRevenue = IIf(drc.IsDBNull(1), 0, drc.GetValue(1))
            End If
            drc.Close()
        Catch ex As Exception
            ' Unlike most methods here, a failure shows a modal error box with the exception text
            ' and then returns normally. It therefore needs a context where Windows Forms UI can
            ' be shown, and callers still get no error signal.
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, "In House Room Error: UpdateParentMe", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Returns the day-use count for one source, checking the scalar explicitly instead of relying
    ''' on implicit conversion.
    ''' </summary>
    Public Shared Function CountDayUse_Source(ByRef DBW As SqlConnection, ByVal dNgayDau As DateTime, ByVal dNgayCuoi As DateTime, ByVal nSourceID As Integer) As Integer
        Try
            Dim adcom As New SqlClient.SqlCommand
            Dim strSQL As String
            strSQL = "DATA_TKCOUNT_GUEST_DU_SOURCE"
            adcom.CommandText = strSQL
            adcom.Connection = DBW
            adcom.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            adcom.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            adcom.Parameters.AddWithValue("@mvarSource", nSourceID)
            adcom.CommandType = CommandType.StoredProcedure
            Dim obj As Object
            ' The result is held as Object first so that both a missing row and a SQL NULL can be
            ' told apart from a real number before converting.
            obj = adcom.ExecuteScalar
            ' IsDBNull catches a NULL value in the first column, and the Nothing test catches an
            ' empty result set. Either case returns 0. AndAlso stops at the first failing test.
            If IsDBNull(obj) = False AndAlso obj IsNot Nothing Then
                ' CDbl produces a Double, which then converts implicitly to the Integer return
                ' type with round-half-to-even. For example, 3.5 returns 4 and 2.5 returns 2.
                Return CDbl(obj)
            Else
                Return 0
            End If
        Catch ex As Exception
            ' On any exception an error box is shown. Since the Try exits without a Return, the
            ' function returns 0.
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, "In House Room Error: Count Day Use", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    ''' <summary>
    ''' Counts arriving guests and their revenue by market, with the same parameters and column
    ''' mapping as the stay-over guest method.
    ''' </summary>
    Public Shared Function CountArrivalGuestsByDate_Market_Confirmed(ByRef DBW As SqlConnection, ByVal dNgayDau As DateTime, _
                                                    ByVal dNgayCuoi As DateTime, _
                                                    ByVal bConfirmed As Boolean, _
                                                    ByRef nRooms As Integer, _
                                                    ByRef dRevenue As Double, Optional ByVal nMarketID As Integer = 0) As Boolean
        Try
            Dim adcom As New SqlClient.SqlCommand
            Dim strSQL As String
            strSQL = "DATA_FOTransactRooms_GetArrivalGuestsByMareket"
            adcom.CommandText = strSQL
            adcom.Connection = DBW
            adcom.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            adcom.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            adcom.Parameters.AddWithValue("@mvarConfirmed", bConfirmed)
            adcom.Parameters.AddWithValue("@mvarMarketID", nMarketID)
            adcom.CommandType = CommandType.StoredProcedure
            Dim drc As SqlDataReader = adcom.ExecuteReader()
            ' Only the first row is read, and when no row comes back nRooms and dRevenue are left
            ' untouched.
            If drc.Read Then
                nRooms = IIf(drc.IsDBNull(0), 0, drc.GetValue(0))
                dRevenue = IIf(drc.IsDBNull(1), 0, drc.GetValue(1))
            End If
            drc.Close()
        Catch ex As Exception

        End Try
    End Function


    Public Shared Function CountArrivalGuestsByDate_Source_Confirmed(ByRef DBW As SqlConnection, ByVal dNgayDau As DateTime, _
                                                    ByVal dNgayCuoi As DateTime, _
                                                    ByVal bConfirmed As Boolean, _
                                                    ByRef nRooms As Integer, _
                                                    ByRef dRevenue As Double, Optional ByVal nSourceID As Integer = 0) As Boolean
        Try
            Dim adcom As New SqlClient.SqlCommand
            Dim strSQL As String
            strSQL = "DATA_FOTransactRooms_GetArrivalGuestsBySource"
            adcom.CommandText = strSQL
            adcom.Connection = DBW
            adcom.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            adcom.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            adcom.Parameters.AddWithValue("@mvarConfirmed", bConfirmed)
            adcom.Parameters.AddWithValue("@mvarSourceID", nSourceID)
            adcom.CommandType = CommandType.StoredProcedure
            Dim drc As SqlDataReader = adcom.ExecuteReader()
            ' Same first-row read: NULL becomes 0, and the outputs are unchanged when the result
            ' is empty.
            If drc.Read Then
                nRooms = IIf(drc.IsDBNull(0), 0, drc.GetValue(0))
                dRevenue = IIf(drc.IsDBNull(1), 0, drc.GetValue(1))
            End If
            drc.Close()
        Catch ex As Exception

        End Try
    End Function


    ''' <summary>
    ''' Arriving rooms and revenue by market. The argument layout matches the other market methods,
    ''' so callers can switch procedures without changing call sites.
    ''' </summary>
    Public Shared Function CountArrivalRoomsByDate_Market_Confirmed(ByRef DBW As SqlConnection, ByVal dNgayDau As DateTime, _
                                                ByVal dNgayCuoi As DateTime, _
                                                ByVal bConfirmed As Boolean, _
                                                ByRef nRooms As Integer, _
                                                ByRef dRevenue As Double, Optional ByVal nMarketID As Integer = 0) As Boolean
        Try
            Dim adcom As New SqlClient.SqlCommand
            Dim strSQL As String
            strSQL = "DATA_FOTransactRooms_GetArrivalRoomByMareket"
            adcom.CommandText = strSQL
            adcom.Connection = DBW
            adcom.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            adcom.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            adcom.Parameters.AddWithValue("@mvarConfirmed", bConfirmed)
            adcom.Parameters.AddWithValue("@mvarMarketID", nMarketID)
            adcom.CommandType = CommandType.StoredProcedure
            Dim drc As SqlDataReader = adcom.ExecuteReader()
            ' The first row supplies the room count in column 0 and revenue in column 1.
            If drc.Read Then
                nRooms = IIf(drc.IsDBNull(0), 0, drc.GetValue(0))
                dRevenue = IIf(drc.IsDBNull(1), 0, drc.GetValue(1))
            End If
            drc.Close()
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Arrival figures for the DEF_TEN procedure, with no market or source filter. The ByRef
    ''' outputs follow the same first-row, NULL-to-0 rules as the methods above.
    ''' </summary>
    Public Shared Function Get_Arrival_DEF_TEN(ByRef DBW As SqlConnection, ByVal dNgayDau As DateTime,
                                        ByVal dNgayCuoi As DateTime,
                                        ByVal bConfirmed As Boolean,
                                        ByRef nRooms As Integer,
                                        ByRef dRevenue As Double) As Boolean
        Try
            Dim adcom As New SqlClient.SqlCommand
            Dim strSQL As String
            strSQL = "DATA_FOTransactRooms_GetArrival_DEF_TEN"
            adcom.CommandText = strSQL
            adcom.Connection = DBW
            adcom.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            adcom.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            ' The flag is sent as an integer 1 or 0, so AddWithValue types the parameter as int
            ' rather than bit. The procedure receives the same truth value either way, but the
            ' declared type differs from the Boolean-based methods.
            If bConfirmed = True Then
                adcom.Parameters.AddWithValue("@mvarConfirmed", 1)
            Else
                adcom.Parameters.AddWithValue("@mvarConfirmed", 0)
            End If

            adcom.CommandType = CommandType.StoredProcedure
            Dim drc As SqlDataReader = adcom.ExecuteReader()
            ' With no row, the caller's nRooms and dRevenue are kept.
            If drc.Read Then
                nRooms = IIf(drc.IsDBNull(0), 0, drc.GetValue(0))
                dRevenue = IIf(drc.IsDBNull(1), 0, drc.GetValue(1))
            End If
            drc.Close()
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Guest version of the DEF_TEN arrival query for one source. Here the source ID comes before
    ''' the ByRef outputs and is required, unlike the trailing Optional IDs above, so positional
    ''' calls must follow this order.
    ''' </summary>
    Public Shared Function Get_Arrival_DEF_TEN_SOURCE_ID_GUESTS(ByRef DBW As SqlConnection, ByVal dNgayDau As DateTime, _
                                                ByVal dNgayCuoi As DateTime, _
                                                ByVal bConfirmed As Boolean, ByVal nSOURCE_ID As Integer, _
                                                ByRef nRooms As Integer, _
                                                ByRef dRevenue As Double) As Boolean

        Try
            Dim adcom As New SqlClient.SqlCommand
            Dim strSQL As String
            strSQL = "DATA_FOTransactRooms_GetArrival_DEF_TEN_SOURCE_GUESTS"
            adcom.CommandText = strSQL
            adcom.Connection = DBW
            adcom.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            adcom.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            ' The parameter name @mvarSource_ID has an underscore, unlike @mvarSourceID in the
            ' market and source methods, and must match this procedure.
            adcom.Parameters.AddWithValue("@mvarSource_ID", nSOURCE_ID)
            ' Confirmed is again sent as int 1 or 0, matching Get_Arrival_DEF_TEN.
            If bConfirmed = True Then
                adcom.Parameters.AddWithValue("@mvarConfirmed", 1)
            Else
                adcom.Parameters.AddWithValue("@mvarConfirmed", 0)
            End If
            adcom.CommandType = CommandType.StoredProcedure
            Dim drc As SqlDataReader = adcom.ExecuteReader()
            ' Reads only the first row into the two outputs.
            If drc.Read Then
                nRooms = IIf(drc.IsDBNull(0), 0, drc.GetValue(0))
                dRevenue = IIf(drc.IsDBNull(1), 0, drc.GetValue(1))
            End If
            drc.Close()
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Room version of the DEF_TEN source query. Its arguments are in the same order as the guest
    ''' version, so the two are interchangeable at call sites.
    ''' </summary>
    Public Shared Function Get_Arrival_DEF_TEN_SOURCE_ID(ByRef DBW As SqlConnection, ByVal dNgayDau As DateTime,
                                                ByVal dNgayCuoi As DateTime,
                                                ByVal bConfirmed As Boolean, ByVal nSOURCE_ID As Integer,
                                                ByRef nRooms As Integer,
                                                ByRef dRevenue As Double) As Boolean

        Try
            Dim adcom As New SqlClient.SqlCommand
            Dim strSQL As String
            strSQL = "DATA_FOTransactRooms_GetArrival_DEF_TEN_SOURCE"
            adcom.CommandText = strSQL
            adcom.Connection = DBW
            adcom.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            adcom.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            adcom.Parameters.AddWithValue("@mvarSource_ID", nSOURCE_ID)
            If bConfirmed = True Then
                adcom.Parameters.AddWithValue("@mvarConfirmed", 1)
            Else
                adcom.Parameters.AddWithValue("@mvarConfirmed", 0)
            End If
            adcom.CommandType = CommandType.StoredProcedure
            Dim drc As SqlDataReader = adcom.ExecuteReader()
            ' The first row supplies the room count and revenue, and NULLs become 0.
            If drc.Read Then
                nRooms = IIf(drc.IsDBNull(0), 0, drc.GetValue(0))
                dRevenue = IIf(drc.IsDBNull(1), 0, drc.GetValue(1))
            End If
            drc.Close()
        Catch ex As Exception
        End Try
    End Function
    Public Shared Function Get_Arrival_FIT(ByRef DBW As SqlConnection, ByVal dNgayDau As DateTime,
                                            ByVal dNgayCuoi As DateTime,
                                            ByVal bConfirmed As Boolean,
                                            ByRef nRooms As Integer,
                                            ByRef dRevenue As Double,
                                            Optional nAll As Integer = 1) As Boolean
        Try
            Dim adcom As New SqlClient.SqlCommand
            Dim strSQL As String
            strSQL = "DATA_FOTransactRooms_GetArrival_FIT"
            adcom.CommandText = strSQL
            adcom.Connection = DBW

            adcom.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            adcom.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            ' Unlike the DEF_TEN methods, the confirmed flag here goes out as a Boolean (bit).
            adcom.Parameters.AddWithValue("@mvarConfirmed", bConfirmed)
            adcom.Parameters.AddWithValue("@mvarAll", nAll)
            adcom.CommandType = CommandType.StoredProcedure
            Dim drc As SqlDataReader = adcom.ExecuteReader()
            If drc.Read Then
                nRooms = IIf(drc.IsDBNull(0), 0, drc.GetValue(0))
                dRevenue = IIf(drc.IsDBNull(1), 0, drc.GetValue(1))
            End If
            drc.Close()
        Catch ex As Exception
            ' Errors are shown in a modal box rather than passed up. Afterwards the ByRef outputs
            ' hold whatever they had before the failure.
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, "In House Room Error: UpdateParentMe", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Reads today's FIT occupied-room count and revenue from the first row of its procedure. The
    ''' command is sent without any parameters.
    ''' </summary>
    Public Shared Function Get_OCC_Today_FIT(ByRef DBW As SqlConnection, ByVal dNgayDau As DateTime,
                                           ByVal dNgayCuoi As DateTime,
                                            ByRef nRooms As Integer,
                                            ByRef dRevenue As Double) As Boolean
        Try
            Dim adcom As New SqlClient.SqlCommand
            Dim strSQL As String
            strSQL = "DATA_FOTransactRooms_GetOccupiedToday_FIT"
            adcom.CommandText = strSQL
            adcom.Connection = DBW
            adcom.CommandType = CommandType.StoredProcedure
            Dim drc As SqlDataReader = adcom.ExecuteReader()
            ' No row leaves nRooms and dRevenue unchanged, and NULL columns become 0.
            If drc.Read Then
                nRooms = IIf(drc.IsDBNull(0), 0, drc.GetValue(0))
                dRevenue = IIf(drc.IsDBNull(1), 0, drc.GetValue(1))
            End If
            drc.Close()
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' GRP counterpart of Get_OCC_Today_FIT, built and read the same way, so the two together give
    ''' the FIT and group split.
    ''' </summary>
    Public Shared Function Get_OCC_Today_GRP(ByRef DBW As SqlConnection, ByVal dNgayDau As DateTime,
                                           ByVal dNgayCuoi As DateTime,
                                            ByRef nRooms As Integer,
                                            ByRef dRevenue As Double) As Boolean
        Try
            Dim adcom As New SqlClient.SqlCommand
            Dim strSQL As String
            strSQL = "DATA_FOTransactRooms_GetOccupiedToday_GRP"
            adcom.CommandText = strSQL
            adcom.Connection = DBW
            adcom.CommandType = CommandType.StoredProcedure
            Dim drc As SqlDataReader = adcom.ExecuteReader()
            ' The first-row read is the same as in the FIT method: column 0 goes to nRooms and
            ' column 1 to dRevenue.
            If drc.Read Then
                nRooms = IIf(drc.IsDBNull(0), 0, drc.GetValue(0))
                dRevenue = IIf(drc.IsDBNull(1), 0, drc.GetValue(1))
            End If
            drc.Close()
        Catch ex As Exception
        End Try
    End Function
End Class
