Imports BLData60.BNHEnumData

Public Class BSSubFunction
    ''KEY ENCRYT/DECRYTING
    Public Const KEY_CRYT As String = mLib.KEY_CRYT
    Public Shared Function Decrypting(ByRef Value As String) As Boolean
        Dim pCrypt As New BSSymmCrypto
        pCrypt.SetSymmProvider(BSSymmCrypto.SymmProvEnum.DES)
        Value = pCrypt.Decrypting(Value, KEY_CRYT)
        Return True
    End Function
    Public Shared Function Encrypting(ByRef Value As String) As Boolean
        Dim pCrypt As New BSSymmCrypto
        pCrypt.SetSymmProvider(BSSymmCrypto.SymmProvEnum.DES)
        Value = pCrypt.Encrypting(Value, KEY_CRYT)
        Return True
    End Function

    ''These class ...PhanLoaiObejctBS.. dieu khien: Insert/Update/Delete
    Public Enum TypePhanLoaiObejctBS
        BSClassNguoiDung = &H1
        BSClassNhom = &H2
        BSClassPhanQuyenNguoiDung = &H3
        BSClassPhanQuyenNhom = &H4
        BSClassMaTenParentCacQuyen = &H5
        BSClassThoiGianTruyNhap = &H6
        BSClassTheoDoiHanhDong = &H7
    End Enum
    Public Shared Function ShowSpyTracerTime(ByRef SQLOpen As SqlClient.SqlConnection, _
                                                ByRef DataIO As BNHDatabeseIOMethod, _
                                                            ByRef NgayDau As Date, ByRef NgayCuoi As Date, _
                                                            Optional ByRef frmMDI As Form = Nothing) As Boolean
        Try
            Dim mColObj As New BSColThoiGianTruyNhap
            mColObj.DBWork = SQLOpen
            mColObj.DataIOMethod = DataIO
            Dim bSucces As Boolean
            bSucces = mColObj.LoadByLogIn(NgayDau, NgayCuoi)
            If bSucces Then
                Dim frmList As New frmListviewBS
                With frmList
                    If frmMDI IsNot Nothing Then
                        .MdiParent = frmMDI
                    End If
                    ''Gan kieu phan loai Object...la Lop mColRights
                    .TypeClass = TypePhanLoaiObejctBS.BSClassThoiGianTruyNhap
                    .Text = "Danh sách truy nhập từ: " & NgayDau & " đến: " & NgayCuoi & "   -   Tổng số lượt truy nhập: " & mColObj.Count
                    ''Gan lop mColRights duoc tao truoc do vao lop Form liet ke::::.
                    .mColThoiGianTN = mColObj
                    ''Tien hanh liet ke TapHop bien mColRights
                    ''len Listview cua Form 'frmListview'
                    .ShowCollectionToListview(True)
                    ''Hien thi Form liet ke.
                    .Show()
                End With
            End If
            Return bSucces

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Shared Function UpdateDataRights(ByRef mColRight As BLData60.BLColMaTenParent, ByRef frmMDI As Form) As Boolean
        Try
            Dim frmList As New frmListviewBS
            With frmList
                If frmMDI IsNot Nothing Then
                    .MdiParent = frmMDI
                End If
                ''Gan kieu phan loai Object...la Lop mColRights
                .TypeClass = TypePhanLoaiObejctBS.BSClassMaTenParentCacQuyen
                .mColRights = mColRight
                ''Gan lop mColRights duoc tao truoc do vao lop Form liet ke::::.
                ''Tien hanh liet ke TapHop bien mColRights
                ''len Listview cua Form 'frmListview'
                .ShowCollectionToListview(True)
                ''Hien thi Form liet ke.
                .Show()
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''Procedure nay thuc hien dien Thong tin Data cho cac Name cac Objects
    ''Vi du: Tao quyen..ma quyen, ten quyen..ghi chu quyen.
    ''=========Tao quyen co ten mac dinh cua 3 name: Ma quyen, Ten quyen, Ghi chu=====
    ''Code nay dung tao trinh Form Cha dua cho cac trinh Form Tien - duoc Kick hoat tu Form Cha.
    ''...QUAN TRONG: khong can dung ham nay khi Dialog Form...objForm.show dialog
    Friend Shared Function CreateInputMaTenParent(ByRef SQLOpen As SqlClient.SqlConnection, _
                                                    ByRef TypeCreate As TypePhanLoaiObejctBS, ByRef mObjParent As BLData60.BLMaTenParent, _
                                                    Optional ByRef mColAdd As BLData60.BLColMaTenParent = Nothing) As BLData60.BLColMaTenParent
        Try
            Dim mColThem As New BLData60.BLColMaTenParent
            Select Case TypeCreate
                Case TypePhanLoaiObejctBS.BSClassMaTenParentCacQuyen
                    mColThem = New BLData60.BLColMaTenParent("BS_DMUC_Quyen")
                    mColThem.Title = "Các quyền"
            End Select
            With mColThem
                .DBWork = SQLOpen
                .DataIOMethod = BNHDatabeseIOMethod.SQLDataAdapter
                ''Ke thua thuoc tinh lop Parent qua mObjParent
                .InputData(mColThem.Title, , , mObjParent)
            End With
            ''..add vao Collection Keo VAO
            ''Truyen vao lop mColRight gian tiep
            If mColAdd IsNot Nothing Then
                For Each oData As BLData60.BLMaTenParent In mColThem
                    mColAdd.Add(oData)
                    oData = Nothing
                Next
            End If
            Return mColThem
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''Procedure nay thuc hien: Tuy vao truong hop Xac nhan:: Yes/No
    ''Vi du: Select,...mot,nhieu phan tu roi Xoa, neu Xac nhan:Yes se xoa, nguoc lai thi No coi nhu Huy bo lenh Xoa.
    ''..QUAN TRONG
    'Tuy thuoc vao TapHop Object, muon xoa phan tu nao can khai bao Coll cho No
    Friend Shared Function DeleteMaTenParent(ByRef TypeDelete As TypePhanLoaiObejctBS, _
                        ByRef mColDel As BLData60.BLColMaTenParent, _
                            Optional ByRef mColEffect As BLData60.BLColMaTenParent = Nothing, _
                                Optional ByRef lvShow As ListView = Nothing) As Boolean
        Try
            Dim sMsg As String
            Select Case True
                Case TypeDelete = TypePhanLoaiObejctBS.BSClassMaTenParentCacQuyen
                    sMsg = "Xoá các quyền này?" & vbCr & vbCr & "Nếu xoá sẽ không có cách nào khôi phục lại được!"
            End Select
            If MessageBox.Show(sMsg, "Xoá đối tượng", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then
                Exit Function
            End If

            For Each oObj As BLData60.BLMaTenParent In mColDel
                ''Tien hanh xoa
                If oObj.Delete Then
                    ''Tra ve cho lop de Remove Key tuong ung trong Colleciton
                    If mColEffect IsNot Nothing Then
                        mColEffect.Remove(oObj)
                    End If
                    If lvShow IsNot Nothing Then
                        lvShow.Items.Remove(lvShow.Items.Cast(Of ListViewItem).First(Function(x) x.Tag Is oObj))
                    End If
                End If
                oObj = Nothing
            Next
            ''Remove het trong lop cha chua no
            mColDel.RemoveAll()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''Procedure nay thuc hien: Tuy vao truong hop Xac nhan:: Yes/No
    ''Vi du: Select,...mot,nhieu phan tu roi Xoa, neu Xac nhan:Yes se xoa, nguoc lai thi No coi nhu Huy bo lenh Xoa.
    ''..QUAN TRONG
    'Tuy thuoc vao TapHop Object, muon xoa phan tu nao can khai bao Coll cho No
    Public Shared Function DeleteGroup(ByRef mColDel As BSColNhom, _
                            Optional ByRef mColEffect As BSColNhom = Nothing, _
                                    Optional ByRef lvShow As ListView = Nothing) As Boolean
        Try
            Dim sMsg As String
            sMsg = "Xoá các nhóm này và các Người dùng trong nhóm?" & vbCr & vbCr & "Nếu xoá sẽ không có cách nào khôi phục lại được!"
            If MessageBox.Show(sMsg, "Xoá nhóm", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then
                Exit Function
            End If
            For Each oObj As BSNhom In mColDel
                ''Tien hanh xoa
                If oObj.Delete Then
                    ''Tra ve cho lop de Remove Key tuong ung trong Colleciton
                    If mColEffect IsNot Nothing Then
                        mColEffect.Remove(oObj)
                    End If
                    If lvShow IsNot Nothing Then
                        lvShow.Items.Remove(lvShow.Items.Cast(Of ListViewItem).First(Function(x) x.Tag Is oObj))
                    End If
                End If
                oObj = Nothing
            Next
            ''Remove het trong lop cha chua no
            mColDel.RemoveAll()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Shared Function DeleteUsers(ByRef mColDel As BSColNguoiDung, _
                            Optional ByRef mColEffect As BSColNguoiDung = Nothing, _
                                    Optional ByRef lvShow As ListView = Nothing) As Boolean
        Try
            Dim sMsg As String
            sMsg = "Xoá các Người dùng này?" & vbCr & vbCr & "Nếu xoá sẽ không có cách nào khôi phục lại được!"
            If MessageBox.Show(sMsg, "Xoá người dùng", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then
                Exit Function
            End If
            For Each oObj As BSNguoiDung In mColDel
                ''Tien hanh xoa
                If oObj.Delete Then
                    ''Tra ve cho lop de Remove Key tuong ung trong Colleciton
                    If mColEffect IsNot Nothing Then
                        mColEffect.Remove(oObj)
                    End If
                    If lvShow IsNot Nothing Then
                        lvShow.Items.Remove(lvShow.Items.Cast(Of ListViewItem).First(Function(x) x.Tag Is oObj))
                    End If
                End If
                oObj = Nothing
            Next
            ''Remove het trong lop cha chua no
            mColDel.RemoveAll()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

End Class
