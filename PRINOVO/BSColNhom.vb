''' <summary>The groups of users, kept by each group's Count; loaded from TableName_Load_All.</summary>
Public Class BSColNhom
    Inherits BLData60.BNHColByCount(Of BSNhom)

    ''' <summary>
    ''' Passes the base collection the key selector x.Count, so each group is keyed by its own Count
    ''' value rather than by its database ID.
    ''' </summary>
    Public Sub New()
        MyBase.New(Function(x) x.Count)
        TableName = "BS_DMUC_Nhom"
    End Sub

    Public Function LoadAll() As Boolean
        Try
            ' The rows are read before the collection is cleared, so a failed query leaves the
            ' previously loaded groups in place.
            Dim oRows = ReadRows(Procedure("_Load_All"))
            mCol.Clear()
            For Each mRow As Object() In oRows
                ' Each group takes the collection's connection, I/O method and title, so it can
                ' later load or save itself. The columns are read as ID, name, description, level
                ' and code, and a NULL becomes 0 or an empty string.
                Dim mObj As New BSNhom(TableName)
                mObj.DBWork = DBWork
                mObj.DataIOMethod = DataIOMethod
                mObj.Title = Title
                mObj.ID = IIf(IsDBNull(mRow(0)), 0, mRow(0))
                mObj.GroupName = IIf(IsDBNull(mRow(1)), "", mRow(1))
                mObj.Description = IIf(IsDBNull(mRow(2)), "", mRow(2))
                mObj.CapDo = IIf(IsDBNull(mRow(3)), 0, mRow(3))
                mObj.GroupCode = IIf(IsDBNull(mRow(4)), "", mRow(4))
                Add(mObj)
            Next
            Return True
        Catch Exp As Exception
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' The group objects themselves become the items, so the combo shows each one through its
    ''' ToString and SelectedItem gives back a BSNhom.
    ''' </summary>
    Public Function ShowToComboBox(ByRef cbShow As ComboBox) As Boolean
        cbShow.Items.Clear()
        For Each mObj As BSNhom In mCol.Values
            cbShow.Items.Add(mObj)
        Next
        Return True
    End Function

    ''' <summary>Enters several groups in frmNhom's input mode; each OK saves one and adds it here.</summary>
    Public Function InputData(Optional ByRef frmCaption As String = "", Optional ByRef bIsSaveInput As Boolean = True) As Boolean
        Dim frm As New frmNhom
        Try
            With frm
                .InputData = True
                .IsSaveInput = bIsSaveInput
                .Col = Me
                .mObject = New BSNhom(TableName)
                .mObject.DBWork = DBWork
                .mObject.DataIOMethod = DataIOMethod
                ' The new object is bound to the form's controls before PrepareControls and
                ' ShowObject, because both of them write into those controls.
                .mObject.SetControlToObject(frm)
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                .PrepareControls()
                .mObject.ShowObject()
                ' Returns True only when the dialog closes with OK.
                InputData = (.ShowDialog() = DialogResult.OK)
            End With
            frm.Dispose()
        Catch Exp As Exception
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>Lists the groups in frmListviewBS, where they are added, edited and deleted.</summary>
    Public Function UpdateData(ByRef mObjLogin As BSNguoiDung, Optional ByRef frmMDI As Form = Nothing) As Boolean
        Dim mfrm As New frmListviewBS
        With mfrm
            If Not frmMDI Is Nothing Then .MdiParent = frmMDI
            .TypeClass = BSSubFunction.TypePhanLoaiObejctBS.BSClassNhom
            .mColNhom = Me
            .UserLogin = mObjLogin
            .ShowCollectionToListview(True)
            ' Show is non-modal, so the function returns True at once while the list form stays
            ' open. When frmMDI is given, the list opens as an MDI child of it.
            .Show()
        End With
        Return True
    End Function
End Class
