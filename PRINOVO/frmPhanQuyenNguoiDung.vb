''' <summary>
''' A dialog for editing the rights held by users or groups. PrepareControls fills the combo from
''' ColNhom or ColNguoiDung, depending on IsNhom, and fills lvRightsAvaible from ColQuyen, so those
''' collections must be set before it runs. Picking an entry in the combo makes it mvarUserCurrent
''' and records it in mvarPicked. The add and remove handlers then change that owner's Rights
''' collection and lvQuyen together, and nothing is stored until OK. Outside input mode, OK saves
''' the rights of every picked owner. In input mode, OK instead stores mvarObjCurrent into Col and
''' prepares a fresh object.
''' </summary>
Public Class frmPhanQuyenNguoiDung
    Inherits System.Windows.Forms.Form
    Private mvarColQuyenDaCo As BLData60.BLColMaTenParent
    Public Property ColQuyenDaCo() As BLData60.BLColMaTenParent
        Get
            Return mvarColQuyenDaCo
        End Get
        Set(ByVal Value As BLData60.BLColMaTenParent)
            mvarColQuyenDaCo = Value
        End Set
    End Property

    Private mvarColNguoiDung As BSColNguoiDung
    Public Property ColNguoiDung() As BSColNguoiDung
        Get
            Return mvarColNguoiDung
        End Get
        Set(ByVal Value As BSColNguoiDung)
            mvarColNguoiDung = Value
        End Set
    End Property

    ''' <summary>Group mode: the combo lists ColNhom's groups and the rights are the groups' rights.</summary>
    Public Property IsNhom As Boolean
    Public Property ColNhom As BSColNhom
    Public Property UserLogin As BSNguoiDung
    ''' <summary>Every user or group picked in the combo; their rights are stored on OK.</summary>
    Private ReadOnly mvarPicked As New ArrayList

    Private mvarColQuyen As BLData60.BLColMaTenParent
    Public Property ColQuyen() As BLData60.BLColMaTenParent
        Get
            Return mvarColQuyen
        End Get
        Set(ByVal Value As BLData60.BLColMaTenParent)
            mvarColQuyen = Value
        End Set
    End Property

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Friend Enum TypaSetStatusControls As Integer
        DisableCboUserName = 1
    End Enum

#End Region

    ''' <summary>
    ''' When set, the input-mode OK saves mvarObjCurrent before adding it to Col; otherwise it is
    ''' only added.
    ''' </summary>
    Private mvarIsSaveInput As Boolean
    Public Property IsSaveInput() As Boolean
        Get
            IsSaveInput = mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property

    ''' <summary>
    ''' The record edited in input mode, replaced by a fresh one after each successful OK.
    ''' </summary>
    Private mvarObjCurrent As BSPhanQuyenNguoiDung
    Public Property mObject() As BSPhanQuyenNguoiDung
        Get
            mObject = mvarObjCurrent
        End Get
        Set(ByVal Value As BSPhanQuyenNguoiDung)
            mvarObjCurrent = Value
        End Set
    End Property

    Private Function CheckValid() As Boolean
        Return True
    End Function


    ''' <summary>
    ''' Receives each record accepted in input mode, and supplies the storage, table and title
    ''' settings copied onto new records.
    ''' </summary>
    Private mvarCol As BSColPhanQuyenNguoiDung
    Public Property Col() As BSColPhanQuyenNguoiDung
        Get
            Col = mvarCol
        End Get
        Set(ByVal Value As BSColPhanQuyenNguoiDung)
            mvarCol = Value
        End Set
    End Property

    ''' <summary>
    ''' Selects between the two OK behaviours and decides whether the None button is shown at load.
    ''' </summary>
    Private mvarInputData As Boolean
    Public Property InputData() As Boolean
        Get
            InputData = mvarInputData
        End Get
        Set(ByVal Value As Boolean)
            mvarInputData = Value
        End Set
    End Property

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If Not CheckValid() Then
            Exit Sub
        End If
        ' Input mode: the object takes its values first, then inherits the collection's settings
        ' before any save.
        If mvarInputData Then

            Call mvarObjCurrent.TakeObject()
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.ReportFileName = mvarCol.ReportFileName

            If mvarIsSaveInput Then
                ' A failed save exits here, so the record is not added to Col and the dialog stays
                ' open.
                If Not mvarObjCurrent.Save() Then Exit Sub
            End If

            Call mvarCol.Add(mvarObjCurrent)

            ' A fresh record with the collection's settings is bound to the form's controls and
            ' shown, ready for the next entry.
            mvarObjCurrent = New BSPhanQuyenNguoiDung(mvarCol.TableName)
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.ACCWork = mvarCol.ACCWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.SetControlToObject(Me)
            mvarObjCurrent.ShowObject()
            ' OK and Cancel stay disabled until something re-enables OK, such as a combo selection
            ' or an added or removed right.
            cmdOk.Enabled = False
            cmdCancel.Enabled = False
        Else
            ' Outside input mode the rights of every user or group picked are stored here.
            For Each mOwner As Object In mvarPicked
                ' Late bound: each picked owner's own Rights collection saves itself against that
                ' owner. Owners picked but left unchanged are saved too.
                mOwner.Rights.SaveByParent(mOwner)
            Next
            ' Setting DialogResult closes the modal dialog and reports OK to the caller.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If

    End Sub
    Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        ' Closes with OK, but unlike cmdOk it saves nothing from mvarPicked.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmPhanQuyenNguoiDung_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Draws OK as the default button, while it starts disabled until an owner is picked.
        cmdOk.NotifyDefault(True)
        cmdOk.Enabled = False

        If mvarInputData Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False
            ' With None hidden, OK moves into Cancel's place and Cancel into None's place, so the
            ' visible buttons leave no gap.
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If

    End Sub

    ''' <summary>
    ''' Button state follows the combo: AddAll and RemoveAll are enabled only while an owner is
    ''' selected, and Add and Remove also test their source list's selection.
    ''' </summary>
    Friend Function SetStatusControls() As Boolean
        Dim bRet As Boolean
        Try
            If cboNguoiDung.SelectedItem IsNot Nothing And lvRightsAvaible.SelectedItems IsNot Nothing Then
                cmdAdd.Enabled = True
            Else
                cmdAdd.Enabled = False
            End If
            If cboNguoiDung.SelectedItem IsNot Nothing And lvQuyen.SelectedItems IsNot Nothing Then
                cmdRemove.Enabled = True
            Else
                cmdRemove.Enabled = False
            End If
            If cboNguoiDung.SelectedItem IsNot Nothing Then
                cmdAddAll.Enabled = True
                cmdRemoveAll.Enabled = True
            Else
                cmdAddAll.Enabled = False
                cmdRemoveAll.Enabled = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return bRet
    End Function

    ''' <summary>
    ''' Returns True only when both lists were filled without an exception; errors are shown in a
    ''' message box titled with mObject.Title.
    ''' </summary>
    Public Function PrepareControls() As Boolean
        Dim bRet As Boolean
        Try
            ' Each row's Tag holds the BLData60.BLMaTenParent right, which the add handlers cast
            ' back.
            mvarColQuyen.ShowToListView(lvRightsAvaible, False)
            If IsNhom Then ColNhom.ShowToComboBox(cboNguoiDung) Else mvarColNguoiDung.ShowToComboBox(cboNguoiDung)
            bRet = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return bRet
    End Function

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Try
            If lvRightsAvaible.SelectedItems Is Nothing Then Exit Sub
            If lvRightsAvaible.SelectedItems.Count <= 0 Then Exit Sub

            Dim lvItem As ListViewItem
            Dim mRight As BLData60.BLMaTenParent
            Dim mUserRight As BSPhanQuyenNguoiDung
            For Each lvItem In lvRightsAvaible.SelectedItems
                mRight = CType(lvItem.Tag, BLData60.BLMaTenParent)
                ' Skips rights the owner already has, matched by ID. For example, if the owner
                ' holds IDs 3 and 7 and rows 3 and 5 are selected, only 5 is added.
                If Me.CheckRightExist(mRight.ID) = False Then
                    mUserRight = New BSPhanQuyenNguoiDung
                    With mUserRight
                        .DBWork = mvarUserCurrent.DBWork
                        .DataIOMethod = mvarUserCurrent.DataIOMethod
                        ' The new right points back to its owner and shares the owner's DBWork and
                        ' DataIOMethod, which SaveByParent later relies on.
                        .Parent = Me.mvarUserCurrent
                        .Quyen = mRight
                    End With
                    ' The right is added to the owner's collection and to lvQuyen together, so the
                    ' list mirrors Rights until OK stores it.
                    Me.mvarUserCurrent.Rights.Add(mUserRight)
                    mUserRight.ShowToListView(Me.lvQuyen)
                    cmdOk.Enabled = True
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Linear scan of the current owner's Rights. An empty collection yields False, and Exit Try
    ''' stops at the first match.
    ''' </summary>
    Private Function CheckRightExist(ByRef mRightID As Integer) As Boolean
        Dim bRet As Boolean
        Try
            Dim mUserRight As BSPhanQuyenNguoiDung
            For Each mUserRight In Me.mvarUserCurrent.Rights
                If mUserRight.Quyen.ID = mRightID Then
                    bRet = True
                    Exit Try
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return bRet
    End Function

    ''' <summary>
    ''' Splits each list view's width a quarter to the code column and three quarters, less 5
    ''' pixels, to the name column.
    ''' </summary>
    Public Function CreateHeaderListview() As Boolean
        Dim bRet As Boolean
        Dim dI As Integer
        Try
            ' Only the label changes for groups, because the columns are the same in both modes.
            If IsNhom Then lblNhom.Text = "Nhóm"
            ' Width / 4 is a Double rounded on assignment. A width of 402 gives 100.5, which
            ' rounds to 100, so the columns are 100 and 295.
            dI = lvQuyen.Width / 4
            lvQuyen.Columns.Add("Mã", dI, HorizontalAlignment.Left)
            lvQuyen.Columns.Add("Tên", 3 * dI - 5, HorizontalAlignment.Left)

            dI = lvRightsAvaible.Width / 4
            lvRightsAvaible.Columns.Add("Mã", dI, HorizontalAlignment.Left)
            lvRightsAvaible.Columns.Add("Tên", 3 * dI - 5, HorizontalAlignment.Left)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return bRet
    End Function

    Friend Function SetSatusControl(ByVal Status As BSPhanQuyenNguoiDung.TypeStatusControls) As Boolean
        Dim bRet As Boolean
        Try
            Select Case Status
                Case BSPhanQuyenNguoiDung.TypeStatusControls.ShowOnly
            End Select

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return bRet
    End Function

    ''' <summary>
    ''' Declared as Object so that a user or a group can be held here; DBWork, Rights, LoadRight and
    ''' Description are resolved at run time.
    ''' </summary>
    Private mvarUserCurrent As Object
    ''' <summary>
    ''' Holds the first right of the last owner that had any. It keeps its previous value when the
    ''' newly picked owner has none.
    ''' </summary>
    Private mvarOldRight As BSPhanQuyenNguoiDung
    Private Sub cboNguoiDung_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboNguoiDung.SelectedIndexChanged
        Try
            Select Case True
                Case sender Is Me.cboNguoiDung
                    mvarUserCurrent = cboNguoiDung.SelectedItem
                    ' Contains stops the same owner being listed twice, so OK saves each picked
                    ' owner once.
                    If Not mvarPicked.Contains(mvarUserCurrent) Then mvarPicked.Add(mvarUserCurrent)
                    Call mvarUserCurrent.LoadRight()
                    ' The list is cleared before the owner's rights are drawn, so it never shows
                    ' rights from the previously selected owner.
                    lvQuyen.Items.Clear()
                    txtDescription.Text = mvarUserCurrent.Description.Trim
                    mvarUserCurrent.Rights.ShowToListViewQuyen(Me.lvQuyen, False)

                    If mvarUserCurrent.Rights.Count > 0 Then
                        mvarOldRight = mvarUserCurrent.Rights.Item(0)
                    End If
                    Me.SetStatusControls()


            End Select
            ' Selecting any owner enables OK, even before any right has changed.
            cmdOk.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cmdAddAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddAll.Click
        Try
            Dim lvItem As ListViewItem
            Dim mRight As BLData60.BLMaTenParent
            Dim mUserRight As BSPhanQuyenNguoiDung
            ' Walks every available row, not just the selected ones, with the same duplicate check
            ' as cmdAdd.
            For Each lvItem In lvRightsAvaible.Items
                mRight = CType(lvItem.Tag, BLData60.BLMaTenParent)
                If Me.CheckRightExist(mRight.ID) = False Then
                    mUserRight = New BSPhanQuyenNguoiDung
                    With mUserRight
                        .DBWork = mvarUserCurrent.DBWork
                        .DataIOMethod = mvarUserCurrent.DataIOMethod
                        .Parent = Me.mvarUserCurrent
                        .Quyen = mRight
                    End With
                    Me.mvarUserCurrent.Rights.Add(mUserRight)
                    mUserRight.ShowToListView(Me.lvQuyen)
                    cmdOk.Enabled = True
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cmdRemoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveAll.Click
        Try
            ' Empties the in-memory collection only; the removal reaches storage when OK saves the
            ' picked owners.
            mvarUserCurrent.Rights.RemoveAll()
            lvQuyen.Items.Clear()
            cmdOk.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        Try
            If lvQuyen.SelectedItems Is Nothing Then Exit Sub
            If lvQuyen.SelectedItems.Count <= 0 Then Exit Sub

            Dim lvItem As ListViewItem
            Dim mUserRight As BSPhanQuyenNguoiDung
            For Each lvItem In lvQuyen.SelectedItems
                ' Each row's Tag is the right object it displays, so that same object is removed
                ' from the owner's Rights.
                mUserRight = CType(lvItem.Tag, BSPhanQuyenNguoiDung)
                mvarUserCurrent.Rights.Remove(mUserRight)
                lvQuyen.Items.Remove(lvItem)
                cmdOk.Enabled = True
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
