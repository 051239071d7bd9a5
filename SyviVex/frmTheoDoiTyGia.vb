' A dialog for editing one record: it sets the thread UI culture before building its controls,
' fills two currency combo boxes, and writes each selection into the current object. The caller
' must assign ColDonViTienTe, mObject and Col, and call PrepareControls, before the user starts
' choosing. On OK the date text is checked and the object's TakeObject is called. Then the form
' either closes with OK, or, when InputData is True, adds the object to Col and swaps in a fresh
' object so another entry can be made.
Imports System.Globalization
Imports System.Resources
Partial Friend Class frmTheoDoiTyGia

    ''' <summary>
    ''' Culture name applied to the current thread before InitializeComponent, so that the form's
    ''' resources load in that culture.
    ''' </summary>
    Dim sPreferredUICulture As String
    Public Sub New()
        MyBase.New()

        sPreferredUICulture = SOLVIZADefine05.ZENLETECDefineApps.ReadRegistryKeyLangauge()
        ' An invalid or unknown culture name makes the CultureInfo constructor throw, so the catch
        ' sets a fallback culture and the form still builds.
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
    ''' sUI is only read, so passing it ByRef has no effect on the caller's variable.
    ''' </summary>
    Public Sub New(ByRef sUI As String)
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

#Region "Declare objects"
    ''' <summary>
    ''' Source collection for the items of both currency combo boxes.
    ''' </summary>
    Private mvarColDonViTienTe As BLData60.BLColIndex
    ''' <summary>
    ''' The object being edited. In input mode it is replaced by a new instance after each added
    ''' entry.
    ''' </summary>
    Private mvarObjCurrent As BLTheoDoiTyGia
    ''' <summary>
    ''' When True, the object is saved before it is added to Col in input mode.
    ''' </summary>
    Private mvarIsSaveInput As Boolean
#End Region

#Region "Properties"
    Public Property ColDonViTienTe() As BLData60.BLColIndex
        Get
            ColDonViTienTe = mvarColDonViTienTe
        End Get
        Set(ByVal Value As BLData60.BLColIndex)
            mvarColDonViTienTe = Value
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
    Public Property mObject() As BLTheoDoiTyGia
        Get
            mObject = mvarObjCurrent
        End Get
        Set(ByVal Value As BLTheoDoiTyGia)
            mvarObjCurrent = Value
        End Set
    End Property

    ''' <summary>
    ''' Only the date text is validated. Empty text passes, and any other text must convert to Date.
    ''' The error message uses Col.Title, so Col must be set.
    ''' </summary>
    Private Function CheckValid() As Boolean
        Dim bRet As Boolean
        Dim sMsg As String
        Dim dNgayThang As Date
        Dim objException As Exception

        Try
            If txtNgayThang.Text.Trim() <> "" Then
                ' This implicit conversion follows the current culture and throws on text it
                ' cannot parse. Only whether it succeeds matters here.
                dNgayThang = txtNgayThang.Text.Trim()
            End If
        Catch objException
            sMsg = "NgayThang sai"
            GoTo ErrorHandler
        End Try

        bRet = True
        GoTo NormalExit
ErrorHandler:
        MessageBox.Show(sMsg, Col.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        bRet = False
NormalExit:
        CheckValid = bRet
    End Function
    Public Property Col() As BLColTheoDoiTyGia
        Get
            Col = mvarCol
        End Get
        Set(ByVal Value As BLColTheoDoiTyGia)
            mvarCol = Value
        End Set
    End Property

#End Region

    Private mvarCol As BLColTheoDoiTyGia
    Private mvarInputData As Boolean

    Public Property InputData() As Boolean
        Get
            InputData = mvarInputData
        End Get
        Set(ByVal Value As Boolean)
            mvarInputData = Value
        End Set
    End Property

    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If CheckValid() = False Then Exit Sub

        ' A False result from TakeObject leaves the form open with nothing changed.
        If mvarObjCurrent.TakeObject() = False Then Exit Sub

        If mvarInputData = True Then
            ' Copies the collection's storage and report settings onto the object, so Save and
            ' later use target the same table as Col.
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.ReportFileName = mvarCol.ReportFileName
            If mvarIsSaveInput = True Then
                mvarObjCurrent.Save()
            End If

            mvarCol.Add(mvarObjCurrent)

            ' Prepares a blank object with the collection's settings and binds it to this form, so
            ' the dialog stays open for the next entry.
            mvarObjCurrent = New BLTheoDoiTyGia(mvarCol.TableName)

            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.ACCWork = mvarCol.ACCWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName

            mvarObjCurrent.SetControlToObject(Me)

            mvarObjCurrent.ShowObject()
            ' OK comes back only when a combo selection changes. Cancel stays disabled, so the
            ' user leaves through cmdNone.
            Me.cmdOk.Enabled = False
            Me.cmdCancel.Enabled = False
        Else
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' Closes with OK without taking the current input. Entries already added in input mode remain
    ''' in Col.
    ''' </summary>
    Private Sub cmdNone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        Me.DialogResult = DialogResult.OK
    End Sub
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
    Private Sub frmTheoDoiTyGia_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' OK starts disabled until a currency is selected.
        Me.cmdOk.NotifyDefault(True)
        Me.cmdOk.Enabled = False
        If mvarInputData = True Then
            Me.cmdNone.Enabled = True
            Me.cmdNone.Visible = True
        Else
            Me.cmdNone.Enabled = False
            Me.cmdNone.Visible = False
            ' Swaps in the hidden button's slot: OK takes Cancel's place and Cancel takes
            ' cmdNone's. The order matters because cmdCancel's location is read before it is
            ' overwritten.
            Me.cmdOk.Location = Me.cmdCancel.Location
            Me.cmdCancel.Location = Me.cmdNone.Location
        End If
    End Sub


    ''' <summary>
    ''' Always returns True as written.
    ''' </summary>
    Friend Function SetStatusControls() As Boolean
        Dim bRet As Boolean
        Dim objException As Exception

        Try

            bRet = True
            GoTo NormalExit
        Catch objException
            MessageBox.Show(objException.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


NormalExit:
        SetStatusControls = bRet

    End Function

    ''' <summary>
    ''' Fills both combo boxes from the same collection. It returns False and shows an error titled
    ''' with mObject.Title if that fails.
    ''' </summary>
    Public Function PrepareControls() As Boolean
        Dim bRet As Boolean
        Dim objException As Exception

        Try
            mvarColDonViTienTe.ShowToComboBox(Me.cboCurrency1)
            mvarColDonViTienTe.ShowToComboBox(Me.cboCurrency2)
            bRet = True
            GoTo NormalExit
        Catch objException
            MessageBox.Show(objException.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
NormalExit:
        PrepareControls = bRet
    End Function

    Public Sub Combo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCurrency1.SelectedIndexChanged, cboCurrency2.SelectedIndexChanged
        Dim objException As Exception

        Try
            ' Routes by which combo raised the event. A selected item that is not a BLIndex makes
            ' CType throw, and the catch reports it.
            Select Case True
                Case sender Is Me.cboCurrency1
                    mvarObjCurrent.Currency1 = CType(Me.cboCurrency1.SelectedItem, BLData60.BLIndex)
                Case sender Is Me.cboCurrency2
                    mvarObjCurrent.Currency2 = CType(Me.cboCurrency2.SelectedItem, BLData60.BLIndex)
            End Select
            Me.cmdOk.Enabled = True
        Catch objException
            MessageBox.Show(objException.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


End Class
