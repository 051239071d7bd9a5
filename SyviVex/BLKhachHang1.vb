Namespace Global.BL05KhachHang1
    ''' <summary>One customer of DMUC_CHKhachHang (a company when FlagType is 1, an agent when 2): ID, code and name.</summary>
    Public Class BLKhachHang1
        Inherits BLData60.BNHBaseDataClass
        Public Property ID As Integer
        Public Property Ma As String = ""
        Public Property Ten As String = ""
        Public Property FlagType As Integer

        Public Sub New(Optional ByVal Table As String = "DMUC_CHKhachHang")
            TableName = Table
        End Sub

        ''' <summary>Loads the customer of ID (rows: ID, code, name, flag).</summary>
        Public Overrides Function Load() As Boolean
            Dim row = LoadRecord(ID)
            If row IsNot Nothing Then Ma = row(1) : Ten = row(2) : FlagType = row(3)
            Return True
        End Function

        Public Overrides Function ToString() As String
            Return Ten
        End Function
    End Class

    ''' <summary>The customers of one kind (FlagType), for the discount form's combo.</summary>
    Public Class BLColKhachHang1
        Inherits BLData60.BNHBaseDataClass
        Private ReadOnly mCol As New List(Of BLKhachHang1)

        Public Sub New(ByVal Table As String)
            TableName = Table
        End Sub

        ''' <summary>Loads the customers whose FlagType is the one given (all of them for 0); mObjParent is not read.</summary>
        Public Function LoadByFlagType(ByVal FlagType As Integer, ByVal mObjParent As Object) As Boolean
            Dim cmd = Procedure("_Load_ByFlagType")
            cmd.Parameters.AddWithValue("@mvarFlagType", FlagType)
            mCol.Clear()
            For Each row In ReadRows(cmd)
                mCol.Add(New BLKhachHang1(TableName) With {.DBWork = DBWork, .DataIOMethod = DataIOMethod, .ID = row(0), .Ma = row(1), .Ten = row(2), .FlagType = row(3)})
            Next
            Return True
        End Function

        Public Function ShowToComboBox(ByVal cbShow As ComboBox) As Boolean
            cbShow.Items.Clear()
            cbShow.Items.AddRange(mCol.ToArray())
            Return True
        End Function
    End Class
End Namespace
