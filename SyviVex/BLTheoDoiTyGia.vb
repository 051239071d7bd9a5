''' <summary>One exchange rate (table DATA_CHTheoDoiTyGia): its date, the two currencies, the rate and its source.</summary>
Public Class BLTheoDoiTyGia
    Inherits BLData60.BNHBaseDataClass
    Private Const TABLE_CURRENCY As String = "DMUC_CHDonViTienTe"
    Private mForm As Object
    Private WithEvents txtNgayThang As TextBox
    Private WithEvents txtGiaTri As TextBox
    Private WithEvents txtNguonGoc As TextBox
    Public Property ID As Integer
    Public Property NgayThang As Date = Date.Today
    Public Property Currency1 As New BLData60.BLIndex(TABLE_CURRENCY)
    Public Property Currency2 As New BLData60.BLIndex(TABLE_CURRENCY)
    Public Property GiaTri As Double
    Public Property NguonGoc As String = ""

    Public Sub New()
        TableName = "DATA_CHTheoDoiTyGia"
    End Sub

    Public Sub New(ByVal Table As String)
        TableName = Table
    End Sub

    ''' <summary>Binds frmTheoDoiTyGia's boxes; typing in one enables OK, as the picked currencies do.</summary>
    Public Function SetControlToObject(ByVal frm As Object) As Boolean
        mForm = frm
        txtNgayThang = frm.txtNgayThang
        txtGiaTri = frm.txtGiaTri
        txtNguonGoc = frm.txtNguonGoc
        Return True
    End Function

    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As EventArgs) Handles txtNgayThang.TextChanged, txtGiaTri.TextChanged, txtNguonGoc.TextChanged
        If sender.Text.Trim <> "" Then mForm.cmdOk.Enabled = True
    End Sub

    ''' <summary>Writes the rate into the form; the currency combos keep their pick for a new rate.</summary>
    Public Function ShowObject() As Boolean
        txtNgayThang.Text = NgayThang.ToShortDateString
        txtGiaTri.Text = If(GiaTri = 0, "", GiaTri.ToString)
        txtNguonGoc.Text = NguonGoc
        For Each cbo As ComboBox In {mForm.cboCurrency1, mForm.cboCurrency2}
            Dim mCurrency As BLData60.BLIndex = If(cbo Is mForm.cboCurrency1, Currency1, Currency2)
            For Each mItem As BLData60.BLIndex In cbo.Items
                If mItem.ID = mCurrency.ID Then cbo.SelectedItem = mItem
            Next
        Next
        Return True
    End Function

    ''' <summary>Takes the date (checked by the form), the currencies picked, the rate and the source.</summary>
    Public Function TakeObject() As Boolean
        Try
            If txtNgayThang.Text.Trim <> "" Then NgayThang = CDate(txtNgayThang.Text.Trim)
            If mForm.cboCurrency1.SelectedItem IsNot Nothing Then Currency1 = mForm.cboCurrency1.SelectedItem
            If mForm.cboCurrency2.SelectedItem IsNot Nothing Then Currency2 = mForm.cboCurrency2.SelectedItem
            GiaTri = If(txtGiaTri.Text.Trim = "", 0, CDbl(txtGiaTri.Text.Trim))
            NguonGoc = txtNguonGoc.Text.Trim
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>Inserts the rate (output @mvarID) or updates it.</summary>
    Public Overrides Function Save() As Boolean
        Return SaveRecord(ID, ("NgayThang", NgayThang), ("Currency1", Currency1.ID), ("Currency2", Currency2.ID), ("GiaTri", GiaTri), ("NguonGoc", NguonGoc))
    End Function

    Public Overrides Function Delete() As Boolean
        Dim cmd = Procedure("_Delete")
        cmd.Parameters.AddWithValue("@mvarID", ID)
        cmd.ExecuteNonQuery()
        Return True
    End Function

    ''' <summary>Adds a row: date, first and second currency, rate, source; Tag is this rate.</summary>
    Public Function ShowToListView(ByVal Lv As ListView) As Boolean
        Dim item As ListViewItem = Lv.Items.Add(NgayThang.ToShortDateString)
        item.SubItems.AddRange({Currency1.ToString, Currency2.ToString, GiaTri.ToString, NguonGoc})
        item.Tag = Me
        Return True
    End Function

    Public Overrides Function ToString() As String
        Return Currency1.ToString & "/" & Currency2.ToString & " " & GiaTri
    End Function
End Class
