''' <summary>The access times in a date range (table BS_DATA_ThoiGianTruyNhap).</summary>
Public Class BSColThoiGianTruyNhap
    Inherits BLData60.BNHBaseDataClass
    Implements IEnumerable
    ''' <summary>
    ''' Holds the loaded access times in the order the query returned them. Add appends without
    ''' checking for duplicates.
    ''' </summary>
    Private ReadOnly mCol As New List(Of BSThoiGianTruyNhap)

    Public Sub New()
        TableName = TABLE_ThoiGianTN
    End Sub

    Public Sub Add(ByVal mObj As BSThoiGianTruyNhap)
        mCol.Add(mObj)
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return mCol.Count
        End Get
    End Property

    ''' <summary>Loads the access times whose log-in falls between the two dates (rows: ID, user ID, log-in, log-out).</summary>
    Public Function LoadByLogIn(ByVal NgayDau As Date, ByVal NgayCuoi As Date) As Boolean
        Dim cmd = Procedure("_Load_ByLogIn")
        cmd.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
        cmd.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
        mCol.Clear()
        ' A NULL log-in or log-out becomes Nothing, while the ID column is used as it is.
        For Each row In ReadRows(cmd)
            Dim mObj As New BSThoiGianTruyNhap(TableName) With {.DBWork = DBWork, .DataIOMethod = DataIOMethod, .Title = Title,
                .ID = row(0), .LogIn = If(IsDBNull(row(2)), Nothing, row(2)), .LogOut = If(IsDBNull(row(3)), Nothing, row(3))}
            ' The row carries only the user's ID, so the user object runs its own Load for every
            ' row, which costs one extra query per access time.
            mObj.UserName.DBWork = DBWork
            mObj.UserName.ID = If(IsDBNull(row(1)), 0, row(1))
            mObj.UserName.Load()
            Add(mObj)
        Next
        Return True
    End Function

    ''' <summary>Opens frmThoiGianTruyNhap in input mode: each OK saves one access time and clears the form.</summary>
    Public Function InputData(Optional ByRef frmCaption As String = "", Optional ByRef bIsSaveInput As Boolean = True) As Boolean
        Dim frm As New frmThoiGianTruyNhap
        With frm
            .InputData = True
            .IsSaveInput = bIsSaveInput
            .Col = Me
            .mObject = New BSThoiGianTruyNhap(TableName) With {.DBWork = DBWork, .DataIOMethod = DataIOMethod}
            .mObject.SetControlToObject(frm)
            If Trim(frmCaption) <> "" Then .Text = frmCaption
            .PrepareControls()
            .mObject.ShowObject()
            ' There is no Try here, so exceptions raised while preparing or showing the form reach
            ' the caller.
            InputData = (.ShowDialog() = DialogResult.OK)
        End With
        frm.Dispose()
    End Function

    ''' <summary>
    ''' Lets For Each walk the access times in list order.
    ''' </summary>
    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return mCol.GetEnumerator
    End Function
End Class
