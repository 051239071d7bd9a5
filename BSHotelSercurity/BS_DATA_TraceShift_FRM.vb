''' <summary>
''' Edits a single BS_DATA_TraceShift record in a Windows form, copying its fields into text boxes
''' with ShowObject and back with TakeObject. The caller supplies the record through mObject and,
''' for batch entry, a collection through Col with InputData set to True. On OK, CheckValid parses
''' the date boxes, TakeObject writes them to the record, and the form then either closes with
''' DialogResult.OK or, in input mode, optionally saves the record, adds it to the collection and
''' starts a new blank record in the same form. IsSaveInput decides whether Save runs before the
''' record is added.
''' </summary>
Class BS_DATA_TraceShift_FRM
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Record currently bound to the controls; in input mode it is replaced by a fresh record after
    ''' each accepted entry.
    ''' </summary>
    Private mvarObjCurrent As BS_DATA_TraceShift
    Private mvarIsSaveInput As Boolean
    Property IsSaveInput() As Boolean
        Get
            Return mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property
    Public Property mObject() As BS_DATA_TraceShift
        Get
            Return mvarObjCurrent
        End Get
        Set(ByVal Value As BS_DATA_TraceShift)
            mvarObjCurrent = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns False for a read-only record, or when IsReadOnly throws (for example with no record
    ''' set). Otherwise it tries to parse each non-blank date box with CDate, so blank boxes pass;
    ''' the first box that fails gets focus and its message is shown at TheEnd.
    ''' </summary>
    Private Function CheckValid() As Boolean
        Dim sMsg As String
        Dim tTime As Date
        Try
            If mvarObjCurrent.IsReadOnly Then
                MessageBox.Show("Object is Read Only!", mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return False
        End Try

        ' tTime only holds the parse result; a parse error jumps to the shared message instead of
        ' returning here.
        Try
            If txtNgayThang.Text.Trim <> "" Then tTime = CDate(txtNgayThang.Text.Trim)
        Catch ex As Exception
            sMsg = "Invalid " & " NgayThang!"
            txtNgayThang.Focus()
            GoTo TheEnd
        End Try

        Try
            If txtOpenTime.Text.Trim <> "" Then tTime = CDate(txtOpenTime.Text.Trim)
        Catch ex As Exception
            sMsg = "Invalid " & " OpenTime!"
            txtOpenTime.Focus()
            GoTo TheEnd
        End Try

        Try
            If txtCloseTime.Text.Trim <> "" Then tTime = CDate(txtCloseTime.Text.Trim)
        Catch ex As Exception
            sMsg = "Invalid " & " CloseTime!"
            txtCloseTime.Focus()
            GoTo TheEnd
        End Try

        Return True
TheEnd:
        MessageBox.Show(sMsg, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Return False
    End Function
    Private mvarCol As BS_DATA_TraceShift_COLL
    Public Property Col() As BS_DATA_TraceShift_COLL
        Get
            Return mvarCol
        End Get
        Set(ByVal Value As BS_DATA_TraceShift_COLL)
            mvarCol = Value
        End Set
    End Property
    Private mvarInputData As Boolean
    Public Property InputData() As Boolean
        Get
            Return mvarInputData
        End Get
        Set(ByVal Value As Boolean)
            mvarInputData = Value
        End Set
    End Property

    ''' <summary>
    ''' Turns OK on once any edited box holds non-blank text; nothing in this handler turns it off
    ''' again, so clearing the box leaves OK enabled.
    ''' </summary>
    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFlagType.TextChanged, txtCloseTime.TextChanged, txtOpenTime.TextChanged, txtNgayThang.TextChanged, txtGhiChu.TextChanged, txtCloseBy.TextChanged, txtUserNameLogin.TextChanged, txtShiftCode.TextChanged, txtUserName.TextChanged, txtStatus.TextChanged
        If mvarObjCurrent Is Nothing Then Return
        If mvarObjCurrent.IsReadOnly Then Return
        If sender.text.trim <> "" Then cmdOk.Enabled = True
    End Sub


    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFlagType.KeyDown, txtCloseTime.KeyDown, txtOpenTime.KeyDown, txtNgayThang.KeyDown, txtGhiChu.KeyDown, txtCloseBy.KeyDown, txtUserNameLogin.KeyDown, txtShiftCode.KeyDown, txtUserName.KeyDown, txtStatus.KeyDown
        ' Enter moves focus to the next control, as Tab would.
        If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFlagType.GotFocus, txtCloseTime.GotFocus, txtOpenTime.GotFocus, txtNgayThang.GotFocus, txtGhiChu.GotFocus, txtCloseBy.GotFocus, txtUserNameLogin.GotFocus, txtShiftCode.GotFocus, txtUserName.GotFocus, txtStatus.GotFocus
        If Not sender.ReadOnly Then
            sender.BackColor = Color.Yellow
        End If
    End Sub
    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFlagType.LostFocus, txtCloseTime.LostFocus, txtOpenTime.LostFocus, txtNgayThang.LostFocus, txtGhiChu.LostFocus, txtCloseBy.LostFocus, txtUserNameLogin.LostFocus, txtShiftCode.LostFocus, txtUserName.LostFocus, txtStatus.LostFocus
        If Not sender.ReadOnly Then
            sender.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Steps run in order: validation first so TakeObject never meets a bad date, then TakeObject,
    ''' which returns False after showing its own message if a conversion throws.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If Not CheckValid() Then Exit Sub

        If Not TakeObject() Then Exit Sub

        If mvarInputData Then
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.ReportFileName = mvarCol.ReportFileName

            ' The collection's settings are copied onto the record before Save so it is written
            ' with them. A failed save keeps the record in the form, out of the collection.
            If mvarIsSaveInput AndAlso Not mvarObjCurrent.Save() Then Exit Sub
            ' Reached when IsSaveInput is False, or when Save succeeded.
            mvarCol.Add(mvarObjCurrent)

            ' The replacement record takes TableName, DBWork, ACCWork, DataIOMethod and Title from
            ' the collection, so the next entry starts with the same settings and empty fields.
            mvarObjCurrent = New BS_DATA_TraceShift(mvarCol.TableName)
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.ACCWork = mvarCol.ACCWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName

            ShowObject()
            ' OK stays off until a box changes; Cancel stays off for the rest of the batch, which
            ' leaves cmdNone as the way to close.
            cmdOk.Enabled = False
            cmdCancel.Enabled = False
        Else
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' Closes with OK without validating or taking the boxes, ending batch entry after the records
    ''' already added.
    ''' </summary>
    Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub BS_DATA_TraceShift_FRM_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' OK starts disabled and is only enabled by typing in a box.
        cmdOk.NotifyDefault(True)
        cmdOk.Enabled = False
        If mvarInputData Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False
            ' With cmdNone hidden, OK moves to Cancel's spot and Cancel to cmdNone's spot, so no
            ' gap is left.
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If
    End Sub
    ''' <summary>
    ''' Only disables buttons for a read-only record. If an exception is caught, the function ends
    ''' without a Return and yields the default False.
    ''' </summary>
    Friend Function SetStatusControls() As Boolean

        Try
            If mvarObjCurrent.IsReadOnly Then
                cmdOk.Enabled = False
                cmdNone.Enabled = False
            End If

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
    End Function

    ''' <summary>
    ''' Keystrokes in txtStatus, txtUserName and txtFlagType that IsNumber rejects are marked
    ''' handled, so they never reach the box.
    ''' </summary>
    Private Sub Check_NumberData(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtStatus.KeyPress, txtUserName.KeyPress, txtFlagType.KeyPress
        If Not BLData60.BNHDataLibrary.IsNumber(e) Then
            e.Handled = True
        End If
    End Sub
    Friend Function ShowObject() As Boolean
        Try
            With mvarObjCurrent
                txtShiftCode.Text = .ShiftCode
                ' The date 1/1/1900 marks an empty date and is shown as the current time, so an
                ' unsaved blank record still shows a usable date.
                txtNgayThang.Text = IIf(.NgayThang <> CDate("#1/1/1900#"), .NgayThang, Date.Now)
                ' Zero is shown as "0"; other values are grouped with "###,###", so 12345 shows as
                ' "12,345".
                txtUserName.Text = IIf(.UserName <> 0, .UserName.ToString("###,###"), 0)
                txtUserNameLogin.Text = .UserNameLogin
                txtOpenTime.Text = IIf(.OpenTime <> CDate("#1/1/1900#"), .OpenTime, Date.Now)
                txtCloseTime.Text = IIf(.CloseTime <> CDate("#1/1/1900#"), .CloseTime, Date.Now)
                ' A record whose status is TypeStatus.Opened is shown as "0"; any other status is
                ' shown as its integer value with grouping.
                txtStatus.Text = IIf(.Status <> BS_DATA_TraceShift.TypeStatus.Opened, CType(.Status, Integer).ToString("###,###"), 0)
                txtFlagType.Text = IIf(.FlagType <> 0, .FlagType.ToString("###,###"), 0)
                txtCloseBy.Text = .CloseBy
                txtGhiChu.Text = .GhiChu
                ' Print is disabled when ID is 0; this method never enables it again.
                If .ID = 0 Then cmdPrint.Enabled = False
            End With

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mLib.sTitle, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Blank date boxes are stored as 1/1/1900, which ShowObject treats as empty. Blank numeric
    ''' boxes are stored as 0. On a failed conversion a message is shown and the default False is
    ''' returned; fields assigned before the failure keep their new values.
    ''' </summary>
    Friend Function TakeObject() As Boolean
        Try
            With mvarObjCurrent
                .ShiftCode = txtShiftCode.Text.Trim
                If txtNgayThang.Text.Trim <> "" Then .NgayThang = CDate(txtNgayThang.Text.Trim) Else .NgayThang = CDate("#1/1/1900#")
                .UserName = If(txtUserName.Text.Trim <> "", CInt(txtUserName.Text.Trim), 0)
                .UserNameLogin = txtUserNameLogin.Text.Trim
                If txtOpenTime.Text.Trim <> "" Then .OpenTime = CDate(txtOpenTime.Text.Trim) Else .OpenTime = CDate("#1/1/1900#")
                If txtCloseTime.Text.Trim <> "" Then .CloseTime = CDate(txtCloseTime.Text.Trim) Else .CloseTime = CDate("#1/1/1900#")
                .Status = If(txtStatus.Text.Trim <> "", CInt(txtStatus.Text.Trim), 0)
                .FlagType = If(txtFlagType.Text.Trim <> "", CInt(txtFlagType.Text.Trim), 0)
                .CloseBy = txtCloseBy.Text.Trim
                .GhiChu = txtGhiChu.Text.Trim
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
    End Function
    Public Function PrepareControls() As Boolean
        Try
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
    End Function

    ''' <summary>
    ''' Numeric boxes are reset to "0" and text and date boxes to empty, so TakeObject would later
    ''' store 0 and 1/1/1900 for them.
    ''' </summary>
    Protected Friend Function ResetControls() As Boolean
        Try
            txtShiftCode.Text = ""
            txtNgayThang.Text = ""
            txtUserName.Text = "0"
            txtUserNameLogin.Text = ""
            txtOpenTime.Text = ""
            txtCloseTime.Text = ""
            txtStatus.Text = "0"
            txtFlagType.Text = "0"
            txtCloseBy.Text = ""
            txtGhiChu.Text = ""
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return False
        End Try
    End Function
End Class
