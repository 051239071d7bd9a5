Imports System.Data.SqlClient

''' <summary>
''' One shift (table BS_DATA_TraceShift): its code and date, the user (ID and log-in name) who opened
''' it, open and close times, status, flag, who closed it and a note. The empty date is 1/1/1900.
''' </summary>
Public Class BS_DATA_TraceShift
    Inherits BLData60.BNHBaseDataClass

    Public Enum TypeStatus
        Opened = 0
    End Enum

    Public Property ID As Integer
    Public Property ShiftCode As String = ""
    Public Property NgayThang As Date = #1/1/1900#
    Public Property UserName As Integer
    Public Property UserNameLogin As String = ""
    Public Property OpenTime As Date = #1/1/1900#
    Public Property CloseTime As Date = #1/1/1900#
    Public Property Status As TypeStatus
    Public Property FlagType As Integer
    Public Property CloseBy As String = ""
    Public Property GhiChu As String = ""

    Public Sub New()
        TableName = "BS_DATA_TraceShift"
    End Sub

    Public Sub New(ByVal Table As String)
        TableName = Table
    End Sub

    ''' <summary>Shows this shift in BS_DATA_TraceShift_FRM; on OK the form has taken its values into it.</summary>
    Public Function Show(Optional ByRef frmCaption As String = "") As Boolean
        Dim frm As New BS_DATA_TraceShift_FRM
        With frm
            If Trim(frmCaption) <> "" Then .Text = frmCaption
            .mObject = Me
            .PrepareControls()
            .ShowObject()
            Show = (.ShowDialog() = DialogResult.OK)
        End With
        frm.Dispose()
    End Function

    ''' <summary>Inserts the shift (output @mvarID) or updates it.</summary>
    Public Overrides Function Save() As Boolean
        Dim cmd As New SqlCommand(TableName & If(ID = 0, "_Insert", "_Update"), DBWork)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.AddWithValue("@mvarID", ID).Direction = If(ID = 0, ParameterDirection.Output, ParameterDirection.Input)
        cmd.Parameters.AddWithValue("@mvarShiftCode", ShiftCode)
        cmd.Parameters.AddWithValue("@mvarNgayThang", NgayThang)
        cmd.Parameters.AddWithValue("@mvarUserName", UserName)
        cmd.Parameters.AddWithValue("@mvarUserNameLogin", UserNameLogin)
        cmd.Parameters.AddWithValue("@mvarOpenTime", OpenTime)
        cmd.Parameters.AddWithValue("@mvarCloseTime", CloseTime)
        cmd.Parameters.AddWithValue("@mvarStatus", CInt(Status))
        cmd.Parameters.AddWithValue("@mvarFlagType", FlagType)
        cmd.Parameters.AddWithValue("@mvarCloseBy", CloseBy)
        cmd.Parameters.AddWithValue("@mvarGhiChu", GhiChu)
        cmd.ExecuteNonQuery()
        ID = cmd.Parameters("@mvarID").Value
        Return True
    End Function

    ''' <summary>Loads the shift of ID (rows: ID and the fields in the order above).</summary>
    Public Overrides Function Load() As Boolean
        Dim cmd As New SqlCommand(TableName & "_Load", DBWork)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.AddWithValue("@mvarID", ID)
        For Each row In ReadRows(cmd)
            ShiftCode = row(1) : NgayThang = row(2) : UserName = row(3) : UserNameLogin = row(4) : OpenTime = row(5)
            CloseTime = row(6) : Status = row(7) : FlagType = row(8) : CloseBy = row(9) : GhiChu = row(10)
        Next
        Return True
    End Function
End Class
