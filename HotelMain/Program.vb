Imports System.Data.SqlClient
Imports BLData60.BNHEnumData

''' <summary>
''' The program's start: reads BHM05.INI beside the executable, opens the SQL Server connection,
''' logs the user in and shows the main window.
''' </summary>
Public Module Program
    Public DBWork As SqlConnection
    Public Const DataIO As BNHDatabeseIOMethod = BNHDatabeseIOMethod.SQLServer
    Public UserLogin As PRINOVO.BSNguoiDung
    ''' <summary>The access time of UserLogin, written at log-in and completed at log-out.</summary>
    Public Access As PRINOVO.BSThoiGianTruyNhap

    ''' <summary>Opens the connection that BHM05.INI names; Nothing when the file cannot be read.</summary>
    Public Function OpenDatabase(ByVal Ini As SyviVex.BLHotelINI) As SqlConnection
        If Not Ini.Load() Then Return Nothing
        Dim cs As New SqlConnectionStringBuilder With {.DataSource = Ini.ServerName, .InitialCatalog = Ini.DatabaseName,
                                                       .UserID = Ini.DEF_UserName, .Password = Ini.DEF_PassWord}
        Dim conn As New SqlConnection(cs.ConnectionString)
        conn.Open()
        Return conn
    End Function

    <STAThread>
    Public Sub Main()
        Application.EnableVisualStyles()
        Try
            DBWork = OpenDatabase(New SyviVex.BLHotelINI)
        Catch ex As SqlException
            MessageBox.Show(ex.Message, "BHM05.INI", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try
        If DBWork Is Nothing Then
            MessageBox.Show("BHM05.INI cannot be read.", "BHM05.INI", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        UserLogin = New PRINOVO.BSNguoiDung With {.DBWork = DBWork, .DataIOMethod = DataIO}
        If Not UserLogin.LogIn() Then Return
        RecordAccess(True)
        Application.Run(New frmMain)
        RecordAccess(False)
    End Sub

    ''' <summary>Stores UserLogin's log-in (a new access time) or its log-out, at the server's time.</summary>
    Public Sub RecordAccess(ByVal bLogIn As Boolean)
        Dim mDate As Date
        BSHotelSercurity.BSHSubFunctions.GetServeDate(mDate, DBWork)
        If bLogIn Then
            Access = New PRINOVO.BSThoiGianTruyNhap("BS_DATA_ThoiGianTruyNhap") With {.DBWork = DBWork, .DataIOMethod = DataIO, .UserName = UserLogin, .LogIn = mDate}
        Else
            Access.LogOut = mDate
        End If
        Access.Save()
    End Sub
End Module
