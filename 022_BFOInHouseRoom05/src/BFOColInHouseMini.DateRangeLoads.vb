' Fills the collection with BFOInHouseMini items read from SQL Server stored procedures, selected
' by date, date range, status, the string So or block state. Every loader follows the same path.
' It builds a stored-procedure command on the shared DBWork connection, copies all rows into
' object arrays and closes the reader. It then turns each array into an item with GetObject and
' appends it with Add. No loader clears the collection first, so consecutive calls accumulate
' rows, and LoadByArrivalANDStayOverRoomDate relies on this to merge two result sets.
Imports System.Windows.Forms
Imports BLData60.BNHBaseDataClass
Imports System.Data.SqlClient
Partial Public Class BFOColInHouseMini : Inherits BLData60.BNHBaseDataClass
#Region "Load DataBase"
    ''' <summary>
    ''' Loads the rows the cut-off procedure returns for the single date NgayDau and appends them.
    ''' Returns True once every row is added. On an exception it shows the error and the Boolean
    ''' return keeps its default False.
    ''' </summary>
    Public Function LoadByCutOfDate(ByRef NgayDau As Date) As Boolean
        Try
            Const StoreProcdureName As String = "DATA_FOTransactionMini_LoadByCutOfDate"
            Dim cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand()
            cmdToExecute.CommandText = StoreProcdureName
            ' ExecuteReader needs an open connection and nothing here opens DBWork, so it must
            ' already be open; if it is not, the call throws and ends in the Catch block.
            cmdToExecute.Connection = DBWork
            cmdToExecute.Parameters.AddWithValue("@mvarNgayThang", NgayDau)
            cmdToExecute.CommandType = CommandType.StoredProcedure
            Dim dr As SqlDataReader = cmdToExecute.ExecuteReader()
            ' All rows are copied into Ds and the reader is closed before any item is built, so
            ' the connection carries no open reader while GetObject and Add run.
            Dim Ds As New ArrayList
            While (dr.Read())
                ' Dim inside the loop allocates a fresh array for each row, with FieldCount - 1 as
                ' its upper bound; for 12 columns, o(11) holds 12 values. Reusing one array would
                ' leave every entry in Ds pointing at the last row read.
                Dim o(dr.FieldCount - 1) As Object
                ' GetValues copies the current row's columns into o in column order, and database
                ' NULLs arrive as DBNull.Value, which is what GetObject receives.
                dr.GetValues(o)
                Ds.Add(o)
                ' Only the local reference is dropped; the array already stored in Ds is kept.
                o = Nothing
            End While
            dr.Close()
            Dim vCls As BFOInHouseMini
            For Each o1 As Object In Ds
                ' vCls starts as Nothing here, so the item passed to Add is whatever GetObject
                ' produces from the buffered array o1.
                GetObject(vCls, o1)
                Add(vCls)
                ' Resetting after Add means the next GetObject call is handed Nothing rather than
                ' the item already in the collection.
                vCls = Nothing
            Next
            ' Reached only after all rows are added. If an exception occurs partway through, the
            ' items added before it remain in the collection and the function returns False.
            LoadByCutOfDate = True
        Catch ex As Exception
            ' Title supplies the caption. The error is shown, not rethrown, so callers learn of a
            ' failure only through the False return.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Same flow and the same single date as LoadByCutOfDate, but it calls the _NotConfirms
    ''' procedure; which rows are selected is decided entirely by that procedure.
    ''' </summary>
    Public Function LoadByCutOfDateNotConfirms(ByRef NgayDau As Date) As Boolean
        Try
            Const StoreProcdureName As String = "DATA_FOTransactionMini_LoadByCutOfDate_NotConfirms"
            Dim cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand()
            cmdToExecute.CommandText = StoreProcdureName
            cmdToExecute.Connection = DBWork
            ' Stored-procedure parameters bind by name, so @mvarNgayThang must match the name the
            ' procedure declares.
            cmdToExecute.Parameters.AddWithValue("@mvarNgayThang", NgayDau)
            cmdToExecute.CommandType = CommandType.StoredProcedure
            Dim dr As SqlDataReader = cmdToExecute.ExecuteReader()
            Dim Ds As New ArrayList
            While (dr.Read())
                Dim o(dr.FieldCount - 1) As Object
                dr.GetValues(o)
                Ds.Add(o)
                o = Nothing
            End While
            dr.Close()
            Dim vCls As BFOInHouseMini
            For Each o1 As Object In Ds
                GetObject(vCls, o1)
                Add(vCls)
                vCls = Nothing
            Next
            LoadByCutOfDateNotConfirms = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Loads rows from the extend procedure for the range NgayDau to NgayCuoi; bRmsOnly defaults to
    ''' True when omitted.
    ''' </summary>
    Public Function LoadByRoomExtend(ByRef NgayDau As Date, ByRef NgayCuoi As Date, Optional bRmsOnly As Boolean = True) As Boolean
        Try
            Const StoreProcdureName As String = "DATA_FOTransactionMini_LoadExtend"
            Dim cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand()
            cmdToExecute.CommandText = StoreProcdureName
            cmdToExecute.Connection = DBWork
            ' True is sent as 0 and False as 1, so a caller passing True, or nothing, gets
            ' @mvarRmsOnly = 0. Any change on either side must keep this mapping in step with the
            ' procedure.
            If bRmsOnly Then
                cmdToExecute.Parameters.AddWithValue("@mvarRmsOnly", 0)
            Else
                cmdToExecute.Parameters.AddWithValue("@mvarRmsOnly", 1)
            End If

            ' The range ends are passed as given, with no check here that NgayDau precedes
            ' NgayCuoi, so an inverted range reaches the procedure unchanged.
            cmdToExecute.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            cmdToExecute.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            cmdToExecute.CommandType = CommandType.StoredProcedure
            Dim dr As SqlDataReader = cmdToExecute.ExecuteReader()
            Dim Ds As New ArrayList
            While (dr.Read())
                Dim o(dr.FieldCount - 1) As Object
                dr.GetValues(o)
                Ds.Add(o)
                o = Nothing
            End While
            dr.Close()
            Dim vCls As BFOInHouseMini
            For Each o1 As Object In Ds
                GetObject(vCls, o1)
                Add(vCls)
                vCls = Nothing
            Next
            LoadByRoomExtend = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''DATA_FOTransactionMini_LoadRoomAssigned(So,Ngay,Ngay)
    Public Function LoadByRoomAssigned(ByRef So As String, ByRef NgayDau As Date, ByRef NgayCuoi As Date) As Boolean
        ' Loads rows for the string So between two dates. The parameter names @mvarSo, @mvarTuNgay
        ' and @mvarDenNgay differ from the @mvarNgayDau and @mvarNgayCuoi used by most loaders
        ' here, so a parameter block copied between methods must be renamed to each procedure's
        ' own names.
        Try
            Const StoreProcdureName As String = "DATA_FOTransactionMini_LoadRoomAssigned"
            Dim cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand()
            cmdToExecute.CommandText = StoreProcdureName
            cmdToExecute.Connection = DBWork
            cmdToExecute.Parameters.AddWithValue("@mvarSo", So)
            cmdToExecute.Parameters.AddWithValue("@mvarTuNgay", NgayDau)
            cmdToExecute.Parameters.AddWithValue("@mvarDenNgay", NgayCuoi)
            cmdToExecute.CommandType = CommandType.StoredProcedure
            Dim dr As SqlDataReader = cmdToExecute.ExecuteReader()
            Dim Ds As New ArrayList
            While (dr.Read())
                Dim o(dr.FieldCount - 1) As Object
                dr.GetValues(o)
                Ds.Add(o)
                o = Nothing
            End While
            dr.Close()
            Dim vCls As BFOInHouseMini
            For Each o1 As Object In Ds
                GetObject(vCls, o1)
                Add(vCls)
                vCls = Nothing
            Next
            LoadByRoomAssigned = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Loads rows from the arrival-room procedure for the range; LoadByArrivalANDStayOverRoomDate
    ''' calls the same procedure before adding stay-overs.
    ''' </summary>
    Public Function LoadByArrivalRoomDate(ByRef NgayDau As Date, ByRef NgayCuoi As Date) As Boolean
        Try
            Const StoreProcdureName As String = "DATA_FOTransactionMini_LoadByArrivalRoomDate"
            Dim cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand()
            cmdToExecute.CommandText = StoreProcdureName
            cmdToExecute.Connection = DBWork
            cmdToExecute.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            cmdToExecute.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            cmdToExecute.CommandType = CommandType.StoredProcedure
            Dim dr As SqlDataReader = cmdToExecute.ExecuteReader()
            Dim Ds As New ArrayList
            While (dr.Read())
                Dim o(dr.FieldCount - 1) As Object
                dr.GetValues(o)
                Ds.Add(o)
                o = Nothing
            End While
            dr.Close()
            Dim vCls As BFOInHouseMini
            For Each o1 As Object In Ds
                GetObject(vCls, o1)
                Add(vCls)
                vCls = Nothing
            Next
            LoadByArrivalRoomDate = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same arrival procedure as LoadByArrivalRoomDate, then calls
    ''' LoadStayOversRoomsByDate for the same range, which appends into this same collection.
    ''' </summary>
    Public Function LoadByArrivalANDStayOverRoomDate(ByRef NgayDau As Date, ByRef NgayCuoi As Date) As Boolean
        Try
            Const StoreProcdureName As String = "DATA_FOTransactionMini_LoadByArrivalRoomDate"
            Dim cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand()
            cmdToExecute.CommandText = StoreProcdureName
            cmdToExecute.Connection = DBWork
            cmdToExecute.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            cmdToExecute.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            cmdToExecute.CommandType = CommandType.StoredProcedure
            Dim dr As SqlDataReader = cmdToExecute.ExecuteReader()
            Dim Ds As New ArrayList
            While (dr.Read())
                Dim o(dr.FieldCount - 1) As Object
                dr.GetValues(o)
                Ds.Add(o)
                o = Nothing
            End While
            dr.Close()
            Dim vCls As BFOInHouseMini
            For Each o1 As Object In Ds
                GetObject(vCls, o1)
                Add(vCls)
                vCls = Nothing
            Next
            ' The result comes from the second load alone. If the stay-over load fails, it shows
            ' its own error box and returns False while the arrival rows stay added. Rows are not
            ' de-duplicated, so a row returned by both procedures appears twice.
            LoadByArrivalANDStayOverRoomDate = LoadStayOversRoomsByDate(NgayDau, NgayCuoi)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Loads rows by arrival range and Status. If a ProgressBar is passed, it shows progress while
    ''' the items are built.
    ''' </summary>
    Public Function LoadByArrivalDateAndStatus(ByRef NgayDau As Date, ByRef NgayCuoi As Date, Status As BFOInHouseMini.TypeStatusRoom, Optional ByRef prg As ProgressBar = Nothing) As Boolean
        Try
            Const StoreProcdureName As String = "DATA_FOTransactionMini_LoadByArrivalDateAndStatus"
            Dim cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand()
            cmdToExecute.CommandText = StoreProcdureName
            cmdToExecute.Connection = DBWork
            cmdToExecute.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            cmdToExecute.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            ' The Status enum member is passed straight through as @mvarStatus.
            cmdToExecute.Parameters.AddWithValue("@mvarStatus", Status)
            cmdToExecute.CommandType = CommandType.StoredProcedure
            Dim dr As SqlDataReader = cmdToExecute.ExecuteReader()
            Dim Ds As New ArrayList
            While (dr.Read())
                Dim o(dr.FieldCount - 1) As Object
                dr.GetValues(o)
                Ds.Add(o)
                o = Nothing
            End While
            dr.Close()
            ''Load du lieu vao progesbar
            If prg IsNot Nothing Then
                ' The bar is set up only after the reader closes, once Ds.Count is known. With 3
                ' rows, Maximum is 3 and Value steps 0, 1, 2, 3, ending exactly at Maximum. With
                ' no rows, Maximum and Value are both 0 and the loop body never runs.
                prg.Visible = True
                prg.Maximum = Ds.Count
                prg.Value = 0
            End If
            Dim vCls As BFOInHouseMini
            For Each o1 As Object In Ds
                GetObject(vCls, o1)
                If prg IsNot Nothing Then
                    ' Value advances once per buffered row, before Add, so it can never pass
                    ' Maximum.
                    prg.Value += 1
                End If
                Add(vCls)
                vCls = Nothing
            Next
            If prg IsNot Nothing Then
                ' Adding 0 leaves Value unchanged. The bar is then hidden, so after a successful
                ' load it is no longer shown.
                prg.Value += 0
                prg.Visible = False
            End If
            LoadByArrivalDateAndStatus = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Identical to LoadByArrivalDateAndStatus except that it calls the _CapDo procedure. Items are
    ''' built and passed to Add in the order the reader returned them, so any ordering comes from
    ''' that procedure.
    ''' </summary>
    Public Function LoadByArrivalDateAndStatus_Sort_By_CapDo(ByRef NgayDau As Date, ByRef NgayCuoi As Date, Status As BFOInHouseMini.TypeStatusRoom, Optional ByRef prg As ProgressBar = Nothing) As Boolean
        Try
            Const StoreProcdureName As String = "DATA_FOTransactionMini_LoadByArrivalDateAndStatus_CapDo"
            Dim cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand()
            cmdToExecute.CommandText = StoreProcdureName
            cmdToExecute.Connection = DBWork
            cmdToExecute.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            cmdToExecute.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            cmdToExecute.Parameters.AddWithValue("@mvarStatus", Status)
            cmdToExecute.CommandType = CommandType.StoredProcedure
            Dim dr As SqlDataReader = cmdToExecute.ExecuteReader()
            Dim Ds As New ArrayList
            While (dr.Read())
                Dim o(dr.FieldCount - 1) As Object
                dr.GetValues(o)
                Ds.Add(o)
                o = Nothing
            End While
            dr.Close()
            ''Load du lieu vao progesbar
            If prg IsNot Nothing Then
                prg.Visible = True
                prg.Maximum = Ds.Count
                prg.Value = 0
            End If
            Dim vCls As BFOInHouseMini
            For Each o1 As Object In Ds
                GetObject(vCls, o1)
                If prg IsNot Nothing Then
                    ' Same per-row step as in LoadByArrivalDateAndStatus: after the last row,
                    ' Value equals Ds.Count.
                    prg.Value += 1
                End If
                Add(vCls)
                vCls = Nothing
            Next
            If prg IsNot Nothing Then
                prg.Value += 0
                prg.Visible = False
            End If
            LoadByArrivalDateAndStatus_Sort_By_CapDo = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Same parameters and progress handling as LoadByArrivalDateAndStatus, against the _AA
    ''' procedure.
    ''' </summary>
    Public Function LoadByArrivalDateAndStatus_AA(ByRef NgayDau As Date, ByRef NgayCuoi As Date, Status As BFOInHouseMini.TypeStatusRoom, Optional ByRef prg As ProgressBar = Nothing) As Boolean
        Try
            Const StoreProcdureName As String = "DATA_FOTransactionMini_LoadByArrivalDateAndStatus_AA"
            Dim cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand()
            cmdToExecute.CommandText = StoreProcdureName
            cmdToExecute.Connection = DBWork
            cmdToExecute.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            cmdToExecute.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            cmdToExecute.Parameters.AddWithValue("@mvarStatus", Status)
            cmdToExecute.CommandType = CommandType.StoredProcedure
            Dim dr As SqlDataReader = cmdToExecute.ExecuteReader()
            Dim Ds As New ArrayList
            While (dr.Read())
                Dim o(dr.FieldCount - 1) As Object
                dr.GetValues(o)
                Ds.Add(o)
                o = Nothing
            End While
            dr.Close()
            ''Load du lieu vao progesbar
            If prg IsNot Nothing Then
                prg.Visible = True
                prg.Maximum = Ds.Count
                prg.Value = 0
            End If
            Dim vCls As BFOInHouseMini
            For Each o1 As Object In Ds
                GetObject(vCls, o1)
                If prg IsNot Nothing Then
                    prg.Value += 1
                End If
                Add(vCls)
                vCls = Nothing
            Next
            If prg IsNot Nothing Then
                ' Adding 0 keeps the final Value; the bar is hidden only on this success path.
                prg.Value += 0
                prg.Visible = False
            End If
            LoadByArrivalDateAndStatus_AA = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Loads rows from the departure-date procedure for the range NgayDau to NgayCuoi.
    ''' </summary>
    Public Function LoadByDepartureDate(ByRef NgayDau As Date, ByRef NgayCuoi As Date) As Boolean
        Try
            Const StoreProcdureName As String = "DATA_FOTransactionMini_LoadByDepartureDate"
            Dim cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand()
            cmdToExecute.CommandText = StoreProcdureName
            cmdToExecute.Connection = DBWork
            cmdToExecute.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            cmdToExecute.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            cmdToExecute.CommandType = CommandType.StoredProcedure
            Dim dr As SqlDataReader = cmdToExecute.ExecuteReader()
            Dim Ds As New ArrayList
            While (dr.Read())
                Dim o(dr.FieldCount - 1) As Object
                dr.GetValues(o)
                Ds.Add(o)
                o = Nothing
            End While
            dr.Close()
            Dim vCls As BFOInHouseMini
            For Each o1 As Object In Ds
                GetObject(vCls, o1)
                Add(vCls)
                vCls = Nothing
            Next
            LoadByDepartureDate = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Calls the departure-room procedure rather than the departure-date one that
    ''' LoadByDepartureDate uses; both take the same two date parameters.
    ''' </summary>
    Public Function LoadByDepartureRoomByDate(ByRef NgayDau As Date, ByRef NgayCuoi As Date) As Boolean
        Try
            Const StoreProcdureName As String = "DATA_FOTransactionMini_LoadByDepartureRoomDate"
            Dim cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand()
            cmdToExecute.CommandText = StoreProcdureName
            cmdToExecute.Connection = DBWork
            cmdToExecute.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            cmdToExecute.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            cmdToExecute.CommandType = CommandType.StoredProcedure
            Dim dr As SqlDataReader = cmdToExecute.ExecuteReader()
            Dim Ds As New ArrayList
            While (dr.Read())
                Dim o(dr.FieldCount - 1) As Object
                dr.GetValues(o)
                Ds.Add(o)
                o = Nothing
            End While
            dr.Close()
            Dim vCls As BFOInHouseMini
            For Each o1 As Object In Ds
                GetObject(vCls, o1)
                Add(vCls)
                vCls = Nothing
            Next
            LoadByDepartureRoomByDate = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Calls the Guests stay-over procedure. The Rooms variant below, not this one, is the one that
    ''' LoadByArrivalANDStayOverRoomDate chains after its arrival load.
    ''' </summary>
    Public Function LoadStayOversGuestByDate(ByRef NgayDau As Date, ByRef NgayCuoi As Date) As Boolean
        Try
            Const StoreProcdureName As String = "DATA_FOTransactionMini_LoadStayOversGuestsByDate"
            Dim cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand()
            cmdToExecute.CommandText = StoreProcdureName
            cmdToExecute.Connection = DBWork
            cmdToExecute.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            cmdToExecute.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            cmdToExecute.CommandType = CommandType.StoredProcedure
            Dim dr As SqlDataReader = cmdToExecute.ExecuteReader()
            Dim Ds As New ArrayList
            While (dr.Read())
                Dim o(dr.FieldCount - 1) As Object
                dr.GetValues(o)
                Ds.Add(o)
                o = Nothing
            End While
            dr.Close()
            Dim vCls As BFOInHouseMini
            For Each o1 As Object In Ds
                GetObject(vCls, o1)
                Add(vCls)
                vCls = Nothing
            Next
            LoadStayOversGuestByDate = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Also called from LoadByArrivalANDStayOverRoomDate, so its return value decides that method's
    ''' result; changes to its error handling affect both callers.
    ''' </summary>
    Public Function LoadStayOversRoomsByDate(ByRef NgayDau As Date, ByRef NgayCuoi As Date) As Boolean
        Try
            Const StoreProcdureName As String = "DATA_FOTransactionMini_LoadStayOversRoomsByDate"
            Dim cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand()
            cmdToExecute.CommandText = StoreProcdureName
            cmdToExecute.Connection = DBWork
            cmdToExecute.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            cmdToExecute.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            cmdToExecute.CommandType = CommandType.StoredProcedure
            Dim dr As SqlDataReader = cmdToExecute.ExecuteReader()
            Dim Ds As New ArrayList
            While (dr.Read())
                Dim o(dr.FieldCount - 1) As Object
                dr.GetValues(o)
                Ds.Add(o)
                o = Nothing
            End While
            dr.Close()
            Dim vCls As BFOInHouseMini
            For Each o1 As Object In Ds
                GetObject(vCls, o1)
                Add(vCls)
                vCls = Nothing
            Next
            ' True here is also what LoadByArrivalANDStayOverRoomDate returns when the arrival
            ' step succeeded.
            LoadStayOversRoomsByDate = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''Load theo ngày,Status, choi số Phòng block or not bloc!
    Public Function LoadOCC_IsBlock_ResType(ByVal dNgayDau As Date, ByVal dNgayCuoi As Date, ByVal nIsBlock As BFOInHouseRoom.TypeStatusBlock, Optional nResTypeID As Integer = 0) As Boolean
        ' Loads rows for the range D1 to D2, filtered by block state and an optional nResTypeID.
        ' Unlike the other loaders, the dates here are ByVal, and the parameters are named @D1,
        ' @D2, @ResType and @mvarIsBlock.
        Try
            Const StoreProcdureName As String = "DATA_FOTransactionMini_Load_OCC_D1D2_IsBlock"
            Dim cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand()
            cmdToExecute.CommandText = StoreProcdureName
            cmdToExecute.Connection = DBWork
            cmdToExecute.Parameters.AddWithValue("@D1", dNgayDau)
            cmdToExecute.Parameters.AddWithValue("@D2", dNgayCuoi)
            ' When nResTypeID is omitted, 0 is sent as @ResType; how 0 is treated is decided in
            ' the procedure.
            cmdToExecute.Parameters.AddWithValue("@ResType", nResTypeID)
            ' nIsBlock is typed by a BFOInHouseRoom enum, although the items built below are
            ' BFOInHouseMini.
            cmdToExecute.Parameters.AddWithValue("@mvarIsBlock", nIsBlock)
            cmdToExecute.CommandType = CommandType.StoredProcedure
            Dim dr As SqlDataReader = cmdToExecute.ExecuteReader()
            Dim Ds As New ArrayList
            While (dr.Read())
                Dim o(dr.FieldCount - 1) As Object
                dr.GetValues(o)
                Ds.Add(o)
                o = Nothing
            End While
            dr.Close()
            Dim vCls As BFOInHouseMini
            For Each o1 As Object In Ds
                GetObject(vCls, o1)
                Add(vCls)
                vCls = Nothing
            Next
            ' As in every loader here, False is returned only after the error box, and items added
            ' before the failure are not removed.
            LoadOCC_IsBlock_ResType = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region
End Class
