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
        Return SaveRecord(ID, ("ShiftCode", ShiftCode), ("NgayThang", NgayThang), ("UserName", UserName), ("UserNameLogin", UserNameLogin),
                        ("OpenTime", OpenTime), ("CloseTime", CloseTime), ("Status", CInt(Status)), ("FlagType", FlagType),
                        ("CloseBy", CloseBy), ("GhiChu", GhiChu))
    End Function

    ''' <summary>Loads the shift of ID (rows: ID and the fields in the order above).</summary>
    Public Overrides Function Load() As Boolean
        Dim row = LoadRecord(ID)
        If row IsNot Nothing Then
            ShiftCode = row(1) : NgayThang = row(2) : UserName = row(3) : UserNameLogin = row(4) : OpenTime = row(5)
            CloseTime = row(6) : Status = row(7) : FlagType = row(8) : CloseBy = row(9) : GhiChu = row(10)
        End If
        Return True
    End Function
End Class
