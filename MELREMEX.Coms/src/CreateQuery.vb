''' <summary>
''' Builds the text of one INSERT or UPDATE statement for a table of the MELREMEX accounting database.
''' Each addParam adds a column and its value: text is quoted (single quotes doubled), numbers are
''' written with a dot, dates as 'yyyy-MM-dd HH:mm:ss', and a DataType.Direct value is written as the
''' SQL expression it is. The statements are queued in a List(Of String) and sent by sqlClientQuery.
''' </summary>
Public Class CreateQuery
    Public Enum DataType
        Normal = 0
        Direct = 1
    End Enum

    Private mvarTableName As String
    Private mvarColumns As New List(Of String)
    Private mvarValues As New List(Of Object)
    Private mvarTypes As New List(Of DataType)

    Public Sub New(ByVal TableName As String)
        mvarTableName = TableName
    End Sub

    Public Sub addParam(ByVal ColumnName As String, ByVal Value As Object)
        mvarColumns.Add(ColumnName)
        mvarValues.Add(Value)
        mvarTypes.Add(DataType.Normal)
    End Sub

    ''' <summary>IsDate False writes the date as a plain value (the same text).</summary>
    Public Sub addParam(ByVal ColumnName As String, ByVal Value As Date, ByVal IsDate As Boolean)
        addParam(ColumnName, CObj(Value))
    End Sub

    Public Sub addParam(ByVal ColumnName As String, ByVal Expression As String, ByVal nType As DataType)
        mvarColumns.Add(ColumnName)
        mvarValues.Add(Expression)
        mvarTypes.Add(nType)
    End Sub

    ''' <summary>Unicode True marks text literals N'...'.</summary>
    Private Function ToSqlText(ByVal i As Integer, ByVal Unicode As Boolean) As String
        Dim v As Object = mvarValues(i)
        If mvarTypes(i) = DataType.Direct Then Return CStr(v)
        If v Is Nothing OrElse IsDBNull(v) Then Return "NULL"
        If TypeOf v Is Date Then Return "'" & CDate(v).ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "'"
        If TypeOf v Is Boolean Then Return IIf(CBool(v), "1", "0")
        If TypeOf v Is String OrElse TypeOf v Is Char OrElse TypeOf v Is Guid Then
            Return IIf(Unicode, "N'", "'") & v.ToString.Replace("'", "''") & "'"
        End If
        Return Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)
    End Function

    Public Function CreateInsertQuery(ByVal Unicode As Boolean) As String
        Dim sValues As New List(Of String)
        For i As Integer = 0 To mvarColumns.Count - 1
            sValues.Add(ToSqlText(i, Unicode))
        Next
        Return "INSERT INTO " & mvarTableName & " (" & String.Join(", ", mvarColumns) & ") VALUES (" & String.Join(", ", sValues) & ")"
    End Function

    Public Function CreateUpdateQuery(ByVal sWhere As String, ByVal Unicode As Boolean) As String
        Dim sSet As New List(Of String)
        For i As Integer = 0 To mvarColumns.Count - 1
            sSet.Add(mvarColumns(i) & " = " & ToSqlText(i, Unicode))
        Next
        Return "UPDATE " & mvarTableName & " SET " & String.Join(", ", sSet) & " WHERE " & sWhere
    End Function
End Class

''' <summary>
''' Settings of the accounting link that the host sets once at start: the name of the user who
''' posts the vouchers.
''' </summary>
Public Class GlobalParams
    Private Shared mvarUserName As String = ""

    Public Shared Property UserName() As String
        Get
            Return mvarUserName
        End Get
        Set(ByVal Value As String)
            mvarUserName = IIf(Value Is Nothing, "", Value)
        End Set
    End Property

    ''' <summary>The user name; Upper True gives it in capitals.</summary>
    Public Shared Function UN(ByVal Upper As Boolean) As String
        If Upper Then Return mvarUserName.ToUpper
        Return mvarUserName
    End Function
End Class
