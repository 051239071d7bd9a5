Imports PRINOVO

Namespace Global.BLData60.BLHTableAccountant
    ''' <summary>
    ''' One deduction account (table DMUC_TaiKhoanGiamTru): code, name, note, its parent owners, flag,
    ''' status, level, time of entry and the user who entered it.
    ''' </summary>
    Public Class BLHAccTaiKhoanGiamTru
        Inherits BNHBaseDataClass
        Private mForm As Object
        Private WithEvents txtMa As TextBox
        Private WithEvents txtTen As TextBox
        Private WithEvents txtGhiChu As TextBox
        Private WithEvents txtParentOwners As TextBox
        Private WithEvents txtFlagType As TextBox
        Private WithEvents txtStatus As TextBox
        Public Property ID As Integer
        Public Property Ma As String = ""
        Public Property Ten As String = ""
        Public Property GhiChu As String = ""
        Public Property ParentOwners As String = ""
        Public Property FlagType As Integer
        Public Property Status As Integer
        Public Property CapDo As Integer
        Public Property TGTN As Date = Date.Now
        Public Property NguoiDung As New BSNguoiDung

        Public Sub New(Optional ByVal Table As String = "DMUC_TaiKhoanGiamTru")
            TableName = Table
        End Sub

        ''' <summary>Binds frmTaiKhoanGiamTru's boxes; a change of text in one enables OK.</summary>
        Public Function SetControlToObject(ByVal frm As Object) As Boolean
            mForm = frm
            txtMa = frm.txtMa : txtTen = frm.txtTen : txtGhiChu = frm.txtGhiChu
            txtParentOwners = frm.txtParentOwners : txtFlagType = frm.txtFlagType : txtStatus = frm.txtStatus
            Return True
        End Function

        Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As EventArgs) Handles txtMa.TextChanged, txtTen.TextChanged, txtGhiChu.TextChanged, txtParentOwners.TextChanged, txtFlagType.TextChanged, txtStatus.TextChanged
            If sender.Text.Trim <> "" Then mForm.cmdOk.Enabled = True
        End Sub

        Public Function ShowObject() As Boolean
            txtMa.Text = Ma : txtTen.Text = Ten : txtGhiChu.Text = GhiChu : txtParentOwners.Text = ParentOwners
            txtFlagType.Text = FlagType.ToString : txtStatus.Text = Status.ToString
            Return True
        End Function

        ''' <summary>Takes the boxes; a blank number is 0.</summary>
        Public Function TakeObject() As Boolean
            Ma = txtMa.Text.Trim : Ten = txtTen.Text.Trim : GhiChu = txtGhiChu.Text.Trim : ParentOwners = txtParentOwners.Text.Trim
            FlagType = Val(txtFlagType.Text) : Status = Val(txtStatus.Text)
            Return True
        End Function

        ''' <summary>Inserts the account (output @mvarID) or updates it.</summary>
        Public Overrides Function Save() As Boolean
            Return SaveRecord(ID, ("Ma", Ma), ("Ten", Ten), ("GhiChu", GhiChu), ("ParentOwners", ParentOwners), ("FlagType", FlagType),
                            ("Status", Status), ("CapDo", CapDo), ("TGTN", TGTN), ("NguoiDung", NguoiDung.ID))
        End Function

        ''' <summary>Loads the account of ID (rows: ID, then the fields in the order Save sends them).</summary>
        Public Overrides Function Load() As Boolean
            Dim r = LoadRecord(ID)
            If r IsNot Nothing Then
                Ma = r(1) : Ten = r(2) : GhiChu = r(3) : ParentOwners = r(4) : FlagType = r(5) : Status = r(6) : CapDo = r(7) : TGTN = r(8) : NguoiDung.ID = r(9)
            End If
            Return True
        End Function
    End Class

    ''' <summary>Deduction accounts entered in frmTaiKhoanGiamTru for one user.</summary>
    Public Class BLHColAccTaiKhoanGiamTru
        Inherits BNHBaseDataClass
        Private ReadOnly mCol As New List(Of BLHAccTaiKhoanGiamTru)

        Public Sub New(Optional ByVal Table As String = "DMUC_TaiKhoanGiamTru")
            TableName = Table
        End Sub

        Public Sub Add(ByVal mObj As BLHAccTaiKhoanGiamTru)
            mCol.Add(mObj)
        End Sub

        ''' <summary>Opens frmTaiKhoanGiamTru in input mode for the user mObjLogin: each OK saves one account and clears the form; Done closes.</summary>
        Public Function InputData(Optional ByRef frmCaption As String = "", Optional ByRef bIsSaveInput As Boolean = True, Optional ByVal mObjLogin As BSNguoiDung = Nothing) As Boolean
            Dim frm As New SyviVex.frmTaiKhoanGiamTru
            With frm
                .InputData = True
                .IsSaveInput = bIsSaveInput
                .Col = Me
                .mObject = New BLHAccTaiKhoanGiamTru(TableName) With {.DBWork = DBWork, .DataIOMethod = DataIOMethod, .Title = Title}
                If mObjLogin IsNot Nothing Then .mObject.NguoiDung = mObjLogin
                .mObject.SetControlToObject(frm)
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                .PrepareControls()
                .mObject.ShowObject()
                InputData = (.ShowDialog() = DialogResult.OK)
            End With
            frm.Dispose()
        End Function
    End Class
End Namespace
