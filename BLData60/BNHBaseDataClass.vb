Imports System.Data.SqlClient
Imports BLData60.BNHEnumData

''' <summary>
''' The base of every business object: where its data lives (a table, reached through SqlClient
''' stored procedures named TableName &amp; "_Suffix", or through OleDb) and the overridable data IO.
''' </summary>
Public Class BNHBaseDataClass
    Private mvarDBWork As SqlConnection
    Private mvarACCWork As OleDb.OleDbConnection
    Private mvarTableName As String = ""
    Private mvarDataIOMethod As BNHDatabeseIOMethod = BNHDatabeseIOMethod.SQLServer
    Private mvarTitle As String = "BLData60"
    Private mvarReportFileName As String = ""
    Private mvarIsReadOnly As Boolean

    Public Sub New()
    End Sub

    Public Sub New(ByVal Table As String)
        mvarTableName = Table
    End Sub

    Public Property DBWork() As SqlConnection
        Get
            Return mvarDBWork
        End Get
        Set(ByVal Value As SqlConnection)
            mvarDBWork = Value
        End Set
    End Property

    Public Property ACCWork() As OleDb.OleDbConnection
        Get
            Return mvarACCWork
        End Get
        Set(ByVal Value As OleDb.OleDbConnection)
            mvarACCWork = Value
        End Set
    End Property

    Public Property TableName() As String
        Get
            Return mvarTableName
        End Get
        Set(ByVal Value As String)
            mvarTableName = Value
        End Set
    End Property

    Public Property DataIOMethod() As BNHDatabeseIOMethod
        Get
            Return mvarDataIOMethod
        End Get
        Set(ByVal Value As BNHDatabeseIOMethod)
            mvarDataIOMethod = Value
        End Set
    End Property

    Public Property Title() As String
        Get
            Return mvarTitle
        End Get
        Set(ByVal Value As String)
            mvarTitle = Value
        End Set
    End Property

    Public Property ReportFileName() As String
        Get
            Return mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property

    Public Property IsReadOnly() As Boolean
        Get
            Return mvarIsReadOnly
        End Get
        Set(ByVal Value As Boolean)
            mvarIsReadOnly = Value
        End Set
    End Property

    ''' <summary>Runs the command and reads every row of its result into an array of the row's values.</summary>
    Protected Shared Function ReadRows(ByVal cmd As Common.DbCommand) As List(Of Object())
        Dim rows As New List(Of Object())
        Using reader = cmd.ExecuteReader()
            While reader.Read()
                Dim values(reader.FieldCount - 1) As Object
                reader.GetValues(values)
                rows.Add(values)
            End While
        End Using
        Return rows
    End Function

    ''' <summary>The stored procedure TableName &amp; Suffix on DBWork.</summary>
    Protected Function Procedure(ByVal Suffix As String) As SqlCommand
        Dim cmd As New SqlCommand(TableName & Suffix, DBWork)
        cmd.CommandType = CommandType.StoredProcedure
        Return cmd
    End Function

    ''' <summary>
    ''' Stores a record: TableName_Insert when ID is 0 (the new ID comes back into ID from the output
    ''' @mvarID), else TableName_Update; each value goes in as @mvar and its name (Nothing as NULL). An
    ''' error is shown and gives False.
    ''' </summary>
    Protected Function SaveRecord(ByRef ID As Integer, ParamArray Values As (Name As String, Value As Object)()) As Boolean
        Try
            Dim cmd = Procedure(If(ID = 0, "_Insert", "_Update"))
            cmd.Parameters.AddWithValue("@mvarID", ID).Direction = If(ID = 0, ParameterDirection.Output, ParameterDirection.Input)
            For Each v In Values
                cmd.Parameters.AddWithValue("@mvar" & v.Name, If(v.Value, DBNull.Value))
            Next
            cmd.ExecuteNonQuery()
            ID = cmd.Parameters("@mvarID").Value
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>The row of TableName_Load for ID, or Nothing when there is none.</summary>
    Protected Function LoadRecord(ByVal ID As Integer) As Object()
        Dim cmd = Procedure("_Load")
        cmd.Parameters.AddWithValue("@mvarID", ID)
        Return ReadRows(cmd).FirstOrDefault()
    End Function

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
