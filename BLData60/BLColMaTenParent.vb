''' <summary>A code/name list (BLMaTenParent entries) of one table, loaded from TableName_Load_All.</summary>
Public Class BLColMaTenParent
    Inherits BNHColByCount(Of BLMaTenParent)

    Public Sub New()
        ' The key of each entry is its Count, the number BLMaTenParent's shared counter gives it
        ' when it is made, so distinct entries never clash and they list in the order they were
        ' created.
        MyBase.New(Function(x) x.Count)
    End Sub

    Public Sub New(ByVal Table As String)
        Me.New()
        TableName = Table
    End Sub

    Public Function LoadAll() As Boolean
        Try
            ' The rows are read before mCol.Clear, so if the read throws, the catch returns False
            ' and the list keeps its old entries.
            Dim cmd = Procedure("_Load_All")
            Dim rows = ReadRows(cmd)
            mCol.Clear()
            ' Maps each row's ID to its entry for the second pass. If an ID appears twice, the
            ' last entry wins here, but both entries are still added to the list.
            Dim byID As New Dictionary(Of Integer, BLMaTenParent)
            For Each row In rows
                Dim mObj As New BLMaTenParent(TableName) With {.DBWork = DBWork, .DataIOMethod = DataIOMethod, .Title = Title,
                    .ID = row(0), .Ma = If(IsDBNull(row(1)), "", row(1)), .Ten = If(IsDBNull(row(2)), "", row(2)),
                    .GhiChu = If(IsDBNull(row(3)), "", row(3))}
                byID(mObj.ID) = mObj
                Add(mObj)
            Next
            ' Parents are linked only after every entry exists, so a parent row that comes after
            ' its child still resolves. For example, row (5, …, parent 2) gets entry 2 as Parent.
            ' A parent ID that is NULL or not among the rows leaves Parent as Nothing.
            For Each row In rows
                If Not IsDBNull(row(4)) AndAlso byID.ContainsKey(row(4)) Then byID(row(0)).Parent = byID(row(4))
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>Adds a row per entry to the list, after an "Add New..." row when AddItem.</summary>
    Public Function ShowToListView(ByVal Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        ' This row's Tag is a string, while each entry row's Tag is its BLMaTenParent, so a
        ' handler can tell them apart by Tag.
        If AddItem Then Lv.Items.Add("Add New...").Tag = "BNH_ADD_NEW"
        For Each mObj As BLMaTenParent In mCol.Values
            mObj.ShowToListView(Lv)
        Next
        Return True
    End Function

    ''' <summary>
    ''' Enters new entries in a dialog (code, name, note), each belonging to mObjParent: each OK adds
    ''' one to the list, and saves it when bIsSaveInput; Done closes.
    ''' </summary>
    Public Function InputData(Optional ByVal frmCaption As String = "", Optional ByVal bIsSaveInput As Boolean = True,
                              Optional ByVal bIsReadOnly As Boolean = False, Optional ByVal mObjParent As BLMaTenParent = Nothing) As Boolean
        Using frm As New frmMaTenParent
            frm.Text = If(frmCaption.Trim <> "", frmCaption, Title)
            AddHandler frm.cmdOK.Click,
                Sub()
                    Dim mObj As New BLMaTenParent(TableName) With {.DBWork = DBWork, .DataIOMethod = DataIOMethod, .Title = Title,
                        .Ma = frm.txtMa.Text.Trim, .Ten = frm.txtTen.Text.Trim, .GhiChu = frm.txtGhiChu.Text.Trim, .Parent = mObjParent}
                    ' If the save fails, SaveRecord shows its message and the entry is neither
                    ' added nor cleared, so the user can correct the boxes. When bIsSaveInput is
                    ' False, the entry is added with ID 0.
                    If bIsSaveInput AndAlso Not mObj.Save() Then Exit Sub
                    Add(mObj)
                    frm.txtMa.Text = "" : frm.txtTen.Text = "" : frm.txtGhiChu.Text = ""
                    frm.txtMa.Select()
                End Sub
            ' Only the Done button carries DialogResult.OK, so this is True when Done closes the
            ' dialog and False when the window is closed any other way.
            Return frm.ShowDialog() = DialogResult.OK
        End Using
    End Function
End Class
