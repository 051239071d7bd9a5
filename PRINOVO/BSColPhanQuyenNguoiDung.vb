''' <summary>The rights of one user (BS_DMUC_QuyenNguoiDung) or one group (BS_DMUC_QuyenNhom).</summary>
Public Class BSColPhanQuyenNguoiDung
    Inherits BLData60.BNHColByCount(Of BSPhanQuyenNguoiDung)

    Public Sub New(ByVal Table As String)
        MyBase.New(Function(x) x.Count)
        TableName = Table
    End Sub

    ''' <summary>The right at position nPos, in the order the rights were added.</summary>
    Default Public ReadOnly Property Item(ByVal nPos As Integer) As BSPhanQuyenNguoiDung
        Get
            Return mCol.GetByIndex(nPos)
        End Get
    End Property

    ''' <summary>Loads the rights of the user or group ParentID (its rows: ID, parent, right, code, name).</summary>
    Public Function LoadByParent(ByVal ParentID As Integer) As Boolean
        Dim cmd = Procedure("_Load_ByParent")
        cmd.Parameters.AddWithValue("@mvarParent", ParentID)
        mCol.Clear()
        Using reader = cmd.ExecuteReader()
            While reader.Read()
                Dim mObj As New BSPhanQuyenNguoiDung(TableName) With {.DBWork = DBWork, .DataIOMethod = DataIOMethod, .ID = reader.GetValue(0)}
                mObj.Quyen.ID = reader.GetValue(2)
                mObj.Quyen.Ma = If(reader.IsDBNull(3), "", reader.GetValue(3))
                mObj.Quyen.Ten = If(reader.IsDBNull(4), "", reader.GetValue(4))
                Add(mObj)
            End While
        End Using
        Return True
    End Function

    ''' <summary>Stores these rights as all the rights of mOwner (a user or a group): its old rows go first.</summary>
    Public Function SaveByParent(ByVal mOwner As Object) As Boolean
        Dim cmd = Procedure("_Delete_ByParent")
        cmd.Parameters.AddWithValue("@mvarParent", mOwner.ID)
        cmd.ExecuteNonQuery()
        For Each mObj As BSPhanQuyenNguoiDung In mCol.Values
            mObj.Parent = mOwner
            mObj.ID = 0
            mObj.TableName = TableName
            mObj.DBWork = DBWork
            mObj.Save()
        Next
        Return True
    End Function

    Public Function ShowToListViewQuyen(ByVal Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        Lv.Items.Clear()
        For Each mObj As BSPhanQuyenNguoiDung In mCol.Values
            mObj.ShowToListView(Lv)
        Next
        Return True
    End Function
End Class
