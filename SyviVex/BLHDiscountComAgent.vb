Imports System.Data.SqlClient
Imports PRINOVO

''' <summary>
''' One discount of a company or agent (table DATA_CHDiscountComAgent): from its date, the F&amp;B,
''' room, minibar, laundry and other-services discounts for stays of DayFrom to DayTo days, its
''' level, note, the user who entered it and when. The empty date is 1/1/1900.
''' </summary>
Public Class BLHDiscountComAgent
    Inherits BLData60.BNHBaseDataClass
    Private Shared mintCount As Integer
    Private ReadOnly mvarCountMe As Integer
    Public Property ID As Integer
    Public Property Parent As Integer
    Public Property ComAgent As New BL05KhachHang1.BLKhachHang1
    Public Property NgayThang As Date = #1/1/1900#
    Public Property DiscountFB As Double
    Public Property DiscountRoom As Double
    Public Property DiscountMiniBar As Double
    Public Property DiscountLaundry As Double
    Public Property DiscountOtherSerices As Double
    Public Property NguoiDung As New BSNguoiDung
    Public Property CapDo As Integer
    Public Property TGTN As Date = Date.Now
    Public Property FlagType As Integer
    Public Property Status As Integer
    Public Property GhiChu As String = ""
    Public Property DayFrom As Integer
    Public Property DayTo As Integer

    Public Sub New()
        mintCount += 1
        mvarCountMe = mintCount
        TableName = "DATA_CHDiscountComAgent"
    End Sub

    Public Sub New(ByVal Table As String)
        Me.New()
        TableName = Table
    End Sub

    ''' <summary>The creation number of this instance, the key the collection files it under.</summary>
    Public ReadOnly Property Count() As Integer
        Get
            Return mvarCountMe
        End Get
    End Property

    ''' <summary>Inserts the discount (output @mvarID) or updates it.</summary>
    Public Overrides Function Save() As Boolean
        Return SaveRecord(ID, ("Parent", Parent), ("ComAgent", ComAgent.ID), ("NgayThang", NgayThang), ("DiscountFB", DiscountFB),
                        ("DiscountRoom", DiscountRoom), ("DiscountMiniBar", DiscountMiniBar), ("DiscountLaundry", DiscountLaundry),
                        ("DiscountOtherSerices", DiscountOtherSerices), ("NguoiDung", NguoiDung.ID), ("CapDo", CapDo), ("TGTN", TGTN),
                        ("FlagType", FlagType), ("Status", Status), ("GhiChu", GhiChu), ("DayFrom", DayFrom), ("DayTo", DayTo))
    End Function

    Public Overrides Function Delete() As Boolean
        Dim cmd = Procedure("_Delete")
        cmd.Parameters.AddWithValue("@mvarID", ID)
        cmd.ExecuteNonQuery()
        Return True
    End Function

    Public Overrides Function Load() As Boolean
        Dim cmd = Procedure("_Load")
        cmd.Parameters.AddWithValue("@mvarID", ID)
        Return Fill(cmd)
    End Function

    ''' <summary>Loads the latest discount of the company or agent whose day range holds DayFrom to DayTo; ID stays 0 when none does.</summary>
    Public Function LoadByComAgentAndDay(ByVal nIDComAgent As Integer, ByVal nDayFrom As Integer, ByVal nDayTo As Integer) As Boolean
        Dim cmd = Procedure("_Load_ByComAgentAndDay")
        cmd.Parameters.AddWithValue("@mvarComAgent", nIDComAgent)
        cmd.Parameters.AddWithValue("@mvarDayFrom", nDayFrom)
        cmd.Parameters.AddWithValue("@mvarDayTo", nDayTo)
        Return Fill(cmd)
    End Function

    ''' <summary>Takes the fields from the first row (the 17 columns in the collection's order), then the company or agent and the user.</summary>
    Private Function Fill(ByVal cmd As SqlCommand) As Boolean
        For Each r In ReadRows(cmd).Take(1)
            ID = r(0) : Parent = r(1) : ComAgent.ID = r(2) : NgayThang = r(3)
            DiscountFB = r(4) : DiscountRoom = r(5) : DiscountMiniBar = r(6) : DiscountLaundry = r(7) : DiscountOtherSerices = r(8)
            NguoiDung.ID = r(9) : CapDo = r(10) : TGTN = r(11) : FlagType = r(12) : Status = r(13) : GhiChu = r(14) : DayFrom = r(15) : DayTo = r(16)
        Next
        ComAgent.DBWork = DBWork
        NguoiDung.DBWork = DBWork
        Return ComAgent.Load() AndAlso NguoiDung.Load()
    End Function

    Private Function Cells() As String()
        Return {ComAgent.Ten, NgayThang.ToShortDateString, DayFrom & "-" & DayTo, DiscountRoom.ToString, DiscountFB.ToString,
                DiscountMiniBar.ToString, DiscountLaundry.ToString, DiscountOtherSerices.ToString, GhiChu}
    End Function

    ''' <summary>Adds a row: company or agent, date, days, room, F&amp;B, minibar, laundry and other discounts, note; Tag is this discount.</summary>
    Public Function ShowToListView(ByVal Lv As ListView) As Boolean
        Dim values = Cells()
        Dim item As ListViewItem = Lv.Items.Add(values(0))
        item.SubItems.AddRange(values.Skip(1).ToArray())
        item.Tag = Me
        Return True
    End Function

    ''' <summary>Adds a grid row with the same cells as the list; Tag is this discount.</summary>
    Public Function ShowToXceedGrid(ByVal grid As Xceed.Grid.GridControl) As Boolean
        Dim r As Xceed.Grid.DataRow = grid.DataRows.AddNew
        Dim values = Cells()
        For i = 0 To values.Length - 1
            r.Cells(i).Value = values(i)
        Next
        r.Tag = Me
        Return True
    End Function

    Public Overrides Function ToString() As String
        Return ComAgent.Ten & " " & DayFrom & "-" & DayTo
    End Function
End Class
