Imports PRINOVO

''' <summary>
''' One traced change of a value (table BS_DATA_TheoDoiGiaTri): its date, the old and the new value,
''' a type flag, a status, the user and the time it was entered. The empty date is 1/1/1900.
''' </summary>
Public Class BSTheoDoiGiaTri
    Inherits BLData60.BNHBaseDataClass
    Public Property ID As Integer
    Public Property NgayThang As Date = #1/1/1900#
    Public Property OldValue As Double
    Public Property NewValue As Double
    Public Property FlagType As Integer
    Public Property Status As Integer
    Public Property NguoiDung As New BSNguoiDung
    Public Property TGTN As Date = #1/1/1900#

    Public Sub New()
        TableName = "BS_DATA_TheoDoiGiaTri"
    End Sub

    Public Sub New(ByVal Table As String)
        TableName = Table
    End Sub

    ''' <summary>Shows this record in frmTheoDoiGiaTri; on OK the form has taken its values into it.</summary>
    Public Function Show(Optional ByRef frmCaption As String = "") As Boolean
        Dim frm As New frmTheoDoiGiaTri
        With frm
            If Trim(frmCaption) <> "" Then .Text = frmCaption
            .mObject = Me
            .PrepareControls()
            ShowObject(frm)
            Show = (.ShowDialog() = DialogResult.OK)
        End With
        frm.Dispose()
    End Function

    ''' <summary>Writes the fields into the form's boxes (blank for the empty date); the user is the combo's one item.</summary>
    Friend Function ShowObject(ByVal frm As frmTheoDoiGiaTri) As Boolean
        With frm
            .txtNgayThang.Text = If(NgayThang = #1/1/1900#, "", NgayThang.ToString)
            .txtOldValue.Text = OldValue.ToString
            .txtNewValue.Text = NewValue.ToString
            .txtFlagType.Text = FlagType.ToString
            .txtStatus.Text = Status.ToString
            .txtTGTN.Text = If(TGTN = #1/1/1900#, "", TGTN.ToString)
            .cboNguoiDung.Items.Clear()
            If NguoiDung.ID <> 0 Then .cboNguoiDung.SelectedIndex = .cboNguoiDung.Items.Add(NguoiDung)
        End With
        Return True
    End Function

    ''' <summary>Inserts the record (output @mvarID) or updates it.</summary>
    Public Overrides Function Save() As Boolean
        Return SaveRecord(ID, ("NgayThang", NgayThang), ("OldValue", OldValue), ("NewValue", NewValue), ("FlagType", FlagType),
                        ("Status", Status), ("NguoiDung", NguoiDung.ID), ("TGTN", TGTN))
    End Function

    ''' <summary>Loads the record of ID (rows: ID, date, old, new, flag, status, user ID, time of entry) and its user.</summary>
    Public Overrides Function Load() As Boolean
        Dim row = LoadRecord(ID)
        If row IsNot Nothing Then
            NgayThang = row(1) : OldValue = row(2) : NewValue = row(3)
            FlagType = row(4) : Status = row(5) : NguoiDung.ID = row(6) : TGTN = row(7)
        End If
        NguoiDung.DBWork = DBWork
        Return NguoiDung.Load()
    End Function
End Class
