' Edits one BSTheoDoiGiaTri record, held in mvarObjCurrent, against the BSColTheoDoiGiaTri
' collection held in Col. Callers set Col, mObject and InputData, and optionally UserLogin and
' IsSaveInput, before showing the form. On OK, CheckValid runs first and then TakeObject copies
' the text boxes into the record. In input mode the record then takes its settings from Col, is
' saved if IsSaveInput is set, is added to Col, and is replaced by a fresh record so the next
' entry can be typed without closing. Otherwise OK simply closes the dialog.
Imports PRINOVO

Friend Class frmTheoDoiGiaTri
    Inherits System.Windows.Forms.Form

    Private mvarCol As BSColTheoDoiGiaTri
    ''' <summary>
    ''' The record being edited; in input mode a new instance replaces it after each add, and
    ''' txt_KeyChange ignores edits while it is Nothing.
    ''' </summary>
    Private mvarObjCurrent As BSTheoDoiGiaTri
    ''' <summary>
    ''' When true, input-mode OK calls Save before adding to Col.
    ''' </summary>
    Private mvarIsSaveInput As Boolean

    Dim mvarColNguoiDung As BSColNguoiDung
    ''' <summary>
    ''' When set, this user is written into the record in input mode instead of Col.NguoiDung.
    ''' </summary>
    Dim mvarUserLogin As BSNguoiDung

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Property ColNguoiDung() As BSColNguoiDung
        Get
            ColNguoiDung = mvarColNguoiDung
        End Get
        Set(ByVal Value As BSColNguoiDung)
            mvarColNguoiDung = Value
        End Set
    End Property

    Public Property IsSaveInput() As Boolean
        Get
            IsSaveInput = mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property
    Public Property UserLogin() As BSNguoiDung
        Get
            UserLogin = mvarUserLogin
        End Get
        Set(ByVal Value As BSNguoiDung)
            mvarUserLogin = Value
        End Set
    End Property
    Public Property mObject() As BSTheoDoiGiaTri
        Get
            mObject = mvarObjCurrent
        End Get
        Set(ByVal Value As BSTheoDoiGiaTri)
            mvarObjCurrent = Value
        End Set
    End Property
    ''' <summary>
    ''' Rejects a read-only record and any non-empty date box that CDate cannot parse; empty date
    ''' boxes pass. For example, "abc" in txtNgayThang shows "NgayThang sai" under Col.Title and
    ''' returns False.
    ''' </summary>
    Private Function CheckValid() As Boolean
        Dim strError As String

        Try
            If mvarObjCurrent.IsReadOnly Then
                MessageBox.Show("Object is Read Only!", mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        Try
            If txtNgayThang.Text.Trim <> "" Then
                ' Parsed only to test the text; the value is discarded.
                Dim o As DateTime = CDate(txtNgayThang.Text.Trim)
            End If
        Catch ex As Exception
            strError = "NgayThang sai"
            GoTo TheEnd
        End Try

        Try
            If txtTGTN.Text.Trim <> "" Then
                Dim o As DateTime = CDate(txtTGTN.Text.Trim)
            End If
        Catch ex As Exception
            strError = "TGTN sai"
            GoTo TheEnd
        End Try

        Return True
' Both date failures arrive here with strError already set.
TheEnd:
        MessageBox.Show(strError, Col.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return False
    End Function
    Public Property Col() As BSColTheoDoiGiaTri
        Get
            Col = mvarCol
        End Get
        Set(ByVal Value As BSColTheoDoiGiaTri)
            mvarCol = Value
        End Set
    End Property

    ''' <summary>
    ''' True selects continuous input mode: OK adds the record to Col and keeps the form open, and
    ''' cmdNone is shown. False makes OK close the form with DialogResult.OK.
    ''' </summary>
    Public Property InputData() As Boolean
        Get
            InputData = mvarInputData
        End Get
        Set(ByVal Value As Boolean)
            mvarInputData = Value
        End Set
    End Property
    Private mvarInputData As Boolean

    ''' <summary>
    ''' Enables OK once the changed box holds non-blank text. Clearing a box never disables OK
    ''' again.
    ''' </summary>
    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNgayThang.TextChanged, txtNewValue.TextChanged, txtTGTN.TextChanged, txtOldValue.TextChanged, txtFlagType.TextChanged, txtStatus.TextChanged
        If mvarObjCurrent Is Nothing Then Exit Sub
        If mvarObjCurrent.IsReadOnly Then Exit Sub
        If sender.text.trim <> "" Then cmdOk.Enabled = True
    End Sub

    ''' <summary>
    ''' Enter is turned into a Tab keystroke, so focus moves to the next control in tab order.
    ''' </summary>
    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNgayThang.KeyDown, txtNewValue.KeyDown, txtTGTN.KeyDown, txtOldValue.KeyDown, txtFlagType.KeyDown, txtStatus.KeyDown
        ' Trap Enter key
        If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub

    ''' <summary>
    ''' sender is used late-bound; read-only boxes keep their colour.
    ''' </summary>
    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNgayThang.GotFocus, txtNewValue.GotFocus, txtTGTN.GotFocus, txtOldValue.GotFocus, txtFlagType.GotFocus, txtStatus.GotFocus
        ' Hilight when got focus
        If Not sender.ReadOnly Then sender.BackColor = Color.Yellow
    End Sub

    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNgayThang.LostFocus, txtNewValue.LostFocus, txtTGTN.LostFocus, txtOldValue.LostFocus, txtFlagType.LostFocus, txtStatus.LostFocus
        ' UnHilight when lost focus
        If Not sender.ReadOnly Then sender.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' If validation or TakeObject fails, the handler stops and the form stays as it is.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOk.Click
        ' Validate before saving
        If Not CheckValid() Then Exit Sub

        If Not TakeObject() Then Exit Sub

        If mvarInputData Then
            ' Neu dang trong che do Input Data

            ' Update information
            mvarObjCurrent.DBWork = mvarCol.DBWork
            ' The record takes its data-access settings and title from Col, so Save and reports
            ' use the collection's configuration.
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.Title = mvarCol.Title

            ' Any user picked in cboNguoiDung is overwritten here by UserLogin or Col.NguoiDung.
            If mvarUserLogin Is Nothing Then
                mvarObjCurrent.NguoiDung = mvarCol.NguoiDung
            Else
                mvarObjCurrent.NguoiDung = mvarUserLogin
            End If

            mvarObjCurrent.ReportFileName = mvarCol.ReportFileName
            ' Save if needed
            If mvarIsSaveInput Then
                ' A failed save keeps the record in the form, out of Col.
                If Not mvarObjCurrent.Save() Then Exit Sub
            End If
            ' Add to collection
            mvarCol.Add(mvarObjCurrent)
            ' Create new object
            mvarObjCurrent = New BSTheoDoiGiaTri(mvarCol.TableName)
            ' Set DBWork, ACCWork
            mvarObjCurrent.DBWork = mvarCol.DBWork
            ' The fresh record gets ACCWork too; NguoiDung and ReportFileName are assigned only
            ' when it is later confirmed with OK.
            mvarObjCurrent.ACCWork = mvarCol.ACCWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName
            ' Show in Form
            mvarObjCurrent.ShowObject(Me)
            ' The next text change re-enables OK; Cancel stays disabled, leaving cmdNone to close
            ' the form.
            cmdOk.Enabled = False
            cmdCancel.Enabled = False
        Else
            ' In edit mode the record was already updated by TakeObject, and the caller reads it
            ' back through mObject.
            DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub cmdNone_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNone.Click
        ' Closes with OK without validating or taking the fields; records already added in input
        ' mode remain in Col.
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmTheoDoiGiaTri_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        cmdOk.NotifyDefault(True)
        ' OK starts disabled and is enabled only by an edit or a user selection.
        cmdOk.Enabled = False

        If mvarInputData Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False
            ' With cmdNone hidden, the buttons shift right: OK moves from x=285 to 369 and Cancel
            ' from 369 to 453.
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If
    End Sub
    ''' <summary>
    ''' Only disables buttons for a read-only record and never re-enables them. On an exception it
    ''' shows the message and returns the Boolean default, False.
    ''' </summary>
    Friend Function SetStatusControls() As Boolean
        Try
            If mvarObjCurrent.IsReadOnly Then
                cmdOk.Enabled = False
                cmdNone.Enabled = False
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Private Sub Check_NumberData(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOldValue.KeyPress, txtNewValue.KeyPress, txtFlagType.KeyPress, txtStatus.KeyPress
        ' Return if is number data
        If Not BLData60.BNHDataLibrary.IsNumber(e) Then
            ' Marking the key handled drops any character that IsNumber rejects.
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Empty numeric boxes become 0, and an empty date box stores "#1/1/1900#". TGTN is always set
    ''' to the current time, whatever txtTGTN holds. If a conversion throws (for example CDbl on
    ''' "1.2.3"), the message is shown and False is returned, while properties assigned before the
    ''' failure keep their new values.
    ''' </summary>
    Friend Function TakeObject() As Boolean
        Try
            If txtNgayThang.Text.Trim <> "" Then mvarObjCurrent.NgayThang = txtNgayThang.Text.Trim Else mvarObjCurrent.NgayThang = "#1/1/1900#"
            mvarObjCurrent.OldValue = If(txtOldValue.Text.Trim <> "", CDbl(txtOldValue.Text.Trim), 0)
            mvarObjCurrent.NewValue = If(txtNewValue.Text.Trim <> "", CDbl(txtNewValue.Text.Trim), 0)
            mvarObjCurrent.FlagType = If(txtFlagType.Text.Trim <> "", CInt(txtFlagType.Text.Trim), 0)
            mvarObjCurrent.Status = If(txtStatus.Text.Trim <> "", CInt(txtStatus.Text.Trim), 0)
            mvarObjCurrent.TGTN = DateTime.Now

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Function PrepareControls() As Boolean
        Try

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Writing "0" into the numeric boxes fires txt_KeyChange, so OK becomes enabled whenever a
    ''' non-read-only record is loaded.
    ''' </summary>
    Protected Friend Function ResetControls() As Boolean
        Try
            txtNgayThang.Text = ""
            txtOldValue.Text = "0"
            txtNewValue.Text = "0"
            txtFlagType.Text = "0"
            txtStatus.Text = "0"
            cboNguoiDung.Text = ""
            txtTGTN.Text = ""
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function


    Sub Combo_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboNguoiDung.SelectedIndexChanged
        Try
            Select Case True
                Case (sender Is cboNguoiDung)
                    ' SelectedItem is assigned late-bound to the record's NguoiDung.
                    mvarObjCurrent.NguoiDung = cboNguoiDung.SelectedItem
            End Select
            ' A user selection alone is enough to enable OK for an editable record.
            If Not mvarObjCurrent.IsReadOnly Then cmdOk.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
