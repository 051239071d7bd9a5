' A dialog for entering or editing BLHAccTaiKhoanGiamTru objects, with the thread UI culture set
' before the controls are built. The caller sets Col, mObject, InputData and IsSaveInput before
' showing it. In edit mode, OK closes the dialog with the object in mObject. In input mode, each
' OK copies the collection's settings onto the object, optionally saves it and adds it to Col. It
' then puts a fresh object in place and keeps the form open for the next entry.
Imports BLData60.BLHTableAccountant
Imports PRINOVO.BSNguoiDung
Imports SOLVIZADefine05.ZENLETECDefineApps
Friend Class frmTaiKhoanGiamTru
	Inherits System.Windows.Forms.Form
    Sub New()
        MyBase.New()
        ' The registry supplies the culture name here; the second constructor takes it from the
        ' caller instead.
        sPreferredUICulture = ReadRegistryKeyLangauge()
        Try
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sPreferredUICulture)
        Catch
            ' An invalid or null culture name lands here, and the invariant culture is used
            ' without user overrides.
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("", False)
        End Try
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call 

    End Sub
    ''' <summary>
    ''' sUI is only read, so passing it ByRef never changes the caller's string.
    ''' </summary>
    Sub New(ByRef sUI As String)
        MyBase.New()
        sPreferredUICulture = sUI
        Try
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sPreferredUICulture)
        Catch
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("", False)
        End Try
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call 

    End Sub
	''' <summary>
	''' In input mode this collection receives each accepted entry and supplies the database and
	''' table settings.
	''' </summary>
	Private mvarCol As BLHColAccTaiKhoanGiamTru
	Private mvarInputData As Boolean
	''' <summary>
	''' Must be set before OK is clicked or the combo changes, since both dereference it.
	''' </summary>
	Private mvarObjCurrent As BLHAccTaiKhoanGiamTru
	Private mvarIsSaveInput As Boolean
	Private sPreferredUICulture As String

    Public Property IsSaveInput() As Boolean
        Get
            IsSaveInput = mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property
    Public Property mObject() As BLHAccTaiKhoanGiamTru
        Get
            mObject = mvarObjCurrent
        End Get
        Set(ByVal Value As BLHAccTaiKhoanGiamTru)
            mvarObjCurrent = Value
        End Set
    End Property
	''' <summary>
	''' The first check in cmdOk_Click; as written it accepts every input.
	''' </summary>
	Private Function CheckValid() As Boolean
		Dim bReturn As Boolean = True
		Return bReturn
	End Function
	Public Property Col() As BLHColAccTaiKhoanGiamTru
		Get
			Col = mvarCol
		End Get
		Set(ByVal Value As BLHColAccTaiKhoanGiamTru)
			mvarCol = Value
		End Set
	End Property

	Public Property InputData() As Boolean
		Get
			InputData = mvarInputData
		End Get
		Set(ByVal Value As Boolean)
			mvarInputData = Value
		End Set
	End Property

	Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
		If CheckValid = False Then Exit Sub
		Call mvarObjCurrent.TakeObject()
		If mvarInputData Then
			' The settings are copied before Save, so the save goes to the collection's table.
			mvarObjCurrent.DBWork = mvarCol.DBWork
			mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
			mvarObjCurrent.TableName = mvarCol.TableName
			mvarObjCurrent.Title = mvarCol.Title
			mvarObjCurrent.ReportFileName = mvarCol.ReportFileName
            If mvarIsSaveInput = True Then
                ' If saving fails, nothing is added and the form stays as it was, with OK still
                ' enabled.
                If Not mvarObjCurrent.Save() Then Exit Sub
            End If
            Call mvarCol.Add(mvarObjCurrent)
            ' The new object is created after Add, so the entry just added is never overwritten.
            ' It copies the collection's settings so every entry targets the same table.
            ' The next account is entered by the same user.
            mvarObjCurrent = New BLHAccTaiKhoanGiamTru(mvarCol.TableName) With {.NguoiDung = mvarObjCurrent.NguoiDung}
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.ACCWork = mvarCol.ACCWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName

            Call mvarObjCurrent.SetControlToObject(Me)
            Call mvarObjCurrent.ShowObject()

            ' After an add, only a combo change re-enables OK. Cancel stays disabled here, which
            ' leaves cmdNone to close the dialog.
            Me.cmdOk.Enabled = False
            Me.cmdCancel.Enabled = False
        Else
            ' Setting DialogResult closes the modal form, and the caller reads the edited object
            ' through mObject.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        ' In input mode this ends the series with OK, even if nothing was added.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' OK starts disabled and is enabled by a change in cboNguoiDung or in a text box.
    ''' </summary>
    Private Sub frmTaiKhoanGiamTru_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.cmdOk.NotifyDefault(True)
        Me.cmdOk.Enabled = False

        ' In input mode, cmdNone is shown as the way to finish entering.
        If mvarInputData Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False
            ' OK takes Cancel's place before Cancel moves into the hidden cmdNone's place, closing
            ' the gap.
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If
    End Sub
    Friend Function SetStatusControls() As Boolean
        Try
            ' Returns True without changing any control.
            SetStatusControls = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
	Public Function PrepareControls() As Boolean
        Try
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Sub Combo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboNguoiDung.SelectedIndexChanged
        Try
            Select Case True
                Case sender Is Me.cboNguoiDung
                    mvarObjCurrent.NguoiDung = Me.cboNguoiDung.SelectedItem
            End Select
            ' Any index change enables OK, including one made in code while the list is filled.
            Me.cmdOk.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
