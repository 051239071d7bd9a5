Option Strict Off
Imports System.Data.SqlClient
Public Class BHMSubFunctions
    Private Const Title As String = "System Options"
    Public Shared Function GetLastesExchangeRate(ByRef Value As Double, ByRef SQLOpen As SqlClient.SqlConnection, ByRef IDCurrency1 As Integer, ByRef IDCurrency2 As Integer) As Boolean
        Try
            Dim cmd As New System.Data.SqlClient.SqlCommand
            ' load info LoadExchange
            Dim sp_name As String = "DATA_CHTheoDoiTyGia_LoadLastes"
            cmd.CommandText = sp_name
            cmd.Connection = SQLOpen
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue("@mvarCurrency1", IDCurrency1)
            cmd.Parameters.AddWithValue("@mvarCurrency2", IDCurrency2)

            ' SQLOpen must already be open, or ExecuteReader throws and the catch below handles
            ' it. The one row is the pair's latest rate; with none, Value is left as it was.
            Dim rd As SqlClient.SqlDataReader = cmd.ExecuteReader()
            If rd.Read() Then Value = rd.GetValue(0)
            rd.Close()
            GetLastesExchangeRate = True

        Catch ex As Exception
            ' After the message, the function returns the Boolean default False, so callers see
            ' failure.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
End Class
