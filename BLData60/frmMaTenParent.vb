''' <summary>The input dialog of a code/name list: code, name and note; OK adds one, Done closes.</summary>
Friend Class frmMaTenParent
    Inherits System.Windows.Forms.Form
    Public txtMa As New TextBox
    Public txtTen As New TextBox
    Public txtGhiChu As New TextBox
    Public cmdOK As New Button With {.Text = "&Nhận"}
    ''' <summary>
    ''' Only this button has a DialogResult, so clicking it closes the dialog. cmdOK has none and
    ''' leaves the form open for the next entry.
    ''' </summary>
    Public cmdNone As New Button With {.Text = "&Dừng", .DialogResult = DialogResult.OK}

    Public Sub New()
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(360, 140)
        Dim captions As String() = {"Mã", "Tên", "Ghi chú"}
        Dim boxes As Control() = {txtMa, txtTen, txtGhiChu}
        ' Each row sits 30 pixels below the one before it. For the note row (i = 2), the label is
        ' at y 73 and the box at y 70.
        For i = 0 To 2
            Controls.Add(New Label With {.Text = captions(i), .Location = New Point(10, 13 + 30 * i), .AutoSize = True})
            boxes(i).SetBounds(80, 10 + 30 * i, 270, 23)
        Next
        cmdOK.SetBounds(184, 105, 80, 25)
        cmdNone.SetBounds(270, 105, 80, 25)
        Controls.AddRange(boxes)
        Controls.AddRange(New Control() {cmdOK, cmdNone})
        ' Enter clicks cmdOK, so each Enter submits one entry.
        AcceptButton = cmdOK
    End Sub
End Class
