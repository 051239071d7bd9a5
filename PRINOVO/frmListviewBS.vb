' Shows one kind of security record in a single list view: users, groups, rights records, access
' times or the action log, chosen by TypeClass. Setting TypeClass builds the columns.
' ShowCollectionToListview then fills the rows from the matching public collection field, so the
' caller must set that field first. Double-click or the Create/Edit menus either add a new object,
' when the selected row is the placeholder with a String Tag, or edit the object stored in the
' row's Tag. Delete gathers the selected objects and passes them to BSSubFunction helpers. The
' handlers catch their own errors and show them in a message box titled mLib.sTitle.
Imports BLData60
Imports System.Windows.Forms
Imports System.Windows
Imports PRINOVO.BSSubFunction
Public Class frmListviewBS
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Shared across all instances; the constructor increments it once per form created, and
    ''' nothing in this class decrements it.
    ''' </summary>
    Public Shared mCount As Integer
    Public mColRights As BLColMaTenParent
    Public mColNguoiDung As BSColNguoiDung
    Public mColNhom As BSColNhom
    Public mColThoiGianTN As BSColThoiGianTruyNhap
    ''' <summary>BSHotelSercurity's action list (BSColTheoDoiHanhDong), late bound: that part references this one.</summary>
    Public mColActions As Object

#Region "Properties"
    ''' <summary>
    ''' Backing field for TypeClass; CreateHeaderListview reads it directly, and
    ''' ShowCollectionToListview and the event handlers read it through the property.
    ''' </summary>
    Private mvarTypeClass As TypePhanLoaiObejctBS
    ''' <summary>
    ''' Assigning TypeClass immediately adds columns sized from the list view's current width.
    ''' Columns.Add appends, so a second assignment adds a second set of headers.
    ''' </summary>
    Property TypeClass() As TypePhanLoaiObejctBS
        Get
            Return mvarTypeClass
        End Get
        Set(ByVal value As TypePhanLoaiObejctBS)
            mvarTypeClass = value
            CreateHeaderListview()
        End Set
    End Property
    Private mvarStartDate As Date
    Public Property StartDate() As Date
        Get
            Return mvarStartDate
        End Get
        Set(ByVal value As Date)
            mvarStartDate = value
        End Set
    End Property
    Private mvarEndDate As Date
    Public Property EndDate() As Date
        Get
            Return mvarEndDate
        End Get
        Set(ByVal value As Date)
            mvarEndDate = value
        End Set
    End Property
    Private mvarUserLogin As BSNguoiDung
    Public Property UserLogin() As BSNguoiDung
        Get
            Return mvarUserLogin
        End Get
        Set(ByVal value As BSNguoiDung)
            mvarUserLogin = value
        End Set
    End Property
#End Region
    ''' <summary>
    ''' Counts the instance before InitializeComponent creates lvListview and the menu items.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        mCount += 1
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Adds lvListview to the form and docks it to fill the client area. Column widths already
    ''' created by TypeClass keep the pixel sizes computed earlier.
    ''' </summary>
    Private Sub frmListview_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Controls.Add(Me.lvListview)
        Me.lvListview.Dock = System.Windows.Forms.DockStyle.Fill
    End Sub
    ''' <summary>
    ''' Returns True once the columns are added. On an exception it shows the message and falls
    ''' through, returning Boolean's default, False.
    ''' </summary>
    Friend Function CreateHeaderListview() As Boolean
        ' The width is read once before any column exists, and every column is a fraction of it.
        Dim lWidth As Integer = Me.lvListview.Width
        Me.lvListview.View = View.Details
        Try
            ' Select Case True runs the first Case whose comparison is True. A type not listed
            ' adds no columns but still returns True.
            Select Case True
                Case TypeClass = TypePhanLoaiObejctBS.BSClassTheoDoiHanhDong
                    ' For a width of 800, the action-log columns are 100, 300, 300 and 100. CInt
                    ' rounds half to even, so fractional widths can differ by one pixel.
                    Me.lvListview.Columns.Add("User Name", CInt(lWidth / 8), HorizontalAlignment.Left)
                    Me.lvListview.Columns.Add("Actions", CInt(3 * lWidth / 8), HorizontalAlignment.Left)
                    Me.lvListview.Columns.Add("Table", CInt(3 * lWidth / 8), HorizontalAlignment.Left)
                    Me.lvListview.Columns.Add("ObjectID", CInt(lWidth / 8), HorizontalAlignment.Left)
                Case TypeClass = TypePhanLoaiObejctBS.BSClassNguoiDung
                    ' For a width of 600, the user columns are 200, 370 and 200. Together they
                    ' exceed the width, so the list scrolls horizontally.
                    Me.lvListview.Columns.Add("Tên", CInt(2 * lWidth / 6), HorizontalAlignment.Left)
                    Me.lvListview.Columns.Add("Mô tả", CInt(4 * lWidth / 6 - 30), HorizontalAlignment.Left)
                    Me.lvListview.Columns.Add("Nhóm", CInt(2 * lWidth / 6), HorizontalAlignment.Left)
                Case Me.mvarTypeClass = TypePhanLoaiObejctBS.BSClassMaTenParentCacQuyen
                    Me.lvListview.Columns.Add("Mã", CInt(lWidth / 5), HorizontalAlignment.Left)
                    Me.lvListview.Columns.Add("Tên", CInt(lWidth / 5), HorizontalAlignment.Left)
                    Me.lvListview.Columns.Add("Ghi chú", CInt(3 * lWidth / 5 - 10), HorizontalAlignment.Left)
                Case Me.mvarTypeClass = TypePhanLoaiObejctBS.BSClassNhom
                    Me.lvListview.Columns.Add("Mã nhóm", CInt(lWidth / 6), HorizontalAlignment.Left)
                    Me.lvListview.Columns.Add("Tên nhóm", CInt(lWidth / 6), HorizontalAlignment.Left)
                    ' CInt is applied before the 5 is subtracted here and in the next line. For a
                    ' width of 600, the group columns are 100, 100, 295 and 95.
                    Me.lvListview.Columns.Add("Mô tả", CInt(3 * lWidth / 6) - 5, HorizontalAlignment.Left)
                    Me.lvListview.Columns.Add("Cấp độ", CInt(lWidth / 6) - 5, HorizontalAlignment.Left)
                Case Me.mvarTypeClass = TypePhanLoaiObejctBS.BSClassPhanQuyenNguoiDung
                    ' Both permission types use the same two columns, covering about three
                    ' quarters of the width. For a width of 800, they are 200 and 395.
                    Me.lvListview.Columns.Add("Mã", CInt(lWidth / 4), HorizontalAlignment.Left)
                    Me.lvListview.Columns.Add("Tên", CInt(2 * lWidth / 4) - 5, HorizontalAlignment.Left)
                Case Me.mvarTypeClass = TypePhanLoaiObejctBS.BSClassPhanQuyenNhom
                    Me.lvListview.Columns.Add("Mã", CInt(lWidth / 4), HorizontalAlignment.Left)
                    Me.lvListview.Columns.Add("Tên", CInt(2 * lWidth / 4) - 5, HorizontalAlignment.Left)
                Case Me.mvarTypeClass = TypePhanLoaiObejctBS.BSClassThoiGianTruyNhap
                    Me.lvListview.Columns.Add("Tên", CInt(lWidth / 6), HorizontalAlignment.Left)
                    Me.lvListview.Columns.Add("Nhóm", CInt(lWidth / 6), HorizontalAlignment.Left)
                    Me.lvListview.Columns.Add("LogIn", CInt(2 * lWidth / 6), HorizontalAlignment.Left)
                    Me.lvListview.Columns.Add("LogOut", CInt(2 * lWidth / 6), HorizontalAlignment.Left)
            End Select
            Return True
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, mLib.sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' When bAddNew is True, a bold placeholder row is inserted first, so it sits above the data
    ''' rows. The click handlers recognise that row because its Tag is a String.
    ''' </summary>
    Overridable Function ShowCollectionToListview(Optional ByVal bAddNew As Boolean = True) As Boolean
        If bAddNew Then
            Dim lstItem As New ListViewItem
            lstItem.Text = "<Thêm mới>.."
            lstItem.Tag = ADD_NEW_ITEM
            Me.lvListview.Items.Add(lstItem)
            Dim i As Integer
            ' A ListViewItem already holds one subitem for its Text, so this loop gives
            ' Columns.Count + 1 subitems in total. With 4 columns, that is 5.
            For i = 1 To Me.lvListview.Columns.Count
                lstItem.SubItems.Add("")
            Next
            ' Builds a bold copy of the row's current font so the placeholder stands out from the
            ' data rows.
            lstItem.Font = New Font(lstItem.Font, lstItem.Font.Style Or FontStyle.Bold)
        End If
        ' Only the filling below is inside the Try; an error while adding the placeholder reaches
        ' the caller.
        Try
            ' Each object draws its own row through ShowToListView(lvListview), in collection
            ' order. On success the function returns True; after a caught error it returns False.
            ' The two permission types add no rows.
            Select Case True
                Case TypeClass = TypePhanLoaiObejctBS.BSClassTheoDoiHanhDong  'Cac doi tuong theo doi hanh dong
                    ' mColActions is typed Object, so the For Each and the ShowToListView call are
                    ' resolved at run time.
                    For Each oDoiTuong As Object In Me.mColActions
                        oDoiTuong.ShowToListView(Me.lvListview)
                    Next
                Case TypeClass = TypePhanLoaiObejctBS.BSClassNguoiDung
                    Dim oDoiTuong As BSNguoiDung
                    For Each oDoiTuong In Me.mColNguoiDung
                        oDoiTuong.ShowToListView(Me.lvListview)
                        ' Clearing the loop variable does not affect iteration; For Each assigns
                        ' the next element on the following pass.
                        oDoiTuong = Nothing
                    Next
                Case Me.mvarTypeClass = TypePhanLoaiObejctBS.BSClassMaTenParentCacQuyen
                    Dim oDoiTuong As BLData60.BLMaTenParent
                    For Each oDoiTuong In Me.mColRights
                        oDoiTuong.ShowToListView(Me.lvListview)
                        oDoiTuong = Nothing
                    Next
                Case Me.mvarTypeClass = TypePhanLoaiObejctBS.BSClassNhom
                    Dim oDoiTuong As BSNhom
                    For Each oDoiTuong In Me.mColNhom
                        oDoiTuong.ShowToListView(Me.lvListview)
                        oDoiTuong = Nothing
                    Next
                Case Me.mvarTypeClass = TypePhanLoaiObejctBS.BSClassPhanQuyenNguoiDung
                Case Me.mvarTypeClass = TypePhanLoaiObejctBS.BSClassPhanQuyenNhom
                Case Me.mvarTypeClass = TypePhanLoaiObejctBS.BSClassThoiGianTruyNhap
                    Dim oDoiTuong As BSThoiGianTruyNhap
                    For Each oDoiTuong In Me.mColThoiGianTN
                        oDoiTuong.ShowToListView(Me.lvListview)
                        oDoiTuong = Nothing
                    Next
            End Select
            Return True
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, mLib.sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Only the first selected row is examined. From the Create menu, the action goes ahead only on
    ''' the placeholder row; from the Edit menu, only on an object row. A double-click works on
    ''' either.
    ''' </summary>
    Public Sub lvListview_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvListview.DoubleClick, mnuGroupCreate.Click, mnuGroupEdit.Click
        Try
            If Me.lvListview.SelectedItems.Count = 0 Then
                Exit Sub
            Else
                Dim vDt As Object
                'Neu la tag, tuc la add moi
                vDt = Me.lvListview.SelectedItems(0).Tag
                ' A String Tag marks the placeholder row, so this branch creates a new object of
                ' the current type.
                If TypeName(vDt) = "String" Then
                    If sender Is mnuGroupEdit Or sender Is mnuCopy Then Exit Sub
                    Select Case True
                        Case TypeClass = TypePhanLoaiObejctBS.BSClassNguoiDung
                            ' The new user takes DBWork and DataIOMethod from mColNguoiDung, so
                            ' Save goes through the same settings as the existing users.
                            Dim oNd As New BSNguoiDung
                            oNd.DBWork = Me.mColNguoiDung.DBWork
                            oNd.DataIOMethod = Me.mColNguoiDung.DataIOMethod
                            ' Only when the dialog returns True is the user saved, and only when Save
                            ' returns True is it added to the collection and appended to the list.
                            If oNd.Show(Me.mColNhom, Me.mColRights, "Người dùng") Then
                                If oNd.Save() Then
                                    Me.mColNguoiDung.Add(oNd)
                                    oNd.ShowToListView(Me.lvListview)
                                End If
                            End If
                        Case Me.mvarTypeClass = TypePhanLoaiObejctBS.BSClassMaTenParentCacQuyen
                            ' The rights helper returns the records to display. Each returned
                            ' record is appended as a row; adding records to mColRights is left to
                            ' the helper, which receives that collection.
                            For Each oQuyen As BLMaTenParent In BSSubFunction.CreateInputMaTenParent(Me.mColRights.DBWork, Me.mvarTypeClass, Nothing, Me.mColRights)
                                oQuyen.ShowToListView(Me.lvListview)
                            Next
                        Case Me.mvarTypeClass = TypePhanLoaiObejctBS.BSClassThoiGianTruyNhap
                            ' Remembers the count before InputData so that only later items are
                            ' drawn. With 5 items before and 7 after, the loop skips the first 5
                            ' and shows items 6 and 7. This relies on InputData appending new
                            ' items at the end.
                            Dim nCount As Integer = Me.mColThoiGianTN.Count
                            Me.mColThoiGianTN.InputData("Thời gian truy nhập")
                            For Each oTG As BSThoiGianTruyNhap In Me.mColThoiGianTN
                                If nCount <= 0 Then oTG.ShowToListView(Me.lvListview)
                                nCount -= 1
                            Next
                        Case Me.mvarTypeClass = TypePhanLoaiObejctBS.BSClassNhom
                            ' Same sequence as for a new user: share the collection's DBWork and
                            ' DataIOMethod, show the dialog, save, add to mColNhom, then append a
                            ' row.
                            Dim oNhom As New BSNhom
                            oNhom.DBWork = Me.mColNhom.DBWork
                            oNhom.DataIOMethod = Me.mColNhom.DataIOMethod
                            If oNhom.Show("") Then
                                If oNhom.Save() Then
                                    Me.mColNhom.Add(oNhom)
                                    oNhom.ShowToListView(Me.lvListview)
                                End If
                            End If
                        Case Me.mvarTypeClass = TypePhanLoaiObejctBS.BSClassPhanQuyenNguoiDung
                        Case Me.mvarTypeClass = TypePhanLoaiObejctBS.BSClassPhanQuyenNhom
                    End Select
                Else
                    'Nguoc lai la double click de edit
                    If sender Is mnuGroupCreate Or sender Is mnuCopy Then Exit Sub
                    Select Case True
                        Case TypeClass = TypePhanLoaiObejctBS.BSClassNguoiDung
                            ' Edits the user in the Tag itself, so the object in mColNguoiDung
                            ' changes too. The index overload redraws the existing row in place.
                            Dim oNd As BSNguoiDung = Me.lvListview.SelectedItems(0).Tag
                            If oNd.Show(Me.mColNhom, Me.mColRights, "Người dùng") Then
                                If oNd.Save Then
                                    oNd.ShowToListView(Me.lvListview, Me.lvListview.SelectedItems(0).Index)
                                End If
                            End If
                        Case Me.mvarTypeClass = TypePhanLoaiObejctBS.BSClassMaTenParentCacQuyen
                        Case Me.mvarTypeClass = TypePhanLoaiObejctBS.BSClassTheoDoiHanhDong
                            ' Late-bound Show on the action-log entry; nothing is saved and the
                            ' row is not redrawn.
                            Me.lvListview.SelectedItems(0).Tag.Show()
                        Case Me.mvarTypeClass = TypePhanLoaiObejctBS.BSClassThoiGianTruyNhap
                            ' AndAlso calls Save only when Show returns True. The edited record is
                            ' appended as a new row at the end, and the old row is then removed.
                            ' The new row is not selected, so SelectedItems(0) still refers to the
                            ' old row.
                            Dim oTG As BSThoiGianTruyNhap = Me.lvListview.SelectedItems(0).Tag
                            If oTG.Show() AndAlso oTG.Save() Then
                                oTG.ShowToListView(Me.lvListview)
                                Me.lvListview.Items.Remove(Me.lvListview.SelectedItems(0))
                            End If
                        Case Me.mvarTypeClass = TypePhanLoaiObejctBS.BSClassNhom
                            Dim oNhom As BSNhom = Me.lvListview.SelectedItems(0).Tag
                            If oNhom.Show("") Then
                                If oNhom.Save Then
                                    oNhom.ShowToListView(Me.lvListview, Me.lvListview.SelectedItems(0).Index)
                                End If
                            End If
                        Case Me.mvarTypeClass = TypePhanLoaiObejctBS.BSClassPhanQuyenNguoiDung
                        Case Me.mvarTypeClass = TypePhanLoaiObejctBS.BSClassPhanQuyenNhom

                    End Select
                End If
                Me.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, mLib.sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub


    ''' <summary>
    ''' Does nothing when no row is selected or when the first selected row is the placeholder. Only
    ''' the user, rights and group types collect anything to delete.
    ''' </summary>
    Public Sub mnuGroupDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGroupDelete.Click
        Try
            If Me.lvListview.SelectedItems.Count = 0 OrElse TypeOf Me.lvListview.SelectedItems(0).Tag Is String Then Exit Sub
            Select Case Me.mvarTypeClass
                Case TypePhanLoaiObejctBS.BSClassNguoiDung
                    Dim ocolDoiTuong As New BSColNguoiDung
                    Dim lstItem As ListViewItem
                    Dim oDoiTuong As BSNguoiDung
                    Dim i As Integer
                    ' i counts from 0 alongside the For Each, so SelectedItems(i) is the current
                    ' lstItem. Every selected object goes into a new collection of the matching
                    ' type.
                    For Each lstItem In Me.lvListview.SelectedItems
                        oDoiTuong = Me.lvListview.SelectedItems(i).Tag
                        ocolDoiTuong.Add(oDoiTuong)
                        i += 1
                    Next
                    ' The list view is passed to the helper with the collected users; this handler
                    ' removes no rows itself.
                    BSSubFunction.DeleteUsers(ocolDoiTuong, , Me.lvListview)
                Case TypePhanLoaiObejctBS.BSClassMaTenParentCacQuyen
                    Dim ocolDoiTuong As New BLColMaTenParent
                    Dim lstItem As ListViewItem
                    Dim oDoiTuong As BLMaTenParent
                    Dim i As Integer
                    For Each lstItem In Me.lvListview.SelectedItems
                        oDoiTuong = Me.lvListview.SelectedItems(i).Tag
                        ocolDoiTuong.Add(oDoiTuong)
                        i += 1
                    Next
                    ' The rights helper also receives the current type, alongside the collected
                    ' records and the list view.
                    BSSubFunction.DeleteMaTenParent(Me.mvarTypeClass, ocolDoiTuong, , Me.lvListview)
                Case TypePhanLoaiObejctBS.BSClassNhom
                    Dim ocolDoiTuong As New BSColNhom
                    Dim lstItem As ListViewItem
                    Dim oDoiTuong As BSNhom
                    Dim i As Integer
                    For Each lstItem In Me.lvListview.SelectedItems
                        oDoiTuong = Me.lvListview.SelectedItems(i).Tag
                        ocolDoiTuong.Add(oDoiTuong)
                        i += 1
                    Next
                    BSSubFunction.DeleteGroup(ocolDoiTuong, , Me.lvListview)
                Case TypePhanLoaiObejctBS.BSClassPhanQuyenNguoiDung
                Case TypePhanLoaiObejctBS.BSClassPhanQuyenNhom
            End Select
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, mLib.sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub mnuCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCopy.Click
        Try
            If Me.lvListview.SelectedItems.Count = 0 OrElse TypeOf Me.lvListview.SelectedItems(0).Tag Is String Then Exit Sub
            Select Case True
                Case TypeClass = TypePhanLoaiObejctBS.BSClassNguoiDung
                Case Me.mvarTypeClass = TypePhanLoaiObejctBS.BSClassMaTenParentCacQuyen
                Case Me.mvarTypeClass = TypePhanLoaiObejctBS.BSClassNhom
                Case Me.mvarTypeClass = TypePhanLoaiObejctBS.BSClassPhanQuyenNguoiDung
                Case Me.mvarTypeClass = TypePhanLoaiObejctBS.BSClassPhanQuyenNhom
            End Select
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, mLib.sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Acts only on users; for every other type the matching Case has no body.
    ''' </summary>
    Private Sub mnuResetPassword_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuResetPassword.Click
        Try
            If Me.lvListview.SelectedItems.Count = 0 OrElse TypeOf Me.lvListview.SelectedItems(0).Tag Is String Then Exit Sub
            Select Case True
                Case TypeClass = TypePhanLoaiObejctBS.BSClassNguoiDung
                    Dim oND As BSNguoiDung = Me.lvListview.SelectedItems(0).Tag
                    ' TypeOf Nothing Is String is False, so a row with no Tag passes the guard
                    ' above; this check stops it before the call.
                    If oND Is Nothing Then
                        Exit Sub
                    Else
                        ' The row is not redrawn after the password change.
                        oND.ChangePasswordWithoutOldPassword()
                    End If
                Case Me.mvarTypeClass = TypePhanLoaiObejctBS.BSClassMaTenParentCacQuyen
                Case Me.mvarTypeClass = TypePhanLoaiObejctBS.BSClassNhom
                Case Me.mvarTypeClass = TypePhanLoaiObejctBS.BSClassPhanQuyenNguoiDung
                Case Me.mvarTypeClass = TypePhanLoaiObejctBS.BSClassPhanQuyenNhom
            End Select
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, mLib.sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
