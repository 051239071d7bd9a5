''' <summary>
''' The dialog for one key card record, as the sibling dialogs: in input mode each OK saves the record
''' (when IsSaveInput), adds it to Col and clears the form for the next; Done closes. Otherwise OK closes.
''' </summary>
Friend Class DATA_FOLogKeyCard_FRM
    Inherits System.Windows.Forms.Form
    Public Property mObject As DATA_FOLogKeyCard_CLS
    Public Property Col As DATA_FOLogKeyCard_COLL
    Public Property InputData As Boolean
    Public Property IsSaveInput As Boolean
    Public Property UserLogin As PRINOVO.BSNguoiDung
    ''' <summary>
    ''' Boxes maps a field name to its text box and holds every field of the constructor's list
    ''' except Parent and NguoiDung, which use the two combos. ShowObject, CheckValid and TakeObject
    ''' look boxes up by these names, so a name missing here throws KeyNotFoundException.
    ''' </summary>
    Private ReadOnly Boxes As New Dictionary(Of String, TextBox)
    ''' <summary>
    ''' ShowObject and TakeObject treat this combo's selected index as the record's Parent value,
    ''' and its items are the LockStatus names, so the list must stay in that enum's order.
    ''' </summary>
    Private ReadOnly cboParent As New ComboBox With {.Name = "cboParent", .DropDownStyle = ComboBoxStyle.DropDownList}
    Private ReadOnly cboNguoiDung As New ComboBox With {.Name = "cboNguoiDung", .DropDownStyle = ComboBoxStyle.DropDownList}
    Private WithEvents cmdOk As New Button With {.Name = "cmdOk", .Text = "&Nhận"}
    Private WithEvents cmdCancel As New Button With {.Name = "cmdCancel", .Text = "&Bỏ qua"}
    Private WithEvents cmdNone As New Button With {.Name = "cmdNone", .Text = "&Dừng"}

    Public Sub New()
        Text = "Key card"
        FormBorderStyle = FormBorderStyle.FixedDialog
        ClientSize = New Size(600, 310)
        ' Each tuple is a field name and its label caption; the order of the list sets where each
        ' field sits on the form.
        Dim fields = {("SoPhong", "Phòng"), ("GuestName", "Khách"), ("CardNo", "Số thẻ"), ("RoomPass", "Mã phòng"), ("DateIn", "Ngày đến"),
                      ("DateOut", "Ngày đi"), ("Parent", "Trạng thái khóa"), ("InHouse", "InHouse"), ("IsCopyKey", "Thẻ sao"), ("IsValid", "Hợp lệ"),
                      ("FOServer", "Máy FO"), ("UserName", "Tên người dùng"), ("NguoiDung", "Người dùng"), ("CapDo", "Cấp độ"), ("GhiChu", "Ghi chú")}
        For i = 0 To fields.Length - 1
            ' Eight fields go in each column, with columns 295 px apart and rows 32 px apart. For
            ' i = 10, x = 10 + 295 * 1 = 305 and y = 10 + 32 * 2 = 74, so with 15 fields the
            ' second column holds seven.
            Dim x = 10 + 295 * (i \ 8), y = 10 + 32 * (i Mod 8)
            Controls.Add(New Label With {.Text = fields(i).Item2, .Bounds = New Rectangle(x, y + 3, 110, 20)})
            ' Parent and NguoiDung reuse the two combos declared above; every other field gets a
            ' new TextBox, which is also registered in Boxes.
            Dim input As Control = If(fields(i).Item1 = "Parent", cboParent, If(fields(i).Item1 = "NguoiDung", cboNguoiDung, Nothing))
            If input Is Nothing Then
                input = New TextBox With {.Name = "txt" & fields(i).Item1}
                Boxes(fields(i).Item1) = input
            End If
            input.Bounds = New Rectangle(x + 115, y, 165, 23)
            Controls.Add(input)
        Next
        ' Enum.GetNames returns the names ordered by their underlying values, which keeps index
        ' and Parent value in step.
        cboParent.Items.AddRange([Enum].GetNames(GetType(DATA_FOLogKeyCard_CLS.LockStatus)))
        For Each b In {(cmdOk, 330), (cmdCancel, 415), (cmdNone, 500)}
            b.Item1.Bounds = New Rectangle(b.Item2, 270, 80, 25)
            Controls.Add(b.Item1)
        Next
        ' Pressing Enter clicks OK, which runs the same validation as a mouse click.
        AcceptButton = cmdOk
    End Sub

    ''' <summary>Fills the user combo from the users in the database.</summary>
    Public Function PrepareControls() As Boolean
        ' The user list uses the record's connection and IO mode, so mObject must be set before
        ' PrepareControls runs; both Ctrl entry points set it in the initializer.
        Dim mColNguoiDung As New PRINOVO.BSColNguoiDung With {.DBWork = mObject.DBWork, .DataIOMethod = mObject.DataIOMethod}
        mColNguoiDung.LoadAll()
        mColNguoiDung.ShowToComboBox(cboNguoiDung)
        Return True
    End Function

    ''' <summary>Writes the record into the form; an empty date is shown blank.</summary>
    Public Function ShowObject() As Boolean
        With mObject
            ' CObj on the first value makes the tuples (String, Object), so strings, numbers and
            ' dates fit one array.
            For Each f In {("SoPhong", CObj(.SoPhong)), ("GuestName", .GuestName), ("CardNo", .CardNo), ("RoomPass", .RoomPass), ("DateIn", .DateIn),
                           ("DateOut", .DateOut), ("InHouse", .InHouse), ("IsCopyKey", .IsCopyKey), ("IsValid", .IsValid), ("FOServer", .FOServer),
                           ("UserName", .UserName), ("CapDo", .CapDo), ("GhiChu", .GhiChu)}
                ' A date equal to Date.MinValue shows blank, Nothing shows "", and every other
                ' value goes through CStr.
                Boxes(f.Item1).Text = If(TypeOf f.Item2 Is Date AndAlso f.Item2 = Date.MinValue, "", CStr(If(f.Item2, "")))
            Next
            cboParent.SelectedIndex = .Parent
            ' FindStringExact returns -1 when no user name matches, and an index of -1 leaves the
            ' combo with no selection.
            cboNguoiDung.SelectedIndex = cboNguoiDung.FindStringExact(.NguoiDung.UserName)
        End With
        Return True
    End Function

    ''' <summary>The two dates must be blank or dates.</summary>
    Private Function CheckValid() As Boolean
        ' Only the two dates are checked; number boxes go through Val in TakeObject, which reads
        ' the leading digits, so "12abc" gives 12 and "abc" gives 0.
        For Each field In {"DateIn", "DateOut"}
            If Boxes(field).Text.Trim <> "" AndAlso Not IsDate(Boxes(field).Text.Trim) Then
                MessageBox.Show(field & " sai", mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Boxes(field).Focus()
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>Takes the form's values (a blank number is 0, a blank date is empty); the time of entry is now.</summary>
    Private Sub TakeObject()
        ' Each box's text is trimmed before use, so spaces alone count as blank.
        Dim t = Function(field As String) Boxes(field).Text.Trim
        With mObject
            .SoPhong = t("SoPhong") : .GuestName = t("GuestName") : .CardNo = Val(t("CardNo")) : .RoomPass = t("RoomPass")
            .DateIn = If(t("DateIn") = "", Date.MinValue, CDate(t("DateIn"))) : .DateOut = If(t("DateOut") = "", Date.MinValue, CDate(t("DateOut")))
            ' Math.Max turns "no selection" (-1) into 0.
            .Parent = Math.Max(cboParent.SelectedIndex, 0) : .InHouse = Val(t("InHouse")) : .IsCopyKey = Val(t("IsCopyKey")) : .IsValid = Val(t("IsValid"))
            .FOServer = t("FOServer") : .UserName = t("UserName") : .CapDo = Val(t("CapDo")) : .GhiChu = t("GhiChu") : .TGTN = Date.Now
            ' With no user selected, the record keeps the user it already had.
            If cboNguoiDung.SelectedItem IsNot Nothing Then .NguoiDung = cboNguoiDung.SelectedItem
        End With
    End Sub

    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOk.Click
        ' CheckValid runs first, so the CDate calls in TakeObject only see blank boxes or text
        ' that IsDate accepted.
        If Not CheckValid() Then Exit Sub
        TakeObject()
        If InputData Then
            ' The record takes the collection's connection, IO mode, table and title, so Save
            ' writes where the collection reads.
            mObject.DBWork = Col.DBWork
            mObject.DataIOMethod = Col.DataIOMethod
            mObject.TableName = Col.TableName
            mObject.Title = Col.Title
            If IsSaveInput Then mObject.Save()
            ' Col.Add keys the record by its Count; when that key is already in the list, AddUnder
            ' shows the error and the record is not added.
            Col.Add(mObject)
            ' The next record keeps the same user, so a run of entries all carries the user last
            ' chosen.
            mObject = New DATA_FOLogKeyCard_CLS(Col.TableName) With {.DBWork = Col.DBWork, .ACCWork = Col.ACCWork, .DataIOMethod = Col.DataIOMethod,
                                                                    .Title = Col.Title, .NguoiDung = mObject.NguoiDung}
            ShowObject()
            Boxes("SoPhong").Select()
        Else
            ' Outside input mode, setting DialogResult closes the modal dialog and makes Ctrl.Show
            ' return True.
            DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub cmdNone_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNone.Click
        ' Done also returns OK, so InputData reports True; records already added to Col stay
        ' there.
        DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        ' Cancel leaves earlier entries of this session in Col, and any it already saved stay
        ' saved.
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub Form_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Ctrl sets InputData in the initializer, before ShowDialog raises Load, so the Done
        ' button shows only in input mode.
        cmdNone.Visible = InputData
    End Sub
End Class
