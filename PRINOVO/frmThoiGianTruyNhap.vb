''' <summary>
''' Dialog that adds or shows access-time records: it holds one current record in mObject and adds
''' each finished record to the Col collection. The caller sets Col, mObject, InputData and
''' IsSaveInput before showing the form. It then calls PrepareControls once mObject has its DBWork
''' and DataIOMethod, because the user combo is filled from them. OK stays disabled until a user is
''' picked in that combo. In input mode each OK validates the login and logout texts, copies the
''' controls into the record, optionally saves it, adds it to Col and swaps in a blank record for
''' the next entry; otherwise OK only closes the dialog.
''' </summary>
Friend Class frmThoiGianTruyNhap
    Inherits System.Windows.Forms.Form
    Private mvarCol As BSColThoiGianTruyNhap     ' General property
    Private mvarIsSaveInput As Boolean   '--- local copy
    Private mvarObjCurrent As BSThoiGianTruyNhap   '--- local copy
    Public Property IsSaveInput() As Boolean
        Get
            IsSaveInput = mvarIsSaveInput
        End Get
        Set(ByVal value As Boolean)
            mvarIsSaveInput = value
        End Set
    End Property
    Public Property mObject() As BSThoiGianTruyNhap
        Get
            mObject = mvarObjCurrent
        End Get
        Set(ByVal value As BSThoiGianTruyNhap)
            mvarObjCurrent = value
        End Set
    End Property
    ''' <summary>
    ''' Only checks that a non-empty login or logout text converts with CDate, so an empty field
    ''' passes. The first field that fails sets the message, jumps to the shared handler, shows it
    ''' under Col's title and returns False, so Col must already be set when OK is pressed.
    ''' </summary>
    Private Function CheckValid() As Boolean
        Dim strErrorMssg As String
        Try
            If txtLogIn.Text.Trim <> "" Then
                Dim dtLogIn As Date = CDate(txtLogIn.Text.Trim)
            End If
        Catch ex As Exception
            strErrorMssg = "LogIn sai"
            GoTo ERROR_HANDLER
        End Try
        Try
            If txtLogOut.Text.Trim <> "" Then
                Dim dtLogOut As Date = CDate(txtLogOut.Text.Trim)
            End If
        Catch ex As Exception
            strErrorMssg = "LogOut sai"
            GoTo ERROR_HANDLER
        End Try

        ' Reached only when both fields parse; the label below is entered only through GoTo.
        Return True
ERROR_HANDLER:
        MessageBox.Show(strErrorMssg, Col.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return False
    End Function
    Property Col() As BSColThoiGianTruyNhap
        Get
            Col = mvarCol
        End Get
        Set(ByVal value As BSColThoiGianTruyNhap)
            mvarCol = value
        End Set
    End Property     ' General property
    Private mvarInputData As Boolean
    Property InputData() As Boolean
        Get
            InputData = mvarInputData
        End Get
        Set(ByVal value As Boolean)
            mvarInputData = value
        End Set
    End Property

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If Not CheckValid() Then Exit Sub
        ' Get textbox text to the object
        mvarObjCurrent.TakeObject()
        ' In input mode the record first takes Col's data settings. It is saved only when
        ' IsSaveInput is set, and a failed save leaves the form unchanged with nothing added to
        ' Col.
        If mvarInputData Then
            ' Add this record and reset textbox, enable cmdOK and cmdCancel button
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.ReportFileName = mvarCol.ReportFileName

            If mvarIsSaveInput AndAlso Not mvarObjCurrent.Save() Then Exit Sub
            mvarCol.Add(mvarObjCurrent)

            ' Reset control
            mvarObjCurrent = New BSThoiGianTruyNhap(mvarCol.TableName)
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.ACCWork = mvarCol.ACCWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.SetControlToObject(Me)   ' user defined function
            mvarObjCurrent.ShowObject()     ' user defined function
            ' OK and Cancel stay disabled until a new user is chosen in the combo, which
            ' re-enables only OK; entry then ends through cmdNone.
            cmdOk.Enabled = False
            cmdCancel.Enabled = False
            Exit Sub
        End If
        ' Outside input mode OK only closes the dialog, and nothing is saved or added to Col here.
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        ' Closes with OK without reading the controls, so in input mode it ends entry and keeps
        ' the records already added to Col.
        DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmThoiGianTruyNhap_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cmdOk.NotifyDefault(True)   ' Make OK button is default command
        ' OK waits for a user selection, which Combo_SelectedIndexChanged enables.
        cmdOk.Enabled = False
        If mvarInputData Then
            cmdNone.Enabled = True : cmdNone.Visible = True
        Else
            ' View data mode
            cmdNone.Enabled = False : cmdNone.Visible = False
            ' With cmdNone hidden, OK and Cancel each move one slot right into the freed places:
            ' OK from 285 to 369, Cancel from 369 to 453.
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If
    End Sub

    Function PrepareControls() As Boolean
        Try
            ' The data settings come from mvarObjCurrent, so mObject must be set first. Any
            ' failure is shown to the user and the function returns its default False.
            Dim mColNguoiDung As New BSColNguoiDung With {.DBWork = mvarObjCurrent.DBWork, .DataIOMethod = mvarObjCurrent.DataIOMethod}
            mColNguoiDung.LoadAll()
            mColNguoiDung.ShowToComboBox(cboUserName)

            PrepareControls = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Sub Combo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboUserName.SelectedIndexChanged
        Try
            ' Select Case on the Boolean test matches only when the event came from cboUserName,
            ' while OK is enabled after it either way.
            Select Case sender Is Me.cboUserName
                Case True
                    mvarObjCurrent.UserName = CType(cboUserName.SelectedItem, BSNguoiDung)
            End Select
            cmdOk.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
