' Edits one discount-guest entry, either as a dialog that closes with OK or Cancel or, when
' InputData is set, as a repeated-entry form that adds each entry to the Col collection and then
' starts a blank one. The caller sets Col, mObject, InputData and IsSaveInput before showing the
' form, and mObject must be set before PrepareControls, which loads the guest and user combo boxes
' through its DBWork. Choosing an item in either combo stores it on the current object and enables
' OK. OK checks the two date boxes, calls TakeObject, then either closes or stores the entry and
' resets.
Option Strict Off
Option Explicit On
Imports PRINOVO
Imports System.Threading
Imports System.Globalization
Friend Class frmDiscountGuest
    Inherits System.Windows.Forms.Form
    Private mvarCol As BLHColDiscountGuest
    Private mvarInputData As Boolean
    Private mvarObjCurrent As BLHDiscountGuest
    Private mvarIsSaveInput As Boolean
    ''' <summary>
    ''' Culture name, taken from the registry or from the caller, applied to the current thread
    ''' before InitializeComponent so the form's resources load for it.
    ''' </summary>
    Dim sPreferredUICulture As String

    Public Sub New()
        MyBase.New()
        sPreferredUICulture = SOLVIZADefine05.ZENLETECDefineApps.ReadRegistryKeyLangauge()
        Try
            ' An unknown or malformed name throws here; the catch sets a fallback culture so
            ' construction never stops on a bad setting.
            Thread.CurrentThread.CurrentUICulture = New CultureInfo(sPreferredUICulture)
        Catch
            Thread.CurrentThread.CurrentUICulture = New CultureInfo("", False)
        End Try


        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Same steps as the default constructor, but the caller supplies the culture name.
    ''' </summary>
    Public Sub New(ByRef sUI As String)
        MyBase.New()
        sPreferredUICulture = sUI
        Try
            Thread.CurrentThread.CurrentUICulture = New CultureInfo(sPreferredUICulture)
        Catch
            Thread.CurrentThread.CurrentUICulture = New CultureInfo("", False)
        End Try

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Property IsSaveInput() As Boolean
        Get
            Return mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property
    Public Property mObject() As BLHDiscountGuest
        Get
            Return mvarObjCurrent
        End Get
        Set(ByVal Value As BLHDiscountGuest)
            mvarObjCurrent = Value
        End Set
    End Property

    ''' <summary>
    ''' Only checks that non-empty date texts convert with CDate under the thread's current culture;
    ''' blank boxes pass and parsed values are discarded. It stops at the first bad box, and since
    ''' the message uses Col.Title, Col must be set.
    ''' </summary>
    Private Function CheckValid() As Boolean
        Try
            If txtNgayThang.Text.Trim <> "" Then
                Dim dtNgayThang As Date = CDate(txtNgayThang.Text.Trim)
            End If
        Catch ex As Exception
            Dim ErrMsg As String = "NgayThang sai"
            MessageBox.Show(ErrMsg, Col.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        Try
            If txtTGTN.Text.Trim <> "" Then
                Dim dtTGTN As Date = CDate(txtTGTN.Text.Trim)
            End If
        Catch ex As Exception
            Dim ErrMsg As String = "TGTN sai"
            MessageBox.Show(ErrMsg, Col.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        Return True
    End Function

    Public Property Col() As BLHColDiscountGuest
        Get
            Return mvarCol
        End Get
        Set(ByVal Value As BLHColDiscountGuest)
            mvarCol = Value
        End Set
    End Property

    Public Property InputData() As Boolean
        Get
            Return mvarInputData
        End Get
        Set(ByVal Value As Boolean)
            mvarInputData = Value
        End Set
    End Property

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If Not CheckValid() Then Exit Sub

        mvarObjCurrent.TakeObject()
        If mvarInputData Then
            ' The collection's settings are copied onto the entry before it can be saved.
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.ReportFileName = mvarCol.ReportFileName
            ' The entry is added to Col even when it is not to be saved; a failed save keeps it in the form.
            If mvarIsSaveInput Then
                If Not mvarObjCurrent.Save() Then Exit Sub
            End If
            mvarCol.Add(mvarObjCurrent)
            ' The replacement entry takes the collection's table name and settings, plus ACCWork,
            ' which the saved entry was not given. It is then bound to this form and shown, so the
            ' next input starts from it.
            mvarObjCurrent = New BLHDiscountGuest(mvarCol.TableName)

            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.ACCWork = mvarCol.ACCWork

            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.SetControlToObject(Me)
            mvarObjCurrent.ShowObject()

            ' Both buttons stay off until a combo selection re-enables OK; cmdNone is left to
            ' close the form with OK.
            cmdOk.Enabled = False
            cmdCancel.Enabled = False
        Else
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' OK starts disabled until a combo changes. In dialog mode cmdNone is hidden: OK moves to
    ''' Cancel's spot and Cancel to cmdNone's.
    ''' </summary>
    Private Sub frmDiscountGuest_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cmdOk.NotifyDefault(True)
        cmdOk.Enabled = False
        If mvarInputData Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If
    End Sub
    ''' <summary>
    ''' On an exception the message is shown and the function falls through, returning False.
    ''' </summary>
    Friend Function SetStatusControls() As Boolean
        Try

            Return True
        Catch ex As Exception

            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' On any load failure it shows the error and returns False.
    ''' </summary>
    Function PrepareControls() As Boolean
        Try
            Dim mColGuest As New BFOGuest05.BFOColGuest With {.DBWork = mvarObjCurrent.DBWork}
            mColGuest.LoadAll()
            mColGuest.ShowToComboBox(cboGuest)
            Dim mColNguoiDung As New BSColNguoiDung With {.DBWork = mvarObjCurrent.DBWork, .DataIOMethod = mvarObjCurrent.DataIOMethod}
            mColNguoiDung.LoadAll()
            mColNguoiDung.ShowToComboBox(cboNguoiDung)

            Return True
        Catch ex As Exception

            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    ''' <summary>
    ''' One handler for both combos, with Select Case True picking the sender. A cleared selection
    ''' stores Nothing yet still enables OK; a failed cast shows an error and leaves OK as it was.
    ''' </summary>
    Sub Combo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboGuest.SelectedIndexChanged, cboNguoiDung.SelectedIndexChanged
        Try
            Select Case True
                Case sender Is cboGuest
                    mvarObjCurrent.Guest = CType(cboGuest.SelectedItem, BFOGuest05.BFOGuest)
                Case sender Is cboNguoiDung
                    mvarObjCurrent.NguoiDung = CType(cboNguoiDung.SelectedItem, BSNguoiDung)
            End Select
            cmdOk.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


End Class
