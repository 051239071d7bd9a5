' A dialog that enters or manages one tracked-action record. The caller must set Col, mObject,
' InputData and IsSaveInput before showing it, because the OK handler and the Load handler read
' them directly. When InputData is True, OK copies the collection's settings onto the current
' object, optionally saves it, and adds it to Col. It then builds a fresh object from the same
' settings and displays it, so the dialog stays open for the next entry. When InputData is False,
' OK only closes the dialog with an OK result.
Option Explicit On 
Option Strict On
Friend Class frmTheoDoiHoatDong
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds every object entered in input mode; its DBWork, DataIOMethod, TableName and Title are
    ''' copied onto each object before saving and onto each replacement object.
    ''' </summary>
    Private mvarCol As BSColTheoDoiHanhDong       'Local copy
    Private mvarInputData As Boolean ' True- Nhap du lieu; False-Chi quan tri du lieu
    Private mvarObjCurrent As BSTheoDoiHanhDong
    Private mvarIsSaveInput As Boolean 'Nếu mà =false, thì ko lưu (dùng trong trường hợp copy)

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Property IsSaveInput() As Boolean
        Get
            IsSaveInput = mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property

    Public Property mObject() As BSTheoDoiHanhDong
        Get
            mObject = mvarObjCurrent
        End Get
        Set(ByVal Value As BSTheoDoiHanhDong)
            mvarObjCurrent = Value
        End Set
    End Property

    Private Function CheckValid() As Boolean
        CheckValid = True
    End Function

    Public Property Col() As BSColTheoDoiHanhDong
        Get
            Col = mvarCol
        End Get
        Set(ByVal Value As BSColTheoDoiHanhDong)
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

    Private Sub cmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOk.Click
        Dim iRet As Boolean

        If Not CheckValid() Then
            Exit Sub
        End If

        ' Runs before the mode check, so TakeObject is called in both input and manage mode.
        mvarObjCurrent.TakeObject()

        If (mvarInputData = True) Then
            ' These settings are copied before Save, so the object writes through the collection's
            ' connection and table.
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.ReportFileName = mvarCol.ReportFileName

            'Neu la nhap lieu thi lưu giữ liệu
            If mvarIsSaveInput = True Then
                ' An action entered by hand is dated by the server, as the recorded ones are.
                BSHSubFunctions.GetServeDate(mvarObjCurrent.NgayThang, mvarCol.DBWork)
                iRet = mvarObjCurrent.Save
                ' A failed Save leaves before Add, so Col only receives saved objects and the form
                ' keeps the current object for another try.
                If Not iRet Then Exit Sub
            End If
            mvarCol.Add(mvarObjCurrent)

            'Qua buoc nay, du lieu da dc luu tru nen dung lai 
            mvarObjCurrent = New BSTheoDoiHanhDong(mvarCol.TableName)
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.ACCWork = mvarCol.ACCWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName

            mvarObjCurrent.SetControlToObject(Me) 'Xay dung Object tu thong tin hien thi tren Control, TH nay: Next record          
            mvarObjCurrent.ShowObject()

            ' After each entry OK and Cancel are disabled, so cmdNone, which returns OK, is the
            ' way to close in input mode.
            cmdOk.Enabled = False
            cmdCancel.Enabled = False
        Else
            DialogResult = System.Windows.Forms.DialogResult.OK

        End If

    End Sub

    Private Sub cmdNone_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNone.Click
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmTheoDoiHoatDong_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        cmdOk.NotifyDefault(True)
        cmdOk.Enabled = False

        If mvarInputData = True Then
            cmdNone.Enabled = True
            cmdNone.Visible = True

        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False
            ' cmdOk must take Cancel's position before Cancel moves to the hidden None button's
            ' spot; in the reverse order both buttons would land on the same place.
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If

    End Sub

    Public Function PrepareControls() As Boolean
        Try
            PrepareControls = True
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

End Class
