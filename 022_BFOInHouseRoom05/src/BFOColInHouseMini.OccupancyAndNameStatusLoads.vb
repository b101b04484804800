Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports BFOInHouseRoom05.BFOInHouseMini
Partial Public Class BFOColInHouseMini
    Inherits BLData60.BNHBaseDataClass
    Implements System.Collections.IEnumerable

#Region "Room Occupancy"
    ''' <summary>
    ''' Tra? OCC vo' dê` cho Man hinh Quan Li Dat Phong.
    ''' Chu y : Khong lap phong khi da Checked In (Trong ngay check in xet theo gio)
    ''' </summary>
    Function LoadOCC_Without_Allotment(ByVal dNgayDau As Date, ByVal dNgayCuoi As Date,
                                       Optional ByVal nIsBlock As BFOInHouseRoom.TypeStatusBlock = BFOInHouseRoom.TypeStatusBlock.Normal) As Boolean
        ' Fetches occupancy rows for the range dNgayDau to dNgayCuoi, filtered by nIsBlock (Normal
        ' when the caller omits it), and appends one BFOInHouseMini per row to this collection. It
        ' returns True once every row has been added. On any error it shows the message in a box
        ' and ends with the Boolean default False. Items added before the failure stay in the
        ' collection.
        Dim SQLcm As New SqlCommand
        Dim sNameProcedure As String
        Try
            sNameProcedure = "DATA_FOTransactionMini_Load_OCC_D1D2_Without_IsBlock"
            SQLcm.CommandText = sNameProcedure
            SQLcm.Connection = DBWork
            SQLcm.Parameters.AddWithValue("@D1", dNgayDau)
            SQLcm.Parameters.AddWithValue("@D2", dNgayCuoi)
            ' The enum goes to the stored procedure as its underlying integer value, so @IsBlock
            ' has to be read there as the number behind TypeStatusBlock.
            SQLcm.Parameters.AddWithValue("@IsBlock", nIsBlock)
            SQLcm.CommandType = CommandType.StoredProcedure
            ' ExecuteReader needs DBWork to be open already, because this method never opens or
            ' closes the connection. All the other loads below share that rule.
            Dim SQLData As SqlDataReader = SQLcm.ExecuteReader
            Dim SQLArr As New ArrayList
            ' Each row is copied into a fresh object array sized by FieldCount, one slot per
            ' column, so the reader can be closed before any GetObject call runs.
            Do While SQLData.Read
                Dim arr(SQLData.FieldCount - 1) As Object
                SQLData.GetValues(arr)
                SQLArr.Add(arr)
                arr = Nothing
            Loop
            SQLData.Close()
            Dim tmp As Object
            Dim nG As BFOInHouseMini
            ' GetObject turns one buffered row into nG, so the column order the procedure returns
            ' must match what GetObject reads. Nothing here clears the collection, so calling a
            ' load twice leaves the first result in place with the second appended after it.
            For Each tmp In SQLArr
                GetObject(nG, tmp)
                Me.Add(nG)
                ' Clearing the local reference after Add means each pass of the loop starts with
                ' nG set to Nothing rather than pointing at the item just stored.
                nG = Nothing
            Next
            tmp = Nothing
            SQLArr = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Fetches expected arrival rooms between dNgayDau and dNgayCuoi, filtered by the confirmed
    ''' flag and the block state. It uses the same sequence as the occupancy load: read every row,
    ''' close the reader, then build and append the objects. It returns True on success, or False
    ''' after showing the error.
    ''' </summary>
    Function LoadArrivalRooms_Confirmed_IsBlock(ByVal dNgayDau As Date, ByVal dNgayCuoi As Date,
                                                ByVal bConfirmed As Boolean,
                                                ByVal nIsBlock As BFOInHouseRoom.TypeStatusBlock) As Boolean
        Dim SQLcm As New SqlCommand
        Dim sNameProcedure As String
        Try
            sNameProcedure = "DATA_FOTransactionMini_Load_ArrivalsRoomsExpected_Confirmed_IsBlock"
            SQLcm.CommandText = sNameProcedure
            SQLcm.Connection = DBWork
            SQLcm.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            SQLcm.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            ' bConfirmed is sent as a bit, so True and False pick two separate sets of rooms. No
            ' value passed here asks for both at once.
            SQLcm.Parameters.AddWithValue("@mvarConfirmed", bConfirmed)
            SQLcm.Parameters.AddWithValue("@mvarIsBlock", nIsBlock)
            SQLcm.CommandType = CommandType.StoredProcedure
            ' Rows are appended in the order the procedure returns them, so any sorting the caller
            ' sees comes from the procedure.
            Dim SQLData As SqlDataReader = SQLcm.ExecuteReader
            Dim SQLArr As New ArrayList
            Do While SQLData.Read
                Dim arr(SQLData.FieldCount - 1) As Object
                SQLData.GetValues(arr)
                SQLArr.Add(arr)
                arr = Nothing
            Loop
            SQLData.Close()
            Dim tmp As Object
            Dim nG As BFOInHouseMini
            For Each tmp In SQLArr
                GetObject(nG, tmp)
                Me.Add(nG)
                nG = Nothing
            Next
            tmp = Nothing
            SQLArr = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Same flow and the same four parameters as the arrival load, but it calls the stay-over
    ''' procedure. Which rooms count as staying over in the range is decided entirely by that
    ''' procedure.
    ''' </summary>
    Function LoadStayOversRooms_Confirmed_IsBlock(ByVal dNgayDau As Date, ByVal dNgayCuoi As Date,
                                                  ByVal bConfirmed As Boolean,
                                                  ByVal nIsBlock As BFOInHouseRoom.TypeStatusBlock) As Boolean
        Dim SQLcm As New SqlCommand
        Dim sNameProcedure As String
        Try
            sNameProcedure = "DATA_FOTransactionMini_Load_StayOversRooms_Confirmed_IsBlock"
            SQLcm.CommandText = sNameProcedure
            SQLcm.Connection = DBWork
            SQLcm.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            SQLcm.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            SQLcm.Parameters.AddWithValue("@mvarConfirmed", bConfirmed)
            SQLcm.Parameters.AddWithValue("@mvarIsBlock", nIsBlock)
            SQLcm.CommandType = CommandType.StoredProcedure
            ' An error while reading jumps straight to the Catch. Rows already buffered but not
            ' yet converted are then never added, so after a False result the collection holds
            ' only what earlier calls put there.
            Dim SQLData As SqlDataReader = SQLcm.ExecuteReader
            Dim SQLArr As New ArrayList
            Do While SQLData.Read
                Dim arr(SQLData.FieldCount - 1) As Object
                SQLData.GetValues(arr)
                SQLArr.Add(arr)
                arr = Nothing
            Loop
            SQLData.Close()
            Dim tmp As Object
            Dim nG As BFOInHouseMini
            For Each tmp In SQLArr
                GetObject(nG, tmp)
                Me.Add(nG)
                nG = Nothing
            Next
            tmp = Nothing
            SQLArr = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Kiem tra trang thai OCC theo stay overs, khong ho tro di chuyen.
    ''' </summary>
    Function LoadStayOversRoomsByDateStatus(ByRef NgayDau As Date, ByRef NgayCuoi As Date, nStatus As BFOInHouseRoom.TypeStatusRoom) As Boolean
        ' Fetches stay-over rooms in the range with room status nStatus. NgayDau and NgayCuoi are
        ' passed ByRef but only read, so the caller's variables come back unchanged. The same
        ' holds for every ByRef argument in this file.
        Dim SQLcm As New SqlCommand
        Dim sNameProcedure As String
        Try
            sNameProcedure = "DATA_FOTransactionMini_LoadStayOversRoomsByDate_Status"
            SQLcm.CommandText = sNameProcedure
            SQLcm.Connection = DBWork
            SQLcm.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            SQLcm.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            ' nStatus is a TypeStatusRoom from BFOInHouseRoom and is sent as its integer value.
            ' That value must line up with the status codes the procedure compares against.
            SQLcm.Parameters.AddWithValue("@mvarStatus", nStatus)
            SQLcm.CommandType = CommandType.StoredProcedure
            Dim SQLData As SqlDataReader = SQLcm.ExecuteReader
            Dim SQLArr As New ArrayList
            Do While SQLData.Read
                Dim arr(SQLData.FieldCount - 1) As Object
                SQLData.GetValues(arr)
                SQLArr.Add(arr)
                arr = Nothing
            Loop
            SQLData.Close()
            Dim tmp As Object
            Dim nG As BFOInHouseMini
            For Each tmp In SQLArr
                ' The rows come from a room-level procedure but go through the same GetObject as
                ' every other load, so this procedure must return columns in the layout GetObject
                ' expects.
                GetObject(nG, tmp)
                Me.Add(nG)
                nG = Nothing
            Next
            tmp = Nothing
            SQLArr = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Kiểm tra trạng thái OCC theo stayoversGuest, có hỗ trợ di chuyển.
    ''' </summary>
    Function LoadStayOversGuestsByDateStatus(ByRef NgayDau As Date, ByRef NgayCuoi As Date, nStatus As BFOInHouseRoom.TypeStatusRoom) As Boolean
        ' Same date and status parameters as the room version, but it calls the guest-level
        ' procedure. Both feed the same GetObject, so both procedures have to return the same
        ' column layout.
        Dim SQLcm As New SqlCommand
        Dim sNameProcedure As String
        Try
            sNameProcedure = "DATA_FOTransactionMini_LoadStayOversGuestsByDate_Status"
            SQLcm.CommandText = sNameProcedure
            SQLcm.Connection = DBWork
            SQLcm.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            SQLcm.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            SQLcm.Parameters.AddWithValue("@mvarStatus", nStatus)
            SQLcm.CommandType = CommandType.StoredProcedure
            Dim SQLData As SqlDataReader = SQLcm.ExecuteReader
            Dim SQLArr As New ArrayList
            Do While SQLData.Read
                Dim arr(SQLData.FieldCount - 1) As Object
                SQLData.GetValues(arr)
                SQLArr.Add(arr)
                arr = Nothing
            Loop
            SQLData.Close()
            Dim tmp As Object
            Dim nG As BFOInHouseMini
            For Each tmp In SQLArr
                ' Each guest row becomes its own BFOInHouseMini. How many items one room produces
                ' is therefore decided by the procedure's rows, not by this loop.
                GetObject(nG, tmp)
                Me.Add(nG)
                nG = Nothing
            Next
            tmp = Nothing
            SQLArr = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Tra ve cac phong in-house theo ngay di
    ''' </summary>
    Function LoadByDepartureDate(ByRef bInHouse As Boolean, ByRef NgayDau As Date, ByRef NgayCuoi As Date) As Boolean
        ' Fetches rows by departure date between NgayDau and NgayCuoi and appends them to the
        ' collection. Only the two dates are sent to the procedure.
        Dim SQLcm As New SqlCommand
        Dim sNameProcedure As String
        Try
            sNameProcedure = "DATA_FOTransactionMini_LoadByDepartureDateInHouse"
            SQLcm.CommandText = sNameProcedure
            SQLcm.Connection = DBWork
            SQLcm.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            SQLcm.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            SQLcm.CommandType = CommandType.StoredProcedure
            ' The buffering here matches the other loads, so the reader is already closed by the
            ' time the conversion loop starts.
            Dim SQLData As SqlDataReader = SQLcm.ExecuteReader
            Dim SQLArr As New ArrayList
            Do While SQLData.Read
                Dim arr(SQLData.FieldCount - 1) As Object
                SQLData.GetValues(arr)
                SQLArr.Add(arr)
                arr = Nothing
            Loop
            SQLData.Close()
            Dim tmp As Object
            Dim nG As BFOInHouseMini
            For Each tmp In SQLArr
                GetObject(nG, tmp)
                Me.Add(nG)
                nG = Nothing
            Next
            tmp = Nothing
            SQLArr = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Tra ve cac phong in-house theo ngay di
    ''' </summary>
    Function LoadByDepartureDateAndStatus(ByRef NgayDau As Date, ByRef NgayCuoi As Date, Status As BFOInHouseMini.TypeStatusRoom,
                                          Optional ByRef prg As System.Windows.Forms.ProgressBar = Nothing) As Boolean
        ' Fetches rows by departure date range and status. When a ProgressBar is supplied, it is
        ' advanced once per row while the buffered rows are turned into objects. Status here is
        ' the TypeStatusRoom declared on BFOInHouseMini, not the one on BFOInHouseRoom used by the
        ' stay-over loads.
        Dim SQLcm As New SqlCommand
        Dim sNameProcedure As String
        Try
            sNameProcedure = "DATA_FOTransactionMini_LoadByDepartureDateAndStatus"
            SQLcm.CommandText = sNameProcedure
            SQLcm.Connection = DBWork
            SQLcm.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            SQLcm.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            SQLcm.Parameters.AddWithValue("@mvarStatus", Status)
            SQLcm.CommandType = CommandType.StoredProcedure
            Dim SQLData As SqlDataReader = SQLcm.ExecuteReader
            Dim SQLArr As New ArrayList
            Do While SQLData.Read
                Dim arr(SQLData.FieldCount - 1) As Object
                SQLData.GetValues(arr)
                SQLArr.Add(arr)
                arr = Nothing
            Loop
            SQLData.Close()
            ' The bar is only sized after the reader closes, when the row count is known. With 3
            ' rows, Maximum becomes 3 and Value steps 1, 2, 3, ending exactly at Maximum so the
            ' increment never passes it. With 0 rows, Maximum and Value are both 0 and the loop
            ' does not run.
            If prg IsNot Nothing Then
                prg.Visible = True
                prg.Maximum = SQLArr.Count
                prg.Value = 0
            End If
            Dim tmp As Object
            Dim nR As BFOInHouseMini
            For Each tmp In SQLArr
                GetObject(nR, tmp)
                ' The bar advances before Add, so after the last row it already shows Maximum even
                ' though that item is added just afterwards.
                If prg IsNot Nothing Then
                    prg.Value += 1
                End If
                Me.Add(nR)
                nR = Nothing
            Next
            tmp = Nothing
            ' Hiding the bar once the loop finishes returns the form to how it looked before the
            ' load when the call succeeds.
            If prg IsNot Nothing Then
                prg.Value += 0
                prg.Visible = False
            End If
            SQLArr = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Tra ve cac phong in-house theo ngay di
    ''' </summary>
    Function LoadByDepartureDateAndStatus_NOTIME(ByRef NgayDau As Date, ByRef NgayCuoi As Date, Status As BFOInHouseMini.TypeStatusRoom,
                                          Optional ByRef prg As System.Windows.Forms.ProgressBar = Nothing) As Boolean
        ' Same flow as LoadByDepartureDateAndStatus, including the optional progress bar, but it
        ' calls the _NOTIME procedure with the same three parameters. Any difference in how times
        ' of day affect the range lies inside that procedure, not here.
        Dim SQLcm As New SqlCommand
        Dim sNameProcedure As String
        Try
            sNameProcedure = "DATA_FOTransactionMini_LoadByDepartureDateAndStatus_NOTIME"
            SQLcm.CommandText = sNameProcedure
            SQLcm.Connection = DBWork
            SQLcm.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            SQLcm.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            SQLcm.Parameters.AddWithValue("@mvarStatus", Status)
            SQLcm.CommandType = CommandType.StoredProcedure
            Dim SQLData As SqlDataReader = SQLcm.ExecuteReader
            Dim SQLArr As New ArrayList
            Do While SQLData.Read
                Dim arr(SQLData.FieldCount - 1) As Object
                SQLData.GetValues(arr)
                SQLArr.Add(arr)
                arr = Nothing
            Loop
            SQLData.Close()
            ' The progress bar steps follow the same arithmetic as the timed version: Maximum
            ' equals the buffered row count and Value ends on it.
            If prg IsNot Nothing Then
                prg.Visible = True
                prg.Maximum = SQLArr.Count
                prg.Value = 0
            End If
            Dim tmp As Object
            Dim nR As BFOInHouseMini
            For Each tmp In SQLArr
                GetObject(nR, tmp)
                If prg IsNot Nothing Then
                    prg.Value += 1
                End If
                Me.Add(nR)
                nR = Nothing
            Next
            tmp = Nothing
            If prg IsNot Nothing Then
                prg.Value += 0
                prg.Visible = False
            End If
            SQLArr = Nothing
            ' Unlike the other loads, this one also drops the command reference before returning;
            ' the result does not depend on it.
            SQLcm = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Searches by guest name and first name with a status filter, sending only those three values
    ''' to DATA_FOTransactionMini_Load_LikeName. The strings are passed exactly as given, so any
    ''' wildcard or partial matching is done by the procedure or by the caller's text.
    ''' </summary>
    Function LoadLikeNameAndStatus(ByRef GuestName As String, ByRef FistName As String, Status As BFOInHouseMini.TypeStatusRoom) As Boolean
        Dim SQLcm As New SqlCommand
        Dim sNameProcedure As String
        Try
            sNameProcedure = "DATA_FOTransactionMini_Load_LikeName"
            SQLcm.CommandText = sNameProcedure
            SQLcm.Connection = DBWork
            ' A Nothing string given to AddWithValue leaves the parameter value null, which
            ' SqlClient treats as not supplied rather than as SQL NULL. The procedure's default
            ' then applies, or the call fails into the Catch.
            SQLcm.Parameters.AddWithValue("@mvarGuestName", GuestName)
            SQLcm.Parameters.AddWithValue("@mvarFistName", FistName)
            SQLcm.Parameters.AddWithValue("@mvarStatus", Status)
            SQLcm.CommandType = CommandType.StoredProcedure
            ' Each name search shares one procedure, so its result columns must suit GetObject for
            ' every combination of parameters the overloads send.
            Dim SQLData As SqlDataReader = SQLcm.ExecuteReader
            Dim SQLArr As New ArrayList
            Do While SQLData.Read
                Dim arr(SQLData.FieldCount - 1) As Object
                SQLData.GetValues(arr)
                SQLArr.Add(arr)
                arr = Nothing
            Loop
            SQLData.Close()
            Dim tmp As Object
            Dim nG As BFOInHouseMini
            For Each tmp In SQLArr
                GetObject(nG, tmp)
                Me.Add(nG)
                nG = Nothing
            Next
            tmp = Nothing
            SQLArr = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Function LoadLikeNameAndStatus(ByRef GuestName As String,
                                   ByRef FistName As String,
                                   Status As BFOInHouseMini.TypeStatusRoom,
                                   ByRef ArrFrom As Date,
                                   ByRef ArrTo As Date,
                                   ByRef DepFrom As Date,
                                   ByRef DepTo As Date,
                                   ByRef ComID As Integer,
                                   ByRef AgentID As Integer
                                   ) As Boolean
        Dim SQLcm As New SqlCommand
        Dim sNameProcedure As String
        Try
            sNameProcedure = "DATA_FOTransactionMini_Load_LikeName"
            SQLcm.CommandText = sNameProcedure
            SQLcm.Connection = DBWork
            SQLcm.Parameters.AddWithValue("@mvarGuestName", GuestName)
            SQLcm.Parameters.AddWithValue("@mvarFistName", FistName)
            SQLcm.Parameters.AddWithValue("@mvarStatus", Status)
            ' With CommandType.StoredProcedure, parameters are matched to the procedure by name,
            ' so the order of these AddWithValue calls does not matter.
            SQLcm.Parameters.AddWithValue("@mvarCom", ComID)
            SQLcm.Parameters.AddWithValue("@mvarAgent", AgentID)
            ' Four date values are sent together. A caller wanting only the arrival or only the
            ' departure window has the dedicated overloads below, which leave the unused dates to
            ' the procedure's defaults.
            SQLcm.Parameters.AddWithValue("@mvarArrFrom", ArrFrom)
            SQLcm.Parameters.AddWithValue("@mvarArrTo", ArrTo)
            SQLcm.Parameters.AddWithValue("@mvarDepFrom", DepFrom)
            SQLcm.Parameters.AddWithValue("@mvarDepTo", DepTo)

            ' CommandType only has to be set before ExecuteReader, so setting it after the
            ' parameters changes nothing.
            SQLcm.CommandType = CommandType.StoredProcedure
            Dim SQLData As SqlDataReader = SQLcm.ExecuteReader
            Dim SQLArr As New ArrayList
            Do While SQLData.Read
                Dim arr(SQLData.FieldCount - 1) As Object
                SQLData.GetValues(arr)
                SQLArr.Add(arr)
                arr = Nothing
            Loop
            SQLData.Close()
            Dim tmp As Object
            Dim nG As BFOInHouseMini
            For Each tmp In SQLArr
                ' Conversion and appending work as in the shorter overload, so a wider filter only
                ' changes which rows arrive, not how they are built.
                GetObject(nG, tmp)
                Me.Add(nG)
                nG = Nothing
            Next
            tmp = Nothing
            SQLArr = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' The arrival variant sends the name, status and arrival range only. Company, agent and
    ''' departure values are left to the procedure's defaults, as the wider overload requires.
    ''' </summary>
    Function LoadLikeNameAndStatusAndArrival(ByRef GuestName As String,
                                   ByRef FistName As String,
                                   Status As BFOInHouseMini.TypeStatusRoom,
                                   ByRef ArrFrom As Date,
                                   ByRef ArrTo As Date
                                  ) As Boolean
        Dim SQLcm As New SqlCommand
        Dim sNameProcedure As String
        Try
            sNameProcedure = "DATA_FOTransactionMini_Load_LikeName"
            SQLcm.CommandText = sNameProcedure
            SQLcm.Connection = DBWork
            SQLcm.Parameters.AddWithValue("@mvarGuestName", GuestName)
            SQLcm.Parameters.AddWithValue("@mvarFistName", FistName)
            SQLcm.Parameters.AddWithValue("@mvarStatus", Status)
            ' ArrFrom and ArrTo are sent as given, so whether the end date is inclusive, or
            ' whether a time of day is compared, depends on the procedure.
            SQLcm.Parameters.AddWithValue("@mvarArrFrom", ArrFrom)
            SQLcm.Parameters.AddWithValue("@mvarArrTo", ArrTo)

            SQLcm.CommandType = CommandType.StoredProcedure
            Dim SQLData As SqlDataReader = SQLcm.ExecuteReader
            Dim SQLArr As New ArrayList
            Do While SQLData.Read
                Dim arr(SQLData.FieldCount - 1) As Object
                SQLData.GetValues(arr)
                SQLArr.Add(arr)
                arr = Nothing
            Loop
            SQLData.Close()
            Dim tmp As Object
            Dim nG As BFOInHouseMini
            For Each tmp In SQLArr
                ' The same GetObject and Add loop as the other name searches, so results from this
                ' and the wider overload can be mixed in one collection.
                GetObject(nG, tmp)
                Me.Add(nG)
                nG = Nothing
            Next
            tmp = Nothing
            SQLArr = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' The departure variant mirrors the arrival one, sending the departure range in place of the
    ''' arrival range to the same procedure.
    ''' </summary>
    Function LoadLikeNameAndStatusAndDeparture(ByRef GuestName As String,
                                   ByRef FistName As String,
                                   Status As BFOInHouseMini.TypeStatusRoom,
                                   ByRef DepFrom As Date,
                                   ByRef DepTo As Date
                                  ) As Boolean
        Dim SQLcm As New SqlCommand
        Dim sNameProcedure As String
        Try
            sNameProcedure = "DATA_FOTransactionMini_Load_LikeName"
            SQLcm.CommandText = sNameProcedure
            SQLcm.Connection = DBWork
            SQLcm.Parameters.AddWithValue("@mvarGuestName", GuestName)
            SQLcm.Parameters.AddWithValue("@mvarFistName", FistName)
            SQLcm.Parameters.AddWithValue("@mvarStatus", Status)
            ' DepFrom and DepTo reach the same parameter names the wider overload uses, so both
            ' calls filter departures the same way.
            SQLcm.Parameters.AddWithValue("@mvarDepFrom", DepFrom)
            SQLcm.Parameters.AddWithValue("@mvarDepTo", DepTo)

            SQLcm.CommandType = CommandType.StoredProcedure
            Dim SQLData As SqlDataReader = SQLcm.ExecuteReader
            Dim SQLArr As New ArrayList
            Do While SQLData.Read
                Dim arr(SQLData.FieldCount - 1) As Object
                SQLData.GetValues(arr)
                SQLArr.Add(arr)
                arr = Nothing
            Loop
            ' The reader is closed here, before conversion, just as in every other load in this
            ' region.
            SQLData.Close()
            Dim tmp As Object
            Dim nG As BFOInHouseMini
            For Each tmp In SQLArr
                GetObject(nG, tmp)
                Me.Add(nG)
                nG = Nothing
            Next
            tmp = Nothing
            SQLArr = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Sends only name, first name and status, the same three parameters as the first
    ''' LoadLikeNameAndStatus overload, to the same procedure. With equal arguments the two return
    ''' the same rows.
    ''' </summary>
    Function LoadLikeNameAndStatusAndCompany(ByRef GuestName As String, ByRef FistName As String, Status As BFOInHouseMini.TypeStatusRoom) As Boolean
        Dim SQLcm As New SqlCommand
        Dim sNameProcedure As String
        Try
            sNameProcedure = "DATA_FOTransactionMini_Load_LikeName"
            SQLcm.CommandText = sNameProcedure
            SQLcm.Connection = DBWork
            SQLcm.Parameters.AddWithValue("@mvarGuestName", GuestName)
            SQLcm.Parameters.AddWithValue("@mvarFistName", FistName)
            SQLcm.Parameters.AddWithValue("@mvarStatus", Status)
            SQLcm.CommandType = CommandType.StoredProcedure
            Dim SQLData As SqlDataReader = SQLcm.ExecuteReader
            Dim SQLArr As New ArrayList
            Do While SQLData.Read
                Dim arr(SQLData.FieldCount - 1) As Object
                SQLData.GetValues(arr)
                SQLArr.Add(arr)
                arr = Nothing
            Loop
            SQLData.Close()
            Dim tmp As Object
            Dim nG As BFOInHouseMini
            ' On success every returned row has been appended and True is returned. An exception
            ' anywhere above lands in the Catch, shows the message and yields False.
            For Each tmp In SQLArr
                GetObject(nG, tmp)
                Me.Add(nG)
                nG = Nothing
            Next
            tmp = Nothing
            SQLArr = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

#End Region

End Class
