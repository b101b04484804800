' Fills a collection of BFOInHouseMini items from SQL Server stored procedures, then computes
' counts and totals over what was loaded. Each loader runs its procedure on DBWork and copies
' every row into its own object array. It closes the reader, then turns each array into an item
' through GetObject and Add, so items follow the order in which the procedure returns rows.
' Nothing here clears the collection before loading, so loads add to whatever is already held.
' Errors are shown in a message box and the Boolean methods then return False. Option Compare Text
' makes the RoomType comparisons below case-insensitive, so "pm" is treated like "PM".
Option Compare Text

Imports System.Data
Imports System.Data.SqlClient
Imports BLData60.BNHBaseDataClass
Imports System.Transactions
Imports BLFOPhong

Partial Public Class BFOColInHouseMini
    Inherits BLData60.BNHBaseDataClass
    Implements System.Collections.IEnumerable
#Region "Load Database"
    Public Function LoadByReservationCode_Sort_By_CapDo(ByRef sCode As String, Optional ByVal nStatus As BFOInHouseRoom.TypeStatusRoom = CType(-2, BFOInHouseRoom.TypeStatusRoom)) As Boolean
        Dim sql As String
        Dim SQLCmd As New SqlCommand
        Dim myData As SqlDataReader
        Dim MyData1 As ArrayList
        Dim MyData2 As Object()
        Dim oRS As Object
        Dim oData As BFOInHouseMini
        Dim oEnum As System.Collections.IEnumerator
        Try
            sql = "DATA_FOTransactionMiniLoadByReservationCode"
            SQLCmd.CommandText = sql
            SQLCmd.Connection = DBWork
            SQLCmd.Parameters.AddWithValue("@mvarReservCode", sCode)
            SQLCmd.Parameters.AddWithValue("@mvarStatus", nStatus)
            SQLCmd.CommandType = CommandType.StoredProcedure
            myData = SQLCmd.ExecuteReader
            MyData1 = New ArrayList
            While myData.Read
                ' ReDim allocates a fresh array for each row, sized to the column count, so each
                ' ArrayList entry is a separate array. Reusing one array would leave every entry
                ' pointing at the last row's values.
                ReDim MyData2(myData.FieldCount - 1)
                myData.GetValues(MyData2)
                MyData1.Add(MyData2)
                MyData2 = Nothing
            End While
            ' The reader is closed before any item is built, so the connection is not held by an
            ' open reader while GetObject and Add run.
            myData.Close()
            'Lap qua tap ket qua tim duoc =========================================
            oEnum = MyData1.GetEnumerator
            While oEnum.MoveNext
                oRS = oEnum.Current
                ' GetObject fills oData from one buffered row array. oData is reset to Nothing
                ' after Add, so the next GetObject call receives Nothing rather than the item just
                ' added.
                Me.GetObject(oData, oRS)
                Me.Add(oData)
                oData = Nothing
            End While
            ' ======================================================================
            LoadByReservationCode_Sort_By_CapDo = True
        Catch ex As Exception
            ' The reader is closed here only if it exists and is still open, because the exception
            ' may come before ExecuteReader or after the Close above.
            If myData IsNot Nothing AndAlso Not myData.IsClosed Then myData.Close()
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Follows the same buffered load as the method above but through the Like procedure, which
    ''' receives sCode exactly as given; how the code is matched is decided by that procedure.
    ''' </summary>
    Public Function LoadLikeReservationCode(ByRef sCode As String, Optional ByVal nStatus As BFOInHouseRoom.TypeStatusRoom = CType(-2, BFOInHouseRoom.TypeStatusRoom)) As Boolean
        Dim sql As String
        Dim SQLCmd As New SqlCommand
        Dim myData As SqlDataReader
        Dim MyData1 As ArrayList
        Dim MyData2 As Object()
        Dim oRS As Object
        Dim oData As BFOInHouseMini
        Dim oEnum As System.Collections.IEnumerator
        Try
            sql = "DATA_FOTransactionMiniLoadLikeReservationCode"
            SQLCmd.CommandText = sql
            SQLCmd.Connection = DBWork
            SQLCmd.Parameters.AddWithValue("@mvarReservCode", sCode)
            SQLCmd.Parameters.AddWithValue("@mvarStatus", nStatus)
            SQLCmd.CommandType = CommandType.StoredProcedure
            myData = SQLCmd.ExecuteReader
            MyData1 = New ArrayList
            While myData.Read
                ReDim MyData2(myData.FieldCount - 1)
                myData.GetValues(MyData2)
                MyData1.Add(MyData2)
                MyData2 = Nothing
            End While
            myData.Close()
            'Lap qua tap ket qua tim duoc =========================================
            oEnum = MyData1.GetEnumerator
            While oEnum.MoveNext
                oRS = oEnum.Current
                Me.GetObject(oData, oRS)
                Me.Add(oData)
                oData = Nothing
            End While
            ' ======================================================================

            LoadLikeReservationCode = True
        Catch ex As Exception
            If myData IsNot Nothing AndAlso Not myData.IsClosed Then myData.Close()
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadLikeReservationCode_FlagType(ByRef sCode As String, ByVal nFlag As BFOInHouseRoom.TypeFlag, Optional ByVal nStatus As BFOInHouseRoom.TypeStatusRoom = CType(-2, BFOInHouseRoom.TypeStatusRoom)) As Boolean
        Dim sql As String
        Dim SQLCmd As New SqlCommand
        Dim myData As SqlDataReader
        Dim MyData1 As ArrayList
        Dim MyData2 As Object()
        Dim oRS As Object
        Dim oData As BFOInHouseMini
        Dim oEnum As System.Collections.IEnumerator
        Try
            sql = "DATA_FOTransactionMiniLoadLikeReservationCode_FlagType"
            SQLCmd.CommandText = sql
            SQLCmd.Connection = DBWork
            SQLCmd.Parameters.AddWithValue("@mvarReservCode", sCode)
            SQLCmd.Parameters.AddWithValue("@mvarFlagType", nFlag)
            SQLCmd.Parameters.AddWithValue("@mvarStatus", nStatus)
            SQLCmd.CommandType = CommandType.StoredProcedure
            myData = SQLCmd.ExecuteReader
            MyData1 = New ArrayList
            While myData.Read
                ReDim MyData2(myData.FieldCount - 1)
                myData.GetValues(MyData2)
                MyData1.Add(MyData2)
                MyData2 = Nothing
            End While
            myData.Close()
            'Lap qua tap ket qua tim duoc =========================================
            oEnum = MyData1.GetEnumerator
            While oEnum.MoveNext
                oRS = oEnum.Current
                Me.GetObject(oData, oRS)
                Me.Add(oData)
                oData = Nothing
            End While
            ' ======================================================================

            LoadLikeReservationCode_FlagType = True
        Catch ex As Exception
            If myData IsNot Nothing AndAlso Not myData.IsClosed Then myData.Close()
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Calls the same procedure with the same two parameters as LoadLikeReservationCode. The order
    ''' of loaded items is whatever that procedure returns, because nothing in this method sorts
    ''' them.
    ''' </summary>
    Public Function LoadLikeReservationCode_Sort_By_CapDo(ByRef sCode As String, Optional ByVal nStatus As BFOInHouseRoom.TypeStatusRoom = CType(-2, BFOInHouseRoom.TypeStatusRoom)) As Boolean
        Dim sql As String
        Dim SQLCmd As New SqlCommand
        Dim myData As SqlDataReader
        Dim MyData1 As ArrayList
        Dim MyData2 As Object()
        Dim oRS As Object
        Dim oData As BFOInHouseMini
        Dim oEnum As System.Collections.IEnumerator
        Try
            sql = "DATA_FOTransactionMiniLoadLikeReservationCode"
            SQLCmd.CommandText = sql
            SQLCmd.Connection = DBWork
            SQLCmd.Parameters.AddWithValue("@mvarReservCode", sCode)
            SQLCmd.Parameters.AddWithValue("@mvarStatus", nStatus)
            SQLCmd.CommandType = CommandType.StoredProcedure
            myData = SQLCmd.ExecuteReader
            MyData1 = New ArrayList
            While myData.Read
                ReDim MyData2(myData.FieldCount - 1)
                myData.GetValues(MyData2)
                MyData1.Add(MyData2)
                MyData2 = Nothing
            End While
            myData.Close()
            'Lap qua tap ket qua tim duoc =========================================
            oEnum = MyData1.GetEnumerator
            While oEnum.MoveNext
                oRS = oEnum.Current
                Me.GetObject(oData, oRS)
                Me.Add(oData)
                oData = Nothing
            End While
            ' ======================================================================

            LoadLikeReservationCode_Sort_By_CapDo = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadByBirthDay(ByRef dDate As Date, Optional ByVal nStatus As BFOInHouseRoom.TypeStatusRoom = CType(-2, BFOInHouseRoom.TypeStatusRoom)) As Boolean
        Dim sql As String
        Dim SQLCmd As New SqlCommand
        Dim myData As SqlDataReader
        Dim MyData1 As ArrayList
        Dim MyData2 As Object()
        Dim oRS As Object
        Dim oData As BFOInHouseMini
        Dim oEnum As System.Collections.IEnumerator
        Try
            sql = "DATA_FOTransactionMini_LoadByBirthDay"
            SQLCmd.CommandText = sql
            SQLCmd.Connection = DBWork
            SQLCmd.Parameters.AddWithValue("@mvarBirthDay", dDate)
            SQLCmd.Parameters.AddWithValue("@mvarStatus", nStatus)
            SQLCmd.CommandType = CommandType.StoredProcedure
            myData = SQLCmd.ExecuteReader
            MyData1 = New ArrayList
            While myData.Read
                ReDim MyData2(myData.FieldCount - 1)
                myData.GetValues(MyData2)
                MyData1.Add(MyData2)
                MyData2 = Nothing
            End While
            myData.Close()
            'Lap qua tap ket qua tim duoc =========================================
            oEnum = MyData1.GetEnumerator
            While oEnum.MoveNext
                oRS = oEnum.Current
                Me.GetObject(oData, oRS)
                Me.Add(oData)
                oData = Nothing
            End While
            ' ======================================================================
            LoadByBirthDay = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Counts loaded items where either AgentID or CompanyID equals nIDAgentCom; an item matching
    ''' both is counted once. Example with id 5 and items (Agent 5, Company 0), (Agent 0, Company
    ''' 5), (Agent 5, Company 5), (Agent 3, Company 4): the result is 3. An empty collection gives
    ''' 0. The function name holds the running total, so after an exception it returns the count
    ''' reached so far.
    ''' </summary>
    Public Function CountByAgentCom(ByRef nIDAgentCom As Integer) As Integer
        Dim oData As BFOInHouseMini
        Try
            For Each oData In Me
                If oData.AgentID = nIDAgentCom Or oData.CompanyID = nIDAgentCom Then
                    CountByAgentCom += 1
                End If
            Next
            Return CountByAgentCom
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    Public Function GetExtraInfo(ByVal nIDGroup As Integer, ByRef nSL As Integer, ByRef dThanhTien As Double, ByVal sMaTK As String) As Boolean

    End Function
    ''' <summary>
    ''' Totals Rate over items whose ParentMe is 0, leaving out items linked to a parent. Example:
    ''' rates 100 (ParentMe 0), 80 (ParentMe 0) and 50 (ParentMe 7) give 180. An empty collection
    ''' gives 0.
    ''' </summary>
    Public ReadOnly Property GetRevenue() As Double
        Get
            Dim oData As BFOInHouseMini
            GetRevenue = 0
            For Each oData In Me
                If oData.ParentMe = 0 Then
                    GetRevenue += oData.Rate
                End If
            Next
        End Get
    End Property
    ''' <summary>
    ''' Loads for the date range dNgayDau to dNgayCuoi through DATA_FOTransactionMini_LoadDayUse.
    ''' Unlike the reservation loaders, nStatus defaults to TypeStatusRoom.CheckOut here.
    ''' </summary>
    Public Function LoadByDayUse(ByVal dNgayDau As Date, ByVal dNgayCuoi As Date, Optional ByVal nStatus As BFOInHouseMini.TypeStatusRoom = BFOInHouseMini.TypeStatusRoom.CheckOut) As Boolean
        Dim sql As String
        Dim SQLCmd As New SqlCommand
        Dim myData As SqlDataReader
        Dim MyData1 As ArrayList
        Dim MyData2 As Object()
        Dim oRS As Object
        Dim oData As BFOInHouseMini
        Dim oEnum As System.Collections.IEnumerator
        Try
            sql = "DATA_FOTransactionMini_LoadDayUse"
            SQLCmd.CommandText = sql
            SQLCmd.Connection = DBWork
            SQLCmd.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            SQLCmd.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            SQLCmd.Parameters.AddWithValue("@mvarStatus", nStatus)

            SQLCmd.CommandType = CommandType.StoredProcedure
            myData = SQLCmd.ExecuteReader
            MyData1 = New ArrayList
            While myData.Read
                ReDim MyData2(myData.FieldCount - 1)
                myData.GetValues(MyData2)
                MyData1.Add(MyData2)
                MyData2 = Nothing
            End While
            myData.Close()
            'Lap qua tap ket qua tim duoc =========================================
            oEnum = MyData1.GetEnumerator
            While oEnum.MoveNext
                oRS = oEnum.Current
                Me.GetObject(oData, oRS)
                Me.Add(oData)
                oData = Nothing
            End While
            ' ======================================================================
            LoadByDayUse = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadByDayUse(ByVal dNgayThang As Date, Optional ByVal nStatus As BFOInHouseMini.TypeStatusRoom = BFOInHouseMini.TypeStatusRoom.CheckOut) As Boolean
        Dim sql As String
        Dim SQLCmd As New SqlCommand
        Dim myData As SqlDataReader
        Dim MyData1 As ArrayList
        Dim MyData2 As Object()
        Dim oRS As Object
        Dim oData As BFOInHouseMini
        Dim oEnum As System.Collections.IEnumerator
        Try
            sql = "DATA_FOTransactionMini_LoadDayUse2"
            SQLCmd.CommandText = sql
            SQLCmd.Connection = DBWork
            SQLCmd.Parameters.AddWithValue("@mvarNgayDau", dNgayThang)
            SQLCmd.Parameters.AddWithValue("@mvarStatus", nStatus)
            SQLCmd.CommandType = CommandType.StoredProcedure
            myData = SQLCmd.ExecuteReader
            MyData1 = New ArrayList
            While myData.Read
                ReDim MyData2(myData.FieldCount - 1)
                myData.GetValues(MyData2)
                MyData1.Add(MyData2)
                MyData2 = Nothing
            End While
            myData.Close()
            'Lap qua tap ket qua tim duoc =========================================
            oEnum = MyData1.GetEnumerator
            While oEnum.MoveNext
                oRS = oEnum.Current
                Me.GetObject(oData, oRS)
                Me.Add(oData)
                oData = Nothing
            End While
            ' ======================================================================
            LoadByDayUse = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadByAgent(ByRef nIDAgent As Integer, Optional ByVal nStatus As BFOInHouseRoom.TypeStatusRoom = CType(-2, BFOInHouseRoom.TypeStatusRoom)) As Boolean
        Dim sql As String
        Dim SQLCmd As New SqlCommand
        Dim myData As SqlDataReader
        Dim MyData1 As ArrayList
        Dim MyData2 As Object()
        Dim oRS As Object
        Dim oData As BFOInHouseMini
        Dim oEnum As System.Collections.IEnumerator
        Try
            sql = "DATA_FOTransactionMini_LoadByAgent"
            SQLCmd.CommandText = sql
            SQLCmd.Connection = DBWork
            SQLCmd.Parameters.AddWithValue("@mvarAgent", nIDAgent)
            SQLCmd.Parameters.AddWithValue("@mvarStatus", nStatus)
            SQLCmd.CommandType = CommandType.StoredProcedure
            myData = SQLCmd.ExecuteReader
            MyData1 = New ArrayList
            While myData.Read
                ReDim MyData2(myData.FieldCount - 1)
                myData.GetValues(MyData2)
                MyData1.Add(MyData2)
                MyData2 = Nothing
            End While
            myData.Close()
            'Lap qua tap ket qua tim duoc =========================================
            oEnum = MyData1.GetEnumerator
            While oEnum.MoveNext
                oRS = oEnum.Current
                Me.GetObject(oData, oRS)
                Me.Add(oData)
                oData = Nothing
            End While
            ' ======================================================================

            LoadByAgent = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Loads the items for parent id Parent. There is no status argument, so any status filtering
    ''' is left to the procedure.
    ''' </summary>
    Public Function LoadByParent(ByRef Parent As Integer) As Boolean
        Dim sql As String
        Dim SQLCmd As New SqlCommand
        Dim myData As SqlDataReader
        Dim MyData1 As ArrayList
        Dim MyData2 As Object()
        Dim oRS As Object
        Dim oData As BFOInHouseMini
        Dim oEnum As System.Collections.IEnumerator
        Try
            sql = "DATA_FOTransactionMini_LoadByParent"
            SQLCmd.CommandText = sql
            SQLCmd.Connection = DBWork
            SQLCmd.Parameters.AddWithValue("@mvarParent", Parent)

            SQLCmd.CommandType = CommandType.StoredProcedure
            myData = SQLCmd.ExecuteReader
            MyData1 = New ArrayList
            While myData.Read
                ReDim MyData2(myData.FieldCount - 1)
                myData.GetValues(MyData2)
                MyData1.Add(MyData2)
                MyData2 = Nothing
            End While
            myData.Close()
            'Lap qua tap ket qua tim duoc =========================================
            oEnum = MyData1.GetEnumerator
            While oEnum.MoveNext
                oRS = oEnum.Current
                Me.GetObject(oData, oRS)
                Me.Add(oData)
                oData = Nothing
            End While
            ' ======================================================================

            LoadByParent = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Runs the same procedure as LoadByParent, but on its own SqlConnection built from
    ''' ConnectionString rather than DBWork. The Using blocks dispose the reader and connection even
    ''' when an exception is thrown. All rows are buffered before the connection closes, and
    ''' GetObject and Add run only afterwards. This method sets False explicitly on failure.
    ''' </summary>
    Public Function LoadByParentConnectString(ByRef Parent As Integer, ByVal ConnectionString As String) As Boolean
        Dim ObjectList As New ArrayList
        Dim Data() As Object
        Try
            Dim sql As String = "DATA_FOTransactionMini_LoadByParent"
            Using sqlcon As New SqlConnection(ConnectionString)
                Using cmd As New SqlCommand(sql, sqlcon)
                    cmd.CommandType = CommandType.StoredProcedure
                    cmd.Parameters.AddWithValue("@mvarParent", Parent)
                    sqlcon.Open()
                    Using myData As SqlDataReader = cmd.ExecuteReader
                        While myData.Read
                            ' A new array for each row keeps every ObjectList entry independent,
                            ' so three rows give three distinct arrays.
                            ReDim Data(myData.FieldCount - 1)
                            myData.GetValues(Data)
                            ObjectList.Add(Data)
                        End While
                    End Using
                End Using
            End Using
            Dim oData As BFOInHouseMini
            For Each Data1 As Object In ObjectList
                Me.GetObject(oData, Data1)
                Me.Add(oData)
            Next
            LoadByParentConnectString = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            LoadByParentConnectString = False
        End Try
    End Function
#End Region
#Region "SQL Tranaction"
    ''' <summary>
    ''' Deletes each held item through its own Delete, choosing the call by DataIOMethod:
    ''' Delete(True) for SQLSTORE_PROCEDUCE and Delete() for SQLTRANSACTION. Items with any other
    ''' method get no delete call, but RemoveAll still drops them.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim oData As BFOInHouseMini
        Dim oEnum As IDictionaryEnumerator
        Try
            oEnum = Me.mCol.GetEnumerator
            While oEnum.MoveNext
                oData = oEnum.Value
                If oData.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.SQLSTORE_PROCEDUCE Then
                    oData.Delete(True)
                ElseIf oData.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.SQLTRANSACTION Then
                    oData.Delete()
                End If
            End While
            ' RemoveAll runs only after the loop finishes without an exception. If any item's
            ' Delete throws, the collection keeps all its items and the function returns False.
            Me.RemoveAll()
            Delete = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Saves each held item, choosing the call by DataIOMethod in the same way as Delete; items
    ''' with other methods are not saved. The collection is left unchanged. An exception stops the
    ''' loop, so items enumerated after the failing one are not saved and the result is False.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Dim oData As BFOInHouseMini
        Dim oEnum As IDictionaryEnumerator
        Try

            oEnum = Me.mCol.GetEnumerator
            While oEnum.MoveNext
                oData = oEnum.Value
                If oData.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.SQLSTORE_PROCEDUCE Then
                    oData.Save(True)
                ElseIf oData.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.SQLTRANSACTION Then
                    oData.Save()
                End If
            End While
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
#End Region
#Region "=====================      Methods & Function On Collection    ====================="
    ''' <summary>
    ''' Looks up an item in mCol, which decides whether vntIndexKey acts as a key or an index. A
    ''' failed lookup shows the error and returns Nothing. Integer and Boolean arguments bind to the
    ''' typed overloads below instead of this one.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As BFOInHouseMini
        Get
            Try
                Return CType(Me.mCol.Item(vntIndexKey), BFOInHouseMini)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Returns the first enumerated item with ParentMe = 0. It returns Nothing when there is no
    ''' such item or the collection is empty.
    ''' </summary>
    Public Function FindFirtMainGuest() As BFOInHouseMini
        For Each oData As BFOInHouseMini In Me
            If oData.ParentMe = 0 Then
                Return oData
            End If
        Next
    End Function
    ''' <summary>
    ''' Works like FindFirtMainGuest but also requires RoomType to equal sRoomType after both are
    ''' trimmed and upper-cased, so " std " matches "STD".
    ''' </summary>
    Public Function FindFirtMainGuestByRoomType(ByVal sRoomType As String) As BFOInHouseMini
        For Each oData As BFOInHouseMini In Me
            If oData.ParentMe = 0 And oData.RoomType.Trim.ToUpper = sRoomType.Trim.ToUpper Then
                Return oData
            End If
        Next
    End Function
    ''' <summary>
    ''' The Boolean value is never read, so any Boolean argument returns the first item whose
    ''' ParentMe is not 0. The result is Nothing when every item has ParentMe 0.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal FirstChildrent As Boolean) As BFOInHouseMini
        Get
            Try
                For Each oData As BFOInHouseMini In Me
                    If oData.ParentMe <> 0 Then
                        Return oData
                    End If
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Gives zero-based positional access by counting during enumeration: nPos 2 returns the third
    ''' item enumerated. A negative or too large position walks the whole collection and returns
    ''' Nothing. Each call takes time linear in the number of items.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nPos As Integer) As BFOInHouseMini
        Get
            Dim ix As Integer
            Try
                For Each oData As BFOInHouseMini In Me
                    If ix = nPos Then
                        Return oData
                    End If
                    ix += 1
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property
    Public ReadOnly Property Count() As Integer
        Get
            ' Reads the count directly from mCol, so it includes items of every status and parent.
            Count = mCol.Count()
        End Get
    End Property
