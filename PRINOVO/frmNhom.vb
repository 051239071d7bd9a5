' Drives a dialog for entering group records (BSNhom) into a BSColNhom collection, or for
' confirming a choice when not entering data. Callers set Col, mObject, InputData and IsSaveInput
' before showing the form. In input mode, OK calls TakeObject on the current object and copies the
' collection's settings onto it. It then optionally saves the object, adds it to the collection,
' and may create a matching SQL Server group. Finally it binds a fresh object to the form for the
' next entry.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports BLData60
Imports System.Data.SqlClient
Friend Class frmNhom
	Inherits System.Windows.Forms.Form
	Dim mvarCol As BSColNhom
	''' <summary>
	''' True makes OK add records while the form stays open; False makes OK just close with an OK
	''' result.
	''' </summary>
	Dim mvarInputData As Boolean
	
    Private mvarColQuyen As BLColIndex
    Public Property ColQuyen() As BLColIndex
        Get
            ColQuyen = mvarColQuyen
        End Get
        Set(ByVal Value As BLColIndex)

            mvarColQuyen = Value
        End Set
    End Property
	Private mvarObjCurrent As BSNhom

	''' <summary>
	''' When True, OK saves before adding; a failed Save stops the handler, so the object is never
	''' added to the collection.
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

	
	Public Property mObject() As BSNhom
		Get
			mObject = mvarObjCurrent
		End Get
		Set(ByVal Value As BSNhom)
			mvarObjCurrent = Value
		End Set
	End Property

    
	''' <summary>
	''' Always returns True, so OK is never blocked here.
	''' </summary>
	Private Function CheckValid() As Boolean
		CheckValid = True
	End Function
	Public Property Col() As BSColNhom
		Get
			Col = mvarCol
		End Get
		Set(ByVal Value As BSColNhom)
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
		If CheckValid() = False Then Exit Sub
		If mvarInputData = True Then
			' Collection settings are copied after TakeObject, so they override whatever the
			' object held for connection, table, title and report.
			mvarObjCurrent.TakeObject()
			mvarObjCurrent.DBWork = mvarCol.DBWork
			mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
			mvarObjCurrent.TableName = mvarCol.TableName
			mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.ReportFileName = mvarCol.ReportFileName
			If mvarIsSaveInput = True Then
				If Not mvarObjCurrent.Save() Then Exit Sub
			End If
			mvarCol.Add(mvarObjCurrent)
			' Runs sp_addgroup with the trimmed GroupName on the DBWork connection.
			If (mvarObjCurrent.AddToSQLServer = True) Then
				Dim SQLAdd As New SqlCommand
				SQLAdd.Connection = (mvarObjCurrent.DBWork)
				SQLAdd.CommandText = "EXEC sp_addgroup @grpname"
				SQLAdd.Parameters.AddWithValue("@grpname", mvarObjCurrent.GroupName.Trim)
				SQLAdd.ExecuteNonQuery()
			End If
			' A new object replaces the added one, so the next entry does not alter the record
			' already in the collection.
			mvarObjCurrent = New BSNhom(mvarCol.TableName)
			mvarObjCurrent.DBWork = mvarCol.DBWork
			mvarObjCurrent.ACCWork = mvarCol.ACCWork
			mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
			mvarObjCurrent.Title = mvarCol.Title
			mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.SetControlToObject(Me)
            Me.mvarObjCurrent.ShowObject()
			' After an add, only cmdNone remains enabled to close the form.
			cmdOk.Enabled = False
			cmdCancel.Enabled = False
		Else
			Me.DialogResult = System.Windows.Forms.DialogResult.OK
		End If
	End Sub

	Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNone.Click
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub

	Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
		Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
	End Sub

	Private Sub frmNhom_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' OK is shown as the default button but starts disabled.
		cmdOk.NotifyDefault(True)
		cmdOk.Enabled = False
		If mvarInputData = True Then
			cmdNone.Enabled = True
			cmdNone.Visible = True
		Else
			cmdNone.Enabled = False
			cmdNone.Visible = False
			' With cmdNone hidden, OK takes Cancel's place and Cancel takes cmdNone's, leaving no
			' gap.
			cmdOk.Location = cmdCancel.Location
			cmdCancel.Location = cmdNone.Location
		End If
	End Sub
	
	''' <summary>
	''' Returns True; any exception is shown with mObject.Title as the caption.
	''' </summary>
	Public Function PrepareControls() As Boolean
		Try
			PrepareControls = True
		Catch ex As Exception
			MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Function
End Class
