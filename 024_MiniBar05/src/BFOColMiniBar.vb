' Keeps a set of BFOMiniBar records and loads them through stored procedures whose names are built
' from TableName plus a suffix such as _Load_All. Each loader has two overloads: one runs over the
' SQL Server connection DBWork, and one with an extra Boolean runs over the OleDb connection
' ACCWork. After each row is read, the record's ChiTietDinhMucHangHoa child list is loaded by that
' record's ID. The connection, TableName, DataIOMethod and the optional ReportFileName and
' TableNameChiTietDinhMucHangHoa must be set before loading, because every loader copies them onto
' each record and child list. Save and Delete pass the work to each record, and other methods show
' the records in a list view, a combo box or a modal input dialog.
Option Compare Text
Public Class BFOColMiniBar
    Inherits BLData60.BNHBaseDataClass
    Implements System.Collections.IEnumerable
    ''' <summary>
    ''' Holds the records under either auto-numbered keys or record IDs, depending on which Add
    ''' overload is used. SortedList keeps them in ascending key order, and every enumeration,
    ''' positional lookup and display below follows that order. A duplicate key makes Add fail.
    ''' </summary>
    Private mCol As New System.Collections.SortedList()

    Private mvarIsSaveInput As Boolean
    ''' <summary>
    ''' This value is only stored and returned here. InputData takes its own bIsSaveInput argument
    ''' and does not read this property.
    ''' </summary>
    Public Property IsSaveInput() As Boolean
        Get
            IsSaveInput = mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property
    ''' <summary>
    ''' Copied onto each record built by the Load methods, but only when it has been set. When it is
    ''' Nothing, each record keeps its own value.
    ''' </summary>
    Private mvarReportFileName As String
    Public Property ReportFileName() As String
        Get
            ReportFileName = mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property
    ''' <summary>
    ''' Table name given to each loaded record's ChiTietDinhMucHangHoa before that child list loads.
    ''' When it is Nothing, the child list keeps whatever table name it already has.
    ''' </summary>
    Private mvarTableNameChiTietDinhMucHangHoa As String
    Public Property TableNameChiTietDinhMucHangHoa() As String
        Get
            TableNameChiTietDinhMucHangHoa = mvarTableNameChiTietDinhMucHangHoa
        End Get
        Set(ByVal Value As String)
            mvarTableNameChiTietDinhMucHangHoa = Value
        End Set
    End Property

    ''' <summary>
    ''' Appends the record under the next auto-number: 0 for an empty list, otherwise the largest
    ''' key plus one, because the last key of a SortedList is its greatest. With keys 0, 1 and 4,
    ''' the new record gets key 5. If CInt cannot convert the last key, or the key already exists,
    ''' the error is shown in a message box and the record is not added.
    ''' </summary>
    Public Sub Add(ByRef mObj As BFOMiniBar)
        Try
            ' ADD THE INSTANCE TO THE COLLECTION
            mCol.Add(If(mCol.Count = 0, 0, CInt(mCol.GetKey(mCol.Count - 1)) + 1), mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Uses the caller's key as given. A Nothing key, or one that is already present, makes
    ''' SortedList.Add throw; the error is reported and the collection is left unchanged.
    ''' </summary>
    Public Sub Add(ByRef mObj As BFOMiniBar, ByRef Key As Object)
        ' Add the object with an assigned key
        Try
            ' And the key to the instance
            mCol.Add(Key, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Keys the record by its ID. The KeyID flag only selects this overload and its value is never
    ''' read, so two records with the same ID cannot both be held.
    ''' </summary>
    Public Sub Add(ByRef mObj As BFOMiniBar, ByRef KeyID As Boolean)
        ' Add the object with an assigned key
        Try
            ' And the key to the instance
            mCol.Add(mObj.ID, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Runs TableName_Load_All on DBWork and appends one record per row under auto-number keys.
    ''' Records already in the collection stay, so calling it twice adds every row again. It returns
    ''' True only if every step finished; any exception is shown and the function returns False.
    ''' </summary>
    Public Function LoadAll() As Boolean
        ' Load all
        Dim cmd As New SqlClient.SqlCommand
        Dim myReader As SqlClient.SqlDataReader
        Dim Sql As String
        Try
            Sql = TableName & "_Load_All"
            cmd.CommandText = Sql
            cmd.Connection = DBWork
            cmd.CommandType = CommandType.StoredProcedure
            myReader = cmd.ExecuteReader()
            Dim dt As New ArrayList, Pt() As Object, r As Object, mObj As BFOMiniBar
            ' All rows are copied into dt and the reader is closed before any record is built.
            ' This matters because each record's ChiTietDinhMucHangHoa.LoadByParent below issues
            ' its own command on the same DBWork connection.
            While myReader.Read
                ' A new array is needed for every row, because dt keeps a reference to each array.
                ' Reusing one buffer would leave every entry holding the last row.
                ReDim Pt(myReader.FieldCount - 1)
                myReader.GetValues(Pt)
                dt.Add(Pt)
                Pt = Nothing
            End While
            myReader.Close()
            For Each r In dt
                mObj = New BFOMiniBar
                With mObj
                    .DBWork = DBWork
                    .TableName = TableName
                    .DataIOMethod = DataIOMethod
                    .Title = Title
                    If ReportFileName IsNot Nothing Then
                        .ReportFileName = ReportFileName
                    End If

                    ' Columns are read by position: 0 is ID, 1 is Parent, 2 is So and 3 is GhiChu.
                    ' A DBNull becomes 0 for the numeric fields and an empty string for the text
                    ' fields, and any further columns are ignored.
                    .ID = IIf(Not IsDBNull(r(0)), r(0), 0)
                    .Parent = IIf(Not IsDBNull(r(1)), r(1), 0)
                    .So = IIf(Not IsDBNull(r(2)), r(2), "")
                    .GhiChu = IIf(Not IsDBNull(r(3)), r(3), "")
                    ' The child list gets the same connection and IO method, plus its table name
                    ' when one is set. It must be configured this way before LoadByParent is
                    ' called with this record's ID.
                    .ChiTietDinhMucHangHoa.DBWork = DBWork
                    .ChiTietDinhMucHangHoa.DataIOMethod = DataIOMethod
                    If TableNameChiTietDinhMucHangHoa IsNot Nothing Then
                        .ChiTietDinhMucHangHoa.TableName = TableNameChiTietDinhMucHangHoa
                    End If

                    .ChiTietDinhMucHangHoa.LoadByParent(.ID)
                End With
                Me.Add(mObj)
                mObj = Nothing
            Next
            LoadAll = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' OleDb twin of LoadAll that uses ACCWork. The IsAccess flag only picks this overload and its
    ''' value is never read. Each child list is loaded through its own two-argument overload,
    ''' LoadByParent(ID, True).
    ''' </summary>
    Public Function LoadAll(ByRef IsAccess As Boolean) As Boolean
        ' Load all
        Dim cmd As New OleDb.OleDbCommand
        Dim myReader As OleDb.OleDbDataReader
        Dim Sql As String
        Try
            Sql = TableName & "_Load_All"
            cmd.CommandText = Sql
            cmd.Connection = ACCWork
            cmd.CommandType = CommandType.StoredProcedure
            myReader = cmd.ExecuteReader()
            Dim dt As New ArrayList, Pt() As Object, r As Object, mObj As BFOMiniBar
            While myReader.Read
                ReDim Pt(myReader.FieldCount - 1)
                myReader.GetValues(Pt)
                dt.Add(Pt)
                Pt = Nothing
            End While
            myReader.Close()
            For Each r In dt
                mObj = New BFOMiniBar
                With mObj
                    .ACCWork = ACCWork
                    .TableName = TableName
                    .DataIOMethod = DataIOMethod
                    .Title = Title
                    If ReportFileName IsNot Nothing Then
                        .ReportFileName = ReportFileName
                    End If

                    .ID = IIf(Not IsDBNull(r(0)), r(0), 0)
                    .Parent = IIf(Not IsDBNull(r(1)), r(1), 0)
                    .So = IIf(Not IsDBNull(r(2)), r(2), "")
                    .GhiChu = IIf(Not IsDBNull(r(3)), r(3), "")
                    .ChiTietDinhMucHangHoa.ACCWork = ACCWork
                    .ChiTietDinhMucHangHoa.DataIOMethod = DataIOMethod
                    If TableNameChiTietDinhMucHangHoa IsNot Nothing Then
                        .ChiTietDinhMucHangHoa.TableName = TableNameChiTietDinhMucHangHoa
                    End If

                    .ChiTietDinhMucHangHoa.LoadByParent(.ID, True)
                End With
                Me.Add(mObj)
                mObj = Nothing
            Next
            LoadAll = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Builds a new collection of the records whose Parent equals ParentID, re-keyed 0, 1, 2 and so
    ''' on in this collection's key order. The new collection comes from the parameterless
    ''' constructor, so it has the default TableName and none of this collection's connection, title
    ''' or report settings. If nothing matches, the result is an empty collection.
    ''' </summary>
    Public Function FindAllChildrent(ByRef ParentID As Integer) As BFOColMiniBar
        'find all children of parentID we need.
        Dim newColMiniBar As BFOColMiniBar
        Dim mObj As BFOMiniBar
        Try
            newColMiniBar = New BFOColMiniBar()
            For Each mObj In mCol.Values
                If (mObj.Parent = ParentID) Then
                    newColMiniBar.Add(mObj)
                End If
            Next

        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return newColMiniBar
    End Function

    Public Function LoadByParent(ByRef Parent As Integer) As Boolean
        Dim cmd As New SqlClient.SqlCommand
        Dim myReader As SqlClient.SqlDataReader
        Dim Sql As String
        Try
            Sql = TableName & "_Load_ByParent"
            cmd.CommandText = Sql
            cmd.Connection = DBWork
            cmd.Parameters.AddWithValue("@mvarParent", Parent)
            cmd.CommandType = CommandType.StoredProcedure
            myReader = cmd.ExecuteReader()
            Dim dt As New ArrayList, Pt() As Object, r As Object, mObj As BFOMiniBar
            While myReader.Read
                ReDim Pt(myReader.FieldCount - 1)
                myReader.GetValues(Pt)
                dt.Add(Pt)
                Pt = Nothing
            End While
            myReader.Close()
            For Each r In dt
                mObj = New BFOMiniBar
                With mObj
                    .DBWork = DBWork
                    .Title = Title
                    .TableName = TableName
                    .DataIOMethod = DataIOMethod
                    If ReportFileName IsNot Nothing Then
                        .ReportFileName = ReportFileName
                    End If

                    .ID = IIf(Not IsDBNull(r(0)), r(0), 0)
                    .Parent = IIf(Not IsDBNull(r(1)), r(1), 0)
                    .So = IIf(Not IsDBNull(r(2)), r(2), "")
                    .GhiChu = IIf(Not IsDBNull(r(3)), r(3), "")
                    .ChiTietDinhMucHangHoa.DBWork = DBWork
                    .ChiTietDinhMucHangHoa.DataIOMethod = DataIOMethod
                    If TableNameChiTietDinhMucHangHoa IsNot Nothing Then
                        .ChiTietDinhMucHangHoa.TableName = TableNameChiTietDinhMucHangHoa
                    End If

                    .ChiTietDinhMucHangHoa.LoadByParent(.ID)
                End With
                Me.Add(mObj)
                mObj = Nothing
            Next
            LoadByParent = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Function LoadByParent(ByRef Parent As Integer, ByRef IsAccess As Boolean) As Boolean
        Dim cmd As New OleDb.OleDbCommand
        Dim myReader As OleDb.OleDbDataReader
        Dim Sql As String
        Try
            Sql = TableName & "_Load_ByParent"
            cmd.CommandText = Sql
            cmd.Connection = ACCWork
            cmd.Parameters.AddWithValue("@mvarParent", Parent)
            cmd.CommandType = CommandType.StoredProcedure
            myReader = cmd.ExecuteReader()
            Dim dt As New ArrayList, Pt() As Object, r As Object, mObj As BFOMiniBar
            While myReader.Read
                ReDim Pt(myReader.FieldCount - 1)
                myReader.GetValues(Pt)
                dt.Add(Pt)
                Pt = Nothing
            End While
            myReader.Close()
            For Each r In dt
                mObj = New BFOMiniBar
                With mObj
                    .ACCWork = ACCWork
                    .Title = Title
                    .TableName = TableName
                    .DataIOMethod = DataIOMethod
                    If ReportFileName IsNot Nothing Then
                        .ReportFileName = ReportFileName
                    End If

                    .ID = IIf(Not IsDBNull(r(0)), r(0), 0)
                    .Parent = IIf(Not IsDBNull(r(1)), r(1), 0)
                    .So = IIf(Not IsDBNull(r(2)), r(2), "")
                    .GhiChu = IIf(Not IsDBNull(r(3)), r(3), "")
                    .ChiTietDinhMucHangHoa.ACCWork = ACCWork
                    .ChiTietDinhMucHangHoa.DataIOMethod = DataIOMethod
                    If TableNameChiTietDinhMucHangHoa IsNot Nothing Then
                        .ChiTietDinhMucHangHoa.TableName = TableNameChiTietDinhMucHangHoa
                    End If

                    .ChiTietDinhMucHangHoa.LoadByParent(.ID, True)
                End With
                Me.Add(mObj)
                mObj = Nothing
            Next
            LoadByParent = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Function LoadBySo( _
        ByRef So As String _
    ) As Boolean
        Dim cmd As New SqlClient.SqlCommand
        Dim myReader As SqlClient.SqlDataReader
        Dim Sql As String
        Try
            Sql = TableName & "_Load_BySo"
            cmd.CommandText = Sql
            cmd.Connection = DBWork
            cmd.Parameters.AddWithValue("@mvarSo", So)
            cmd.CommandType = CommandType.StoredProcedure
            myReader = cmd.ExecuteReader()
            Dim dt As New ArrayList, Pt() As Object, r As Object, mObj As BFOMiniBar
            While myReader.Read
                ReDim Pt(myReader.FieldCount - 1)
                myReader.GetValues(Pt)
                dt.Add(Pt)
                Pt = Nothing
            End While
            myReader.Close()
            For Each r In dt
                mObj = New BFOMiniBar
                With mObj
                    .DBWork = DBWork
                    .Title = Title
                    .TableName = TableName
                    .DataIOMethod = DataIOMethod
                    If ReportFileName IsNot Nothing Then
                        .ReportFileName = ReportFileName
                    End If

                    .ID = IIf(Not IsDBNull(r(0)), r(0), 0)
                    .Parent = IIf(Not IsDBNull(r(1)), r(1), 0)
                    .So = IIf(Not IsDBNull(r(2)), r(2), "")
                    .GhiChu = IIf(Not IsDBNull(r(3)), r(3), "")
                    .ChiTietDinhMucHangHoa.DBWork = DBWork
                    .ChiTietDinhMucHangHoa.DataIOMethod = DataIOMethod
                    If TableNameChiTietDinhMucHangHoa IsNot Nothing Then
                        .ChiTietDinhMucHangHoa.TableName = TableNameChiTietDinhMucHangHoa
                    End If

                    .ChiTietDinhMucHangHoa.LoadByParent(.ID)
                End With
                Me.Add(mObj)
                mObj = Nothing
            Next
            LoadBySo = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' OleDb counterpart of LoadBySo over ACCWork; the child lists load through their two-argument
    ''' overload.
    ''' </summary>
    Public Function LoadBySo( _
        ByRef So As String, _
        ByRef IsAccess As Boolean _
    ) As Boolean
        Dim cmd As New OleDb.OleDbCommand
        Dim myReader As OleDb.OleDbDataReader
        Dim Sql As String
        Try
            Sql = TableName & "_Load_BySo"
            cmd.CommandText = Sql
            cmd.Connection = ACCWork
            cmd.Parameters.AddWithValue("@mvarSo", So)
            cmd.CommandType = CommandType.StoredProcedure
            myReader = cmd.ExecuteReader()
            Dim dt As New ArrayList, Pt() As Object, r As Object, mObj As BFOMiniBar
            While myReader.Read
                ReDim Pt(myReader.FieldCount - 1)
                myReader.GetValues(Pt)
                dt.Add(Pt)
                Pt = Nothing
            End While
            myReader.Close()
            For Each r In dt
                mObj = New BFOMiniBar
                With mObj
                    .ACCWork = ACCWork
                    .Title = Title
                    .TableName = TableName
                    .DataIOMethod = DataIOMethod
                    If ReportFileName IsNot Nothing Then
                        .ReportFileName = ReportFileName
                    End If

                    .ID = IIf(Not IsDBNull(r(0)), r(0), 0)
                    .Parent = IIf(Not IsDBNull(r(1)), r(1), 0)
                    .So = IIf(Not IsDBNull(r(2)), r(2), "")
                    .GhiChu = IIf(Not IsDBNull(r(3)), r(3), "")
                    .ChiTietDinhMucHangHoa.ACCWork = ACCWork
                    .ChiTietDinhMucHangHoa.DataIOMethod = DataIOMethod
                    If TableNameChiTietDinhMucHangHoa IsNot Nothing Then
                        .ChiTietDinhMucHangHoa.TableName = TableNameChiTietDinhMucHangHoa
                    End If

                    .ChiTietDinhMucHangHoa.LoadByParent(.ID, True)
                End With
                Me.Add(mObj)
                mObj = Nothing
            Next
            LoadBySo = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Runs TableName_Load_LikeSo and passes So through unchanged. Any wildcard characters must
    ''' therefore already be in the argument or be added by the procedure.
    ''' </summary>
    Public Function LoadLikeSo( _
        ByRef So As String _
    ) As Boolean
        Dim cmd As New SqlClient.SqlCommand
        Dim myReader As SqlClient.SqlDataReader
        Dim Sql As String
        Try
            Sql = TableName & "_Load_LikeSo"
            cmd.CommandText = Sql
            cmd.Connection = DBWork
            cmd.Parameters.AddWithValue("@mvarSo", So)
            cmd.CommandType = CommandType.StoredProcedure
            myReader = cmd.ExecuteReader()
            Dim dt As New ArrayList, Pt() As Object, r As Object, mObj As BFOMiniBar
            While myReader.Read
                ReDim Pt(myReader.FieldCount - 1)
                myReader.GetValues(Pt)
                dt.Add(Pt)
                Pt = Nothing
            End While
            myReader.Close()
            For Each r In dt
                mObj = New BFOMiniBar
                With mObj
                    .DBWork = DBWork
                    .Title = Title
                    .TableName = TableName
                    .DataIOMethod = DataIOMethod
                    If ReportFileName IsNot Nothing Then
                        .ReportFileName = ReportFileName
                    End If

                    .ID = IIf(Not IsDBNull(r(0)), r(0), 0)
                    .Parent = IIf(Not IsDBNull(r(1)), r(1), 0)
                    .So = IIf(Not IsDBNull(r(2)), r(2), "")
                    .GhiChu = IIf(Not IsDBNull(r(3)), r(3), "")
                    .ChiTietDinhMucHangHoa.DBWork = DBWork
                    .ChiTietDinhMucHangHoa.DataIOMethod = DataIOMethod
                    If TableNameChiTietDinhMucHangHoa IsNot Nothing Then
                        .ChiTietDinhMucHangHoa.TableName = TableNameChiTietDinhMucHangHoa
                    End If

                    .ChiTietDinhMucHangHoa.LoadByParent(.ID)
                End With
                Me.Add(mObj)
                mObj = Nothing
            Next
            LoadLikeSo = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' OleDb counterpart of LoadLikeSo over ACCWork, with the same row mapping and child loading.
    ''' </summary>
    Public Function LoadLikeSo( _
        ByRef So As String, _
        ByRef IsAccess As Boolean _
    ) As Boolean
        Dim cmd As New OleDb.OleDbCommand
        Dim myReader As OleDb.OleDbDataReader
        Dim Sql As String
        Try
            Sql = TableName & "_Load_LikeSo"
            cmd.CommandText = Sql
            cmd.Connection = ACCWork
            cmd.Parameters.AddWithValue("@mvarSo", So)
            cmd.CommandType = CommandType.StoredProcedure
            myReader = cmd.ExecuteReader()
            Dim dt As New ArrayList, Pt() As Object, r As Object, mObj As BFOMiniBar
            While myReader.Read
                ReDim Pt(myReader.FieldCount - 1)
                myReader.GetValues(Pt)
                dt.Add(Pt)
                Pt = Nothing
            End While
            myReader.Close()
            For Each r In dt
                mObj = New BFOMiniBar
                With mObj
                    .ACCWork = ACCWork
                    .Title = Title
                    .TableName = TableName
                    .DataIOMethod = DataIOMethod
                    If ReportFileName IsNot Nothing Then
                        .ReportFileName = ReportFileName
                    End If

                    .ID = IIf(Not IsDBNull(r(0)), r(0), 0)
                    .Parent = IIf(Not IsDBNull(r(1)), r(1), 0)
                    .So = IIf(Not IsDBNull(r(2)), r(2), "")
                    .GhiChu = IIf(Not IsDBNull(r(3)), r(3), "")
                    .ChiTietDinhMucHangHoa.ACCWork = ACCWork
                    .ChiTietDinhMucHangHoa.DataIOMethod = DataIOMethod
                    If TableNameChiTietDinhMucHangHoa IsNot Nothing Then
                        .ChiTietDinhMucHangHoa.TableName = TableNameChiTietDinhMucHangHoa
                    End If

                    .ChiTietDinhMucHangHoa.LoadByParent(.ID, True)
                End With
                Me.Add(mObj)
                mObj = Nothing
            Next
            LoadLikeSo = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Deletes each record in key order by the route its own DataIOMethod selects: HostingOnByRef
    ''' calls Delete(True) and HostingOnByText calls Delete(). A record with any other method is not
    ''' deleted but is still dropped when the list is cleared. The clear happens only after the
    ''' loop, so an exception partway through leaves every record in memory and returns False.
    ''' </summary>
    Public Overloads Overrides Function Delete() As Boolean
        Dim mObj As BFOMiniBar
        Try
            Dim myenumMiniBar As IDictionaryEnumerator
            myenumMiniBar = mCol.GetEnumerator()
            While myenumMiniBar.MoveNext()
                mObj = CType(myenumMiniBar.Value, BFOMiniBar)
                If mObj.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.HostingOnByRef Then
                    mObj.Delete(True)
                ElseIf mObj.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.HostingOnByText Then
                    mObj.Delete()
                End If
            End While
            RemoveAll()
            Delete = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Saves each record using the same DataIOMethod dispatch as Delete, and skips records with any
    ''' other method. The collection is kept. An exception stops the loop, so records after the
    ''' failing one are not saved, and the function returns False.
    ''' </summary>
    Public Overloads Overrides Function Save() As Boolean
        Dim mObj As BFOMiniBar
        Try
            Dim myenumMiniBar As IDictionaryEnumerator
            myenumMiniBar = mCol.GetEnumerator()
            While myenumMiniBar.MoveNext()
                mObj = CType(myenumMiniBar.Value, BFOMiniBar)
                If mObj.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.HostingOnByRef Then
                    mObj.Save(True)
                ElseIf mObj.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.HostingOnByText Then
                    mObj.Save()
                End If
            End While
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Looks up a record by key through the SortedList indexer. A key that is absent returns
    ''' Nothing, while a Nothing key throws and is shown in a message box. An Integer argument never
    ''' reaches this overload, because the Integer overload below is the closer match.
    ''' </summary>
    Default Public ReadOnly Property Item( _
        ByVal vntIndexKey As Object _
    ) As BFOMiniBar
        Get
            ' used when referencing an element in the collection
            ' vntIndexKey contains either the Index or Key to the collection
            ' Syntax: mCol(vntIndexKey).Member
            Try
                Item = CType(mCol(vntIndexKey), BFOMiniBar)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get

    End Property


    ''' <summary>
    ''' Looks up by position in key order, not by key. With keys 0, 1 and 4, Item(2) returns the
    ''' record keyed 4, and Item(4) is out of range, which is shown and yields Nothing. Position and
    ''' key agree only while the auto-number keys run unbroken from 0.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nPos As Integer) As BFOMiniBar
        Get
            Try
                Item = CType(mCol.GetByIndex(nPos), BFOMiniBar)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count()
        End Get
    End Property

    ''' <summary>
    ''' Enumerates the stored records in ascending key order, and For Each over this collection, as
    ''' in Save(IsAccess) and Delete(IsAccess), goes through it. Adding or removing records during
    ''' such a loop makes the enumerator throw.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return mCol.Values.GetEnumerator
    End Function

    Public Sub Remove(ByRef mObj As BFOMiniBar)
        ' Removal finds the item itself among the values, so it works for either key scheme.
        ' An object not held here falls back to looking up its ID as the key.
        Dim idx As Integer = mCol.IndexOfValue(mObj)
        ' IndexOfValue compares using the record's Equals, so unless Equals is overridden only the
        ' very same instance matches.
        If idx >= 0 Then
            mCol.RemoveAt(idx)
        Else
            ' SortedList.Remove ignores a key that is absent, so an unknown ID removes nothing and
            ' raises no error.
            mCol.Remove(mObj.ID)
        End If
    End Sub

    ''' <summary>
    ''' Removes by key only, so an Integer here is treated as a key, not a position. A missing key
    ''' leaves the list unchanged, and a Nothing key throws and is reported.
    ''' </summary>
    Public Sub Remove(ByRef Key As Object)
        'Remove
        Try
            mCol.Remove(Key)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub New()
        ' Default table name from which every procedure name is built, for example
        ' DMUC_FOMiniBar_Load_All.
        Me.TableName = "DMUC_FOMiniBar"
    End Sub

    ''' <summary>
    ''' Sets the default first and then replaces it with Table, so the passed value wins even when
    ''' it is Nothing or empty.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        Me.TableName = "DMUC_FOMiniBar"
        Me.TableName = Table
    End Sub

    ''' <summary>
    ''' Opens the input dialog modally for one new BFOMiniBar whose So is filled in with SoPhong,
    ''' and hands the form this collection and the goods list. It returns True only when the dialog
    ''' closes with OK. On any exception the form is disposed, the error is shown and False is
    ''' returned.
    ''' </summary>
    Public Function InputData( _
        ByRef mColHangHoa As BLKVatTu60.BLColVatTu1, _
        Optional ByRef frmCaption As String = "", _
        Optional ByRef bIsSaveInput As Boolean = True, _
        Optional ByRef SoPhong As String = "" _
    ) As Boolean
        Dim Frm As frmMiniBar = New frmMiniBar()
        Try
            With Frm
                ' Everything is set up before ShowDialog: the object is bound to the form's
                ' controls, the list header and controls are prepared and the object is shown.
                ' ShowDialog then blocks until the dialog closes.
                .InputData = True
                .IsSaveInput = bIsSaveInput
                .Col = Me
                .mObject = New BFOMiniBar
                .mObject.So = SoPhong
                .ColHangHoa = mColHangHoa
                .mObject.SetControlToObject(Frm)
                ' A blank or all-space caption leaves the form's own title in place.
                If Trim(frmCaption) <> "" Then
                    .Text = frmCaption

                End If
                .CreateHeaderListview()
                .PrepareControls()
                .mObject.ShowObject()
                .ShowDialog()
                ' The form's InputData is overwritten with the outcome so it can be read after the
                ' dialog closes and before the form is disposed.
                If .DialogResult = DialogResult.OK Then
                    .InputData = True
                Else
                    .InputData = False
                End If
            End With
            InputData = Frm.InputData
            Frm.Dispose()
            Frm = Nothing
        Catch ex As Exception
            If Not Frm Is Nothing Then Frm.Dispose()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            InputData = False
        End Try
    End Function

    ''' <summary>
    ''' Appends rows to Lv without clearing it, so callers must clear it first if they want only
    ''' this collection's rows. Each record writes its own row through its ShowToListView, in key
    ''' order, and the function always returns True.
    ''' </summary>
    Public Function ShowToListView( _
        ByVal Lv As System.Windows.Forms.ListView, _
        Optional ByVal AddItem As Boolean = False _
        ) As Boolean
        If Lv IsNot Nothing Then
            ' Removing the comparer stops the list from re-sorting rows as they are added.
            Lv.ListViewItemSorter = Nothing
        End If
        ' The optional first row, <Thêm mới...>, is tagged ADD_NEW_ITEM so a selection handler can
        ' tell it apart from data rows. It gets one blank subitem per column and bold text.
        If AddItem Then
            Dim lvItem As New ListViewItem
            'add item <Add new...>
            lvItem.Text = "<Thêm mới...>"
            lvItem.Tag = ADD_NEW_ITEM
            Lv.Items.Add(lvItem)
            Dim nIndex As Integer
            For nIndex = 1 To Lv.Columns.Count
                lvItem.SubItems.Add("")
            Next
            ' Or adds Bold to whatever style the row's font already has instead of replacing it.
            lvItem.Font = New Font(lvItem.Font, lvItem.Font.Style Or FontStyle.Bold)
        End If
        Dim mObj As BFOMiniBar
        For Each mObj In mCol.Values
            mObj.ShowToListView(Lv)
            mObj = Nothing
        Next
        Return True
    End Function


    ''' <summary>
    ''' Refills the combo box with the record objects themselves, so the combo shows each record's
    ''' ToString and SelectedItem returns the BFOMiniBar. Existing entries are cleared first. An
    ''' exception is shown and the function returns False.
    ''' </summary>
    Public Function ShowToComboBox( _
        ByRef cbShow As System.Windows.Forms.ComboBox _
        ) As Boolean
        Dim mObj As BFOMiniBar
        Try
            cbShow.Items.Clear()
            For Each mObj In mCol.Values
                cbShow.Items.Add(mObj)
                mObj = Nothing
            Next
            ShowToComboBox = True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Function

    ''' <summary>
    ''' Drops the records from memory only; nothing is deleted from the database.
    ''' </summary>
    Public Sub RemoveAll()
        mCol.Clear()
    End Sub
    ''' <summary>
    ''' Saves every record with the caller's IsAccess flag and ignores each record's DataIOMethod,
    ''' unlike the parameterless Save. The first exception stops the loop and returns False.
    ''' </summary>
    Public Overloads Overrides Function Save( _
        ByRef IsAccess As Boolean _
    ) As Boolean
        Dim mObj As BFOMiniBar
        Try
            For Each mObj In Me
                mObj.Save(IsAccess)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Deletes every record with the caller's IsAccess flag, then clears the collection. If any
    ''' delete throws, the clear is skipped and False is returned.
    ''' </summary>
    Public Overloads Overrides Function Delete( _
        ByRef IsAccess As Boolean _
    ) As Boolean
        Dim mObj As BFOMiniBar
        Try
            For Each mObj In Me
                mObj.Delete(IsAccess)
            Next
            RemoveAll()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

End Class
