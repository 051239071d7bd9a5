Imports System.Data.SqlClient

''' <summary>The groups of users, kept by each group's Count; loaded from TableName_Load_All.</summary>
Public Class BSColNhom
    Inherits BLData60.BNHBaseDataClass
    Implements IEnumerable

    Private mCol As SortedList

    Public Sub New()
        mCol = New SortedList
        TableName = "BS_DMUC_Nhom"
    End Sub

    Public Sub Add(ByRef mObj As BSNhom)
        Try
            mCol.Add(mObj.Count, mObj)
        Catch Exp As Exception
            MessageBox.Show(Exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub Remove(ByRef mObj As Object)
        mCol.Remove(mObj.Count())
    End Sub

    Public Sub RemoveAll()
        mCol.Clear()
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return mCol.Count
        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return mCol.Values.GetEnumerator
    End Function

    Public Function LoadAll() As Boolean
        Dim mCom As New SqlCommand(TableName & "_Load_All", DBWork)
        Try
            mCom.CommandType = CommandType.StoredProcedure
            Dim oRows = ReadRows(mCom)
            mCol.Clear()
            For Each mRow As Object() In oRows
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
                .mObject.SetControlToObject(frm)
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                .PrepareControls()
                .mObject.ShowObject()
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
            .Show()
        End With
        Return True
    End Function
End Class
