' Windows Forms dialog that edits a BLHotelOptions object, either once or as repeated input into a
' BLColHotelOptions collection. Both constructors set the thread UI culture before
' InitializeComponent so that the form's localized resources load in that culture. Before showing
' the form, the caller sets Col, mObject, InputData and IsSaveInput. The OK handler then either
' closes the dialog or, in input mode, stores the object and binds a fresh one to the same
' controls.
Option Strict Off
Option Explicit On 

Imports System.Data.SqlClient
Imports SOLVIZADefine05
Partial Friend Class frmHotelOptions
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        sPreferredUICulture = SOLVIZADefine05.ZENLETECDefineApps.ReadRegistryKeyLangauge()
        ' If the culture name read from the registry is unknown, the catch falls back to the
        ' invariant culture (empty name) instead of failing construction.
        Try
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sPreferredUICulture)
        Catch ex As Exception
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("", False)
        End Try
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Takes the culture name from the caller, skipping the registry lookup; the argument is not
    ''' changed.
    ''' </summary>
    Public Sub New(ByRef sUI As String)
        sPreferredUICulture = sUI
        Try
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sPreferredUICulture)
        Catch ex As Exception
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("", False)
        End Try
        InitializeComponent()
    End Sub

    Private mvarCol As BLColHotelOptions
    Private mvarInputData As Boolean 'local copy
    Private mvarObjCurrent As BLHotelOptions 'local copy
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
    Public Property mObject() As BLHotelOptions
        Get
            mObject = mvarObjCurrent
        End Get
        Set(ByVal Value As BLHotelOptions)
            mvarObjCurrent = Value
        End Set
    End Property
    Private Function CheckValid() As Boolean
        CheckValid = True
    End Function
    Public Property Col() As BLColHotelOptions
        Get
            Col = mvarCol
        End Get
        Set(ByVal Value As BLColHotelOptions)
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
        If (Not CheckValid()) Then
            Exit Sub
        End If

        ' TakeObject runs in both modes, before the mode is checked.
        mvarObjCurrent.TakeObject()

        If (mvarInputData) Then
            ' Copies the collection's settings onto the object so that Save works against the same
            ' store and table.
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.ReportFileName = mvarCol.ReportFileName
            ' With IsSaveInput set, a failed Save leaves the object out of the collection and the
            ' dialog open; without it, the object is added but not saved.
            If mvarIsSaveInput AndAlso Not mvarObjCurrent.Save() Then Exit Sub
            mvarCol.Add(mvarObjCurrent)
            ' Creates a new empty object for the next entry, built from the collection's settings
            ' and shown through this form's controls.
            mvarObjCurrent = New BLHotelOptions(mvarCol.TableName)
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.ACCWork = mvarCol.ACCWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.SetControlToObject(Me)
            mvarObjCurrent.ShowObject()
            ' After each add, OK and Cancel are disabled; cmdNone, shown only in input mode,
            ' closes the dialog with OK.
            cmdOk.Enabled = False
            cmdCancel.Enabled = False
        Else
            ' In single-edit mode the dialog closes and the caller reads the edited object from
            ' mObject.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub
    Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmHotelOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Marks OK as the default button even though it starts disabled.
        cmdOk.NotifyDefault(True)
        cmdOk.Enabled = False
        If (mvarInputData) Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False
            ' Without input mode, OK takes Cancel's position and Cancel takes the hidden cmdNone's
            ' position; OK must move first, before Cancel's location is overwritten.
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If
    End Sub
    ''' <summary>
    ''' Returns True when the Try body finishes; on an exception it shows the message with mObject's
    ''' title and returns False, so mObject must be set.
    ''' </summary>
    Friend Function SetStatusControls() As Boolean

        Try

            SetStatusControls = True
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, Me.mObject.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Stop)
        End Try
    End Function

    Public Function PrepareControls() As Boolean
        Try

            PrepareControls = True
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, Me.mObject.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Stop)
        End Try
    End Function

End Class
