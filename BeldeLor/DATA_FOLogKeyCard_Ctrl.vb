Imports BLData60
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports System.Data.SqlClient

''' <summary>
''' Every helper here is Shared, so callers use them through the class name without creating an
''' instance.
''' </summary>
Public Class DATA_FOLogKeyCard_Ctrl
    Inherits BNHBaseDataClass
    Private Shared m_Count As Integer
    Private m_CountMe As Integer
    Public Const ADD_NEW_ITEM = "BNH_ADDNEW"
    Sub New()

    End Sub
    Public ReadOnly Property Count() As Integer
        Get
            Return m_CountMe
        End Get
    End Property

    ''' <summary>
    ''' Adds a row for mObj to a ListView, or fills a given ListViewItem. As many values as the list has
    ''' columns, in this order: room, guest, card no, date in, date out, lock status, user, time of entry,
    ''' note. The room pass is never shown. Tag is mObj.
    ''' </summary>
    Public Shared Function ShowToListView(ByRef mObj As DATA_FOLogKeyCard_CLS, ByRef Lv As Object) As Boolean
        Return ShowToItem(mObj, If(TypeOf Lv Is ListView, CType(Lv, ListView).Items.Add(""), Lv))
    End Function
    Public Shared Function ShowToListView(ByRef mObj As DATA_FOLogKeyCard_CLS, ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Return ShowToItem(mObj, CType(Lv, ListView).Items(nPos))
    End Function

    Private Shared Function ShowToItem(ByVal mObj As DATA_FOLogKeyCard_CLS, ByVal item As ListViewItem) As Boolean
        Try
            Dim shown = Function(d As Date) If(d = Date.MinValue, "", d.ToString)
            Dim values = {mObj.SoPhong, mObj.GuestName, CStr(mObj.CardNo), shown(mObj.DateIn), shown(mObj.DateOut), mObj.Parent.ToString,
                          mObj.NguoiDung.UserName, shown(mObj.TGTN), mObj.GhiChu}
            item.Tag = mObj
            item.Text = values(0)
            For i = 1 To Math.Min(item.ListView.Columns.Count, values.Length) - 1
                If item.SubItems.Count <= i Then item.SubItems.Add("")
                item.SubItems(i).Text = values(i)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, mObj.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' This overload takes a typed ListView and a whole collection. AddItem is False unless the
    ''' caller passes it.
    ''' </summary>
    Public Shared Function ShowToListView(ByRef mCol As DATA_FOLogKeyCard_COLL, ByRef Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        Lv.ListViewItemSorter = Nothing
        If AddItem Then
            Dim item = Lv.Items.Add("Add New...")
            item.Tag = ADD_NEW_ITEM
            item.Font = New Font(item.Font, FontStyle.Bold)
        End If
        For Each mObj As DATA_FOLogKeyCard_CLS In mCol
            ShowToListView(mObj, Lv)
        Next
        Return True
    End Function

    ''' <summary>
    ''' Shows mObj in its dialog; True when it closes with OK, the record then holding the form's values (not saved).
    ''' Both optional arguments are ByRef, so a variable the caller passes here may be reassigned.
    ''' </summary>
    Public Shared Function Show(ByRef mObj As DATA_FOLogKeyCard_CLS, Optional ByRef frmCaption As String = "", Optional ByRef mObjLogin As PRINOVO.BSNguoiDung = Nothing) As Boolean
        Using frm As New DATA_FOLogKeyCard_FRM With {.mObject = mObj, .UserLogin = mObjLogin}
            If Trim(frmCaption) <> "" Then frm.Text = frmCaption
            frm.PrepareControls()
            frm.ShowObject()
            Return frm.ShowDialog() = DialogResult.OK
        End Using
    End Function

    ''' <summary>Enters new records into mCol, each by the user mObjLogin, saved when bIsSaveInput; True when closed with Done.</summary>
    Public Shared Function InputData(ByRef mCol As DATA_FOLogKeyCard_COLL, ByRef mObjLogin As PRINOVO.BSNguoiDung, Optional ByRef frmCaption As String = "", Optional ByRef bIsSaveInput As Boolean = True) As Boolean
        Using frm As New DATA_FOLogKeyCard_FRM With {.InputData = True, .IsSaveInput = bIsSaveInput, .Col = mCol, .UserLogin = mObjLogin,
                .mObject = New DATA_FOLogKeyCard_CLS(mCol.TableName) With {.DBWork = mCol.DBWork, .ACCWork = mCol.ACCWork, .DataIOMethod = mCol.DataIOMethod}}
            If mObjLogin IsNot Nothing Then frm.mObject.NguoiDung = mObjLogin
            If Trim(frmCaption) <> "" Then frm.Text = frmCaption
            frm.PrepareControls()
            frm.ShowObject()
            Return frm.ShowDialog() = DialogResult.OK
        End Using
    End Function
End Class
