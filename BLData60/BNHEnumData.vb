''' <summary>Where a business object reads and writes its data.</summary>
Public Module BNHEnumData
    ''' <summary>
    ''' The SQL Server members (StandardMethod too) share the value 3 and the Access (OleDb) members
    ''' (ExtendMethod too) the value 2, the two values that the data classes test.
    ''' </summary>
    Public Enum BNHDatabeseIOMethod As Integer
        SQLDataAdapter = 1
        ViaStore = 2
        ZENLETEC_DB_AUTO_MDB = 2
        SQLServer = 3
        ViaCode = 3
        ZENLETEC_DB_AUTO_SQLSERVER = 3
        ExtendMethod = 2
        StandardMethod = 3
    End Enum
End Module