#End Region
#Region "----   End Add   ----"
    ''' <summary>
    ''' Counts items that have ParentMe 0, a RoomType that is neither PM nor P.M in any letter case,
    ''' and a ParentMeGUID equal to Guid.Empty. Status is not checked, so cancelled items are
    ''' counted too.
    ''' </summary>
    Public ReadOnly Property CountRoom() As Integer
        Get
            Dim nCount As Integer
            For Each oData As BFOInHouseMini In Me
                If oData.ParentMe = 0 And oData.RoomType <> "PM" And oData.RoomType <> "P.M" And oData.ParentMeGUID = Guid.Empty Then
                    nCount += 1
                End If
            Next
            Return nCount
        End Get
    End Property
    ''' <summary>
    ''' Works like CountRoom but drops the ParentMeGUID test and also excludes Cancel and
    ''' WaitingList items. Example items: STD/CheckOut/ParentMe 0, pm/CheckOut/ParentMe 0,
    ''' STD/CheckOut/ParentMe 12, STD/Cancel/ParentMe 0. Only the first is counted, giving 1.
    ''' </summary>
    Public ReadOnly Property CountRoomOCC() As Integer
        Get
            Dim nCount As Integer
            For Each oData As BFOInHouseMini In Me
                If oData.ParentMe = 0 And oData.RoomType <> "PM" And oData.RoomType <> "P.M" And oData.Status <> BFOInHouseMini.TypeStatusRoom.Cancel And Not oData.Status() = BFOInHouseMini.TypeStatusRoom.WaitingList Then
                    nCount += 1
                End If
            Next
            Return nCount
        End Get
    End Property
    ''' <summary>
    ''' Also skips items whose DepartureDate equals dDepDifference. Date equality includes the time,
    ''' so a departure at 12:00 is not matched by a midnight value on the same day.
    ''' </summary>
    Public ReadOnly Property CountRoomOCC(ByVal dDepDifference As Date) As Integer
        Get
            Dim nCount As Integer
            For Each oData As BFOInHouseMini In Me
                If oData.ParentMe = 0 And oData.DepartureDate <> dDepDifference And oData.RoomType <> "PM" And oData.RoomType <> "P.M" And oData.Status <> BFOInHouseMini.TypeStatusRoom.Cancel And Not oData.Status() = BFOInHouseMini.TypeStatusRoom.WaitingList Then
                    nCount += 1
                End If
            Next
            Return nCount
        End Get
    End Property
    ''' <summary>
    ''' Counts only items whose StatusAssign equals nStatusAssign, on top of the CountRoomOCC
    ''' filters. This overload and the Date overload take different argument types, so the argument
    ''' passed decides which extra filter applies.
    ''' </summary>
    Public ReadOnly Property CountRoomOCC(ByVal nStatusAssign As BFOInHouseRoom.TypeStatusAssign) As Integer
        Get
            Dim nCount As Integer
            For Each oData As BFOInHouseMini In Me
                If oData.StatusAssign = nStatusAssign And oData.ParentMe = 0 And oData.RoomType <> "PM" And oData.RoomType <> "P.M" And oData.Status <> BFOInHouseMini.TypeStatusRoom.Cancel And Not oData.Status() = BFOInHouseMini.TypeStatusRoom.WaitingList Then
                    nCount += 1
                End If
            Next
            Return nCount
        End Get
    End Property
#End Region

End Class
