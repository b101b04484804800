''' <summary>
''' Enums of the data framework. BNHDatabeseIOMethod: every spelling the parts use, by meaning:
''' the names that lead to the Access path (Save(True)/Delete(True) on ACCWork) are 1, the names
''' that lead to SQL Server (Save()/Delete() on DBWork) are 0, the names that write nothing are 2.
''' </summary>
Public Class BNHEnumData
    Public Enum BNHDatabeseIOMethod
        ' SQL Server: Save()/Delete() on DBWork
        BNHDatabaseSQL = 0
        ADOUseDB = 0
        BNHSaveWithSQLCMD = 0
        DATA_XML = 0
        DatabaseRunSPsMethod = 0
        Databases_Stored_Procedures = 0
        DataByStoredProcedure = 0
        DBAsSQLserver = 0
        DBObject = 0
        Execute_Sql_String = 0
        fSQLServer = 0
        HostingOnByText = 0
        SetData = 0
        Simple_Database_Commands = 0
        SQL = 0
        SQLDatabase = 0
        SQLGenie = 0
        SqlServerDB = 0
        SQLTRANSACTION = 0
        UseDataLink = 0
        values = 0
        Use_xBaseData = 0
        StoreProcedure = 0
        Add = 0
        AutoIncrement = 0
        BNH_IO_QueryData = 0
        DataBase = 0
        Delete = 0
        dbioInsert = 0
        enumADO = 0
        ExecCommand = 0
        INSERT = 0
        IOM_CLASS = 0
        IOMEnterprise_Data = 0
        LoadFromDatabase = 0
        Method_StoredProcedure = 0
        NH_AddData = 0
        NH_DelData = 0
        SQLServer = 0
        SqlDadabase = 0
        UserCustomData = 0
        ' Access: Save(True)/Delete(True) on ACCWork
        BNHAccessDabase = 1
        ACC = 1
        Access = 1
        AccessDatabase = 1
        ADODataBase = 1
        ADOUseACC = 1
        batchRecords = 1
        BNHSaveWithDataTabe = 1
        Connected = 1
        DATA_SQL_SERVER = 1
        DatabaseSaveMethod = 1
        DataByADOClass = 1
        DBAsAccess = 1
        DBDataCollector = 1
        Executed_Storeprocedure = 1
        fAccess = 1
        GetData = 1
        HostingOnByRef = 1
        SQLSTORE_PROCEDUCE = 1
        UseStoreProcedure = 1
        Use_SQLServer = 1
        ' no store: the record only stays in its collection
        Disconnected = 2
        ADOUseAPP = 2
        ' both stores
        METHOD_BOTH = 3
    End Enum

    ''' <summary>Action codes written to the user action log.</summary>
    Public Enum BNHUserActionID
        DELETE = 3
    End Enum
End Class

''' <summary>The IO-method enum under its other name, with the numbers of BNHEnumData.</summary>
Public Class ZENLETECEnumData
    Public Enum ZENLETECDatabeseIOMethod
        NoSaveReturn = 0
        DataText = 0
        UseZENLETECSqlReturnID = 1
        SQLStore = 1
    End Enum
End Class
