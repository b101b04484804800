''' <summary>
''' Base of every data object of the suite: the open SQL Server connection (DBWork), the Access
''' connection (ACCWork), the table whose name prefixes every stored procedure (TableName), the caption
''' of the error boxes (Title), the store an item uses (DataIOMethod) and the read-only flag of dialogs.
''' Load/Save/Delete() work on DBWork, the (ByRef IsAccess) overloads on ACCWork; a class that keeps
''' no data of its own does nothing in them and returns False.
''' </summary>
Public Class BNHBaseDataClass
    Private mvarDBWork As System.Data.SqlClient.SqlConnection
    Private mvarACCWork As System.Data.OleDb.OleDbConnection
    Private mvarTableName As String = ""
    Private mvarTitle As String = ""
    Private mvarDataIOMethod As BNHEnumData.BNHDatabeseIOMethod = BNHEnumData.BNHDatabeseIOMethod.BNHDatabaseSQL
    Private mvarIsReadOnly As Boolean = False

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>Open SQL Server connection; the object never opens or closes it.</summary>
    Public Property DBWork() As System.Data.SqlClient.SqlConnection
        Get
            Return mvarDBWork
        End Get
        Set(ByVal Value As System.Data.SqlClient.SqlConnection)
            mvarDBWork = Value
        End Set
    End Property

    ''' <summary>Access connection used by the (ByRef IsAccess) overloads.</summary>
    Public Property ACCWork() As System.Data.OleDb.OleDbConnection
        Get
            Return mvarACCWork
        End Get
        Set(ByVal Value As System.Data.OleDb.OleDbConnection)
            mvarACCWork = Value
        End Set
    End Property

    ''' <summary>Table name; prefix of the stored procedures (TableName &amp; "_Load", ...).</summary>
    Public Property TableName() As String
        Get
            Return mvarTableName
        End Get
        Set(ByVal Value As String)
            mvarTableName = Value
        End Set
    End Property

    ''' <summary>Caption of the error boxes.</summary>
    Public Property Title() As String
        Get
            Return mvarTitle
        End Get
        Set(ByVal Value As String)
            mvarTitle = Value
        End Set
    End Property

    ''' <summary>Which store the object uses (SQL Server, Access, or none).</summary>
    Public Property DataIOMethod() As BNHEnumData.BNHDatabeseIOMethod
        Get
            Return mvarDataIOMethod
        End Get
        Set(ByVal Value As BNHEnumData.BNHDatabeseIOMethod)
            mvarDataIOMethod = Value
        End Set
    End Property

    ''' <summary>True: dialogs show the data but keep OK disabled.</summary>
    Public Property IsReadOnly() As Boolean
        Get
            Return mvarIsReadOnly
        End Get
        Set(ByVal Value As Boolean)
            mvarIsReadOnly = Value
        End Set
    End Property

    Public Overridable Function Load() As Boolean
        Return False
    End Function

    Public Overridable Function Load(ByRef IsAccess As Boolean) As Boolean
        Return False
    End Function

    Public Overridable Function Save() As Boolean
        Return False
    End Function

    Public Overridable Function Save(ByRef IsAccess As Boolean) As Boolean
        Return False
    End Function

    Public Overridable Function Delete() As Boolean
        Return False
    End Function

    Public Overridable Function Delete(ByRef IsAccess As Boolean) As Boolean
        Return False
    End Function
End Class

''' <summary>
''' The same base under its other name; its DataIOMethod takes the ZENLETECEnumData values, which
''' have the numbers of BNHEnumData.
''' </summary>
Public Class ZENLETECBaseDataClass
    Inherits BNHBaseDataClass

    Public Sub New()
        MyBase.New()
    End Sub
End Class
