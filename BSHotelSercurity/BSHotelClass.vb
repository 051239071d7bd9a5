''' <summary>
''' Holds only the two nested enums below; other code reaches them by the qualified path, as in
''' BSHotelEnumConst.SystemActionID.ChangeSystemOption in BSActionEnum further down.
''' </summary>
Public Class BSHotelEnumConst

    ''' <summary>
    ''' Numeric codes, one per table. The number, not the member name, is what crosses into other
    ''' types: BSTable.TuyChon, for example, takes its value 49 straight from DMUC_CHTuyChon.
    ''' Changing a number therefore changes every alias built on it.
    ''' </summary>
    Enum SystemTableID
        DMUC_FODonGiaPhong = 1
        DMUC_FODonGiaHangHoa = 2
        DMUC_FODonGiaDichVu = 3
        DMUC_CHNhomHang = 4
        DMUC_FOTrangThaiPhong = 5
        DMUC_FOLoaiPhong = 6
        DMUC_CHTinhTrang = 7
        DMUC_CHPhanLoaiGiayTo = 8
        DMUC_CHHangHoaDichVu = 9
        DMUC_CHDoDung = 10
        DMUC_FOMiniBar = 11
        DATA_FOChiTietDinhMucHangHoaMiniBar = 12
        DMUC_FOPhong = 13
        DATA_FOChiTietDoDungTrongPhong = 14
        DATA_CHThongTinGiayTo = 15
        DMUC_FONhaHang = 16
        DMUC_CHPhanLoaiKhachHang = 17
        DMUC_CHKhachHang = 18
        DATA_FOGiaoDichDienThoai = 19
        DMUC_CHDonViTienTe = 20
        DATA_FOTransactRooms = 21
        DMUC_FOGuestTitle = 22
        DMUC_FOGuestType = 23
        DMUC_CHGuestLanguages = 24
        DMUC_FOGuestSource = 25
        DMUC_CHCreditCardMadeBy = 26
        DMUC_FOReservationMarket = 27
        DMUC_CHPaymentMethod = 28
        DMUC_CHQuocGia = 29
        DMUC_FODiscountAuthority = 30
        DMUC_FOSpecial = 31
        DMUC_FOPackages = 32
        DMUC_FODiscountReason = 33
        DMUC_FOReservationSource = 34
        DMUC_FOReservationType = 35
        DMUC_FORateCode = 36
        DATA_FOPaymentExpenses = 37
        DATA_FOFlyInformation = 38
        DATA_FOReservation = 39
        DATA_FOGuest = 40


        ''' <summary>
        ''' The BS_-prefixed members take the contiguous run 41 to 47; one more,
        ''' BS_DATA_TheoDoiGiaTri, sits on its own at 89.
        ''' </summary>
        BS_DATA_ThoiGianTruyNhap = 41
        BS_DMUC_Nhom = 42
        BS_DMUC_NguoiDung = 43
        BS_DMUC_Quyen = 44
        BS_DMUC_QuyenNguoiDung = 45
        BS_DMUC_QuyenNhom = 46
        BS_DATA_TheoDoiHoatDong = 47

        DATA_CHTheoDoiTyGia = 48
        DMUC_CHTuyChon = 49
        DATA_FOMessage = 50
        DATA_FOTracerMessage = 51
        DATA_CHTheoDoiGiaTri = 52
        DATA_FOGroupFolio = 53
        DATA_FOChiTietGiaoDichNhaHang = 54

        DMUC_CHTaiKhoanThongKe = 55

        DATA_FOGiaoDichNhaHang = 56
        DMUC_CHKieuThanhToan = 57
        DATA_CHAcountSummaryReport = 58
        DATA_CHAccountBalanceReport = 59
        DATA_FOChiTietGiaoDichMiniBar = 60
        DATA_FOChiTietGiaoDichLaundry = 61
        DATA_FOChiTietGiaoDichHangHoaDichVuKhac = 62
        DATA_FOFolio = 63
        DATA_FOGroupFolioPayment = 64

        DATA_FOGiaoDichHangHoaMiniBar = 65
        DATA_GiaoDichHangHoaDichVuKhac = 66
        DATA_GiaoDichQuanAoGiatLa = 67
        DATA_HSKRoomStatus = 68
        DATA_HSKRoomAssignment = 69

        DATA_CHCustomerDiscount = 70
        DATA_CHCustomerFree = 71
        DATA_CHCustomerFreeItem = 72
        DMUC_TaiKhoanGiamTru = 73

        DMUC_CHResortServices = 74
        DATA_CHCheckTicket = 75
        DATA_CHKhachHang2 = 76
        DATA_CHTicket = 77
        DATA_CHChiTietTicket = 78

        DMUC_RSKindTicket = 79
        DMUC_CHLocation = 80
        DATA_RSMassage = 81
        DATA_RSGirl = 82
        DATA_FORebate = 83

        DATA_HSKDetailSupuvisorCheckList = 84
        DATA_HSKSupervisorCheckList = 85
        DATA_BOMGiaoDichDienThoai = 86
        DMUC_HSKPQuanAoGiatLa = 87

        DATA_HSKBlockRooms = 88
        BS_DATA_TheoDoiGiaTri = 89

        DATA_FONightAuditor = 90
        DMUC_FBTable = 91
        DATA_FOInvoiceVAT = 92
        DMUC_CHTaiKhoan = 93
        DATA_FOPostingCode = 94
        DMUC_CHDinhMucSanPham = 95
        DATA_KHPhieuXuatNhap = 96
        DATA_KHDonHangXuatNhap = 97
        DATA_FOChiTietDinhMucNhaHang = 98
        DATA_CHNightTemp = 99
        DATA_ARReminderLetter = 100
        DATA_ARAcountName = 101
        DATA_ARDetails = 102
        DATA_ARTransferTracer = 103
        DATA_HSKPLostFound = 104
        DATA_FOEvents = 105
        DATA_FOTicket = 106
        DMUC_CHDinhNghiaTK = 107
        ''' <summary>
        ''' Numbering jumps here from 107 to 110, so no member holds 108 or 109.
        ''' </summary>
        DMUC_CHDoTieuHaoPhong = 110
        DATA_FOSpyPrintFolio = 111
        DATA_FOCancellationReason = 112
        DMUC_FOCancelReason = 113
        DATA_FOExtraCharge = 114
        DATA_HSKPRoomAttendant = 115
        DMUC_FOPackagesDetails = 116
    End Enum

    ''' <summary>
    ''' Numeric codes for user actions, grouped mostly in runs of New/Show/Update/Delete per area.
    ''' They travel as plain integers, for example as the nActionID that ShowSpyTracerAction passes
    ''' to the action loader.
    ''' </summary>
    Enum SystemActionID
        
        ''' <summary>
        ''' The first four codes are 1, 2, 4 and 5; no member in this enum holds 3.
        ''' </summary>
        InsertData = 1
        ShowData = 2
        UpdateData = 4
        DeleteData = 5
        
        ''' <summary>
        ''' Cancellation and DeleteData both equal 5, so an integer 5 cannot tell them apart. A
        ''' conversion of 5 back to a name yields only one of the two.
        ''' </summary>
        Cancellation = 5
        NewReservation = 6
        ShowReservation = 7
        UpdateReservation = 8
        DeleteReservation = 9
        CancelReservation = 10

        ''' <summary>
        ''' Each area from here to OtherServices uses four consecutive numbers; for example InHouse
        ''' takes 11 to 14, and CancelInHouse adds a fifth, 15.
        ''' </summary>
        NewInHouse = 11
        ShowInHouse = 12
        UpdateInHouse = 13
        DeleteInHouse = 14
        CancelInHouse = 15

        NewGuest = 16
        ShowGuest = 17
        UpdateGuest = 18
        DeleteGuest = 19

        NewCompany = 20
        ShowCompany = 21
        UpdateCompany = 22
        DeleteCompany = 23

        NewAgent = 24
        ShowAgent = 25
        UpdateAgent = 26
        DeleteAgent = 27

        NewMiniBar = 28
        ShowMiniBar = 29
        UpdateMiniBar = 30
        DeleteMinibar = 31

        NewLaundry = 32
        ShowLaundry = 33
        UpdateLaundry = 34
        DeleteLaundry = 35

        NewFB = 36
        ShowFB = 37
        UpdateFB = 38
        DeleteFB = 39

        NewOtherServices = 40
        ShowOtherServices = 41
        UpdateOtherServices = 42
        DeleteOtherServices = 43


        ''' <summary>
        ''' Numbers 44 to 47 are skipped, so this run begins at 48.
        ''' </summary>
        UpdateStatusRoom = 48
        ChangeExchangeRate = 49
        SetRights = 50
        SystemConfiguration = 51

        ShowReportAdmin = 52
        ShowReportFrontOffice = 53
        ShowReportAccount = 54

        ChangePriceItemInFB = 55
        ChangeRoomRate = 56
        ChangePriceItemInFO = 57
        ChangePriceItemInHSKP = 58

        ChangeDiscountRoomRate = 59
        ChangeDiscountFB = 60
        ChangeDiscountMiniBar = 61
        ChangeDiscountLaundry = 62
        ChangeDiscountOtherServices = 63

        PrintFolio = 64
        DeleteFolio = 65
        RoutingFolio = 66
        BreakFolio = 67
        CombineFolio = 68
        RunNight = 69

        ShowFolio = 70
        UpdateFolio = 71
        NewFolio = 72
        ChangeSystemOption = 73

        ChangeRoomType = 74
        BlockUnblockRoomStatus = 75
        ChangeStatusRoom = 76
        CheckIn = 77

        CheckOut = 78
        ChangeRateInHouse = 79
        ChangeRoom = 80
        UpgrateRoom = 81

        ChangeRateCode = 82
        FilterFolio = 83
        SplitFolio = 84
        RebateFolio = 85
        TransferFolio = 86

        AdjustRoomCharge = 87
        AdjustFB = 88
        AdjustMiniBar = 89
        AdjustLaundry = 90
        AdjustTelephone = 91
        AdjustOtherServices = 92

        CorrectionFolio = 93
        ShowSpyTraceTime = 94
        ShowSpyTraceAction = 95

        OpenItemFB = 96

        Payment = 97
        GeneralDataFB = 98

        ReActiveReservatin = 99
        ReActiveInHouseReser = 100

        CancelCheckOut = 101
        CancelCheckIn = 102
        CombineRoom = 103
        BreakeRoom = 104
        ReportGuestInHouse = 105

        ReportArrival = 106
        ReportDeparture = 107
        ReportCompanyAgent = 108
        ReportReservation = 109

        ReportRoomRate = 110
        ReportRoomStatus = 111


        DeleteInvoiceVAT = 112
        ShowInvoiceVAT = 113

        AdminFB = 114
        AdvanceRoomCharge = 115

        ManualRoomCharge = 116

        AR_NewAccountReceivable = 117
        AR_EditAccountReceivable = 118
        AR_DeleteAccountReceivable = 119

        AR_OverriesBlackList = 120
        AR_TransferTrace_Insert = 121
        AR_TransferTrace_update = 122

        HSKP_NewLostAndFound = 123
        HSKP_EditLostAndFound = 124
        HSKP_DeleteLostAndFound = 125
        AR_NewAccountDetails = 126
        AR_EditAccountDetails = 127
        AR_DeleteAccountDetails = 128
        TK_NewTicket = 129
        TK_ShowTicket = 130
        TK_UpdateTicket = 131
        TK_DeleteTicket = 132

        EV_NewEvents = 133
        EV_ShowEvents = 134
        EV_UpdateEvents = 135
        EV_DeleteEvents = 136

        NormOfMeals = 137
        UnSetGroupMaster = 138
        OverridesNightAudit = 139
        PrintFolioFB = 140
        UndoNightAuditor = 141
        SetExchangeRate = 142

        InputPhieuNhap = 143
        EditPhieuNhap = 144
        DeletePhieuNhap = 145
        InputPhieuXuat = 146
        EditPhieuXuat = 147
        DeletePhieuXuat = 148

        AssignRoomRight = 149
        OverFullReservation = 150
        ShowRoomPlan = 151
        ShowRoomRack = 152

        ChangeFixRate = 153
        ProhitChangeRateOnRateCode = 154
        ProhitChangeRateUnderRateCode = 155
        ProhitCorrectionFB = 156
        TransferToAccount = 157
        EditDataTransfer = 158


        OverridesNight_EditInHouse = 159
        OverridesNight_CancelCheckOut = 160
        OverridesNight_EditFolioCheckOut = 161
        AdvanceBalance = 162

        ExportFolio = 163
        RePrintFolioFO = 164
        RePrintPOSInvoice = 165

        ''' <summary>
        ''' DeleteOnFolio stands alone at 500. The block that follows starts at 3900, on the
        ''' unnumbered CancellationFB line, and runs without gaps to 3921.
        ''' </summary>
        DeleteOnFolio = 500


        'Bo mon nha hang
        '    Khu vuc 1: Nghiep vu 1

        CancellationFB = 3900
        CorrectionFB = 3901
        PrintVoucherFB = 3902
        PaymentFB = 3903
        PrintAliasFB = 3904
        PrintOrderFB = 3905
        ChangeRoomInFBVoucher = 3906

        'Front office
        '    Khu vuc 3: Nghiep vu 3
        MergeGuetsProfile = 3907
        ''' <summary>
        ''' The three profile-merge codes take 3907 to 3909, continuing straight on from the
        ''' restaurant block that ends at 3906.
        ''' </summary>
        MergeCompanyProfile = 3908
        MergeAgentProfile = 3909

        AssignRoom = 3910

        SetGroupMaster = 3911
        RoutingRoom = 3912

        ActiveInvoiceVAT = 3913
        CancelInvoiceVAT = 3914

        'Ke Toan
        InsertPostOtherCode = 3915
        UpdatePostOtherCode = 3916
        UpdatePayment = 3917
        Condense = 3918
        ChangeDepartureDate = 3919
        SetToNoShow = 3920
        ChangeToISS = 3921

    End Enum

End Class

''' <summary>The action codes that SyviVex records, by the names it uses.</summary>
Public Enum BSActionEnum
    ''' <summary>
    ''' Alias with value 73, copied from ChangeSystemOption, so a record made under either name
    ''' carries the same number.
    ''' </summary>
    UpdateTTMayIn = BSHotelEnumConst.SystemActionID.ChangeSystemOption
End Enum

''' <summary>The table codes that SyviVex records, by the names it uses.</summary>
Public Enum BSTable
    ''' <summary>
    ''' Alias with value 49, copied from DMUC_CHTuyChon.
    ''' </summary>
    TuyChon = BSHotelEnumConst.SystemTableID.DMUC_CHTuyChon
End Enum


''' <summary>
''' Shared helpers that load a collection from the database, show it in a form, or query the server.
''' Every method catches all exceptions and none rethrows; a caught exception pops up a message box
''' and makes the function return False.
''' </summary>
Public Class BSHSubFunctions
    ''' <summary>
    ''' Shows the actions with code nActionID between NgayDau and NgayCuoi. The return value is the
    ''' loader's result, or False on an exception. The parameters are ByRef, but none of them is
    ''' reassigned here.
    ''' </summary>
    Public Shared Function ShowSpyTracerAction(ByVal nActionID As Integer, ByRef SQLOpen As SqlClient.SqlConnection, ByRef DataIO As BLData60.BNHEnumData.BNHDatabeseIOMethod, ByRef NgayDau As Date, ByRef NgayCuoi As Date, Optional ByRef frmMDI As Form = Nothing) As Boolean
        Try
            Dim colTheoDoiHanhDong As New BSColTheoDoiHanhDong
            ' The collection gets its connection and IO mode before the load call. Every loader
            ' call in this class follows the same order.
            colTheoDoiHanhDong.DBWork = SQLOpen
            colTheoDoiHanhDong.DataIOMethod = DataIO

            ' If the load reports failure, no form opens, no message is shown and the result is
            ' False.
            Dim bOK As Boolean = colTheoDoiHanhDong.LoadByNgayThangVaHanhDong(nActionID, NgayDau, NgayCuoi)
            If bOK Then
                Dim frmListviewBS As New frmListviewBS()
                With frmListviewBS
                    ' Without frmMDI the list opens as a top-level window; with it, the list opens
                    ' inside that MDI parent.
                    If Not frmMDI Is Nothing Then .MdiParent = frmMDI
                    .TypeClass = PRINOVO.BSSubFunction.TypePhanLoaiObejctBS.BSClassTheoDoiHanhDong
                    ' The Date values are joined with & and so use the current culture's date
                    ' format. A load of 12 actions ends the title with "Total Actions: 12".
                    .Text = "Action List Form: " & NgayDau & " To: " & NgayCuoi & "   -   Total Actions: " & colTheoDoiHanhDong.Count
                    .mColActions = colTheoDoiHanhDong
                    ' The collection is handed to the form before the list is filled, and the list
                    ' is filled before the form appears.
                    .ShowCollectionToListview(False)
                    ' Show is modeless, so the function returns True at once while the form stays
                    ' open on its own.
                    .Show()
                End With
            End If
            ' Once Return runs, the Catch block below cannot change this value.
            Return bOK
        Catch ex As Exception
            ' Assigning to the function name sets the result. The MessageBox call then runs, and
            ' the function returns that False when the Try block ends.
            ShowSpyTracerAction = False
            MessageBox.Show(ex.Message.ToString, "RenleZa Hotel Security", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Same flow as the action overload above, but it loads the actions recorded against ObjectID
    ''' within the date range.
    ''' </summary>
    Public Shared Function ShowSpyTracerObjectID(ByVal ObjectID As Integer, ByRef SQLOpen As SqlClient.SqlConnection, ByRef DataIO As BLData60.BNHEnumData.BNHDatabeseIOMethod, ByRef NgayDau As Date, ByRef NgayCuoi As Date, Optional ByRef frmMDI As Form = Nothing) As Boolean
        Try
            Dim colTheoDoiHanhDong As New BSColTheoDoiHanhDong
            colTheoDoiHanhDong.DBWork = SQLOpen
            colTheoDoiHanhDong.DataIOMethod = DataIO

            ' If this load returns False, the function returns False without a form or a message.
            Dim bOK As Boolean = colTheoDoiHanhDong.LoadByNgayThangVaObjectID(ObjectID, NgayDau, NgayCuoi)
            If bOK Then
                Dim frmListviewBS As New frmListviewBS()
                With frmListviewBS
                    If Not frmMDI Is Nothing Then .MdiParent = frmMDI
                    .TypeClass = PRINOVO.BSSubFunction.TypePhanLoaiObejctBS.BSClassTheoDoiHanhDong
                    ' The title here begins with "Action of Object Form:" and does not include
                    ' ObjectID itself.
                    .Text = "Action of Object Form: " & NgayDau & " To: " & NgayCuoi & "   -   Total Actions: " & colTheoDoiHanhDong.Count
                    .mColActions = colTheoDoiHanhDong
                    .ShowCollectionToListview(False)
                    .Show()
                End With
            End If
            ' A return of True only means the load succeeded and the form was shown. It may still
            ' be showing zero actions, since Count is not checked.
            Return bOK
        Catch ex As Exception
            ShowSpyTracerObjectID = False
            MessageBox.Show(ex.Message.ToString, "RenleZa Hotel Security", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Overload without dates: it loads by ObjectID alone, so the result is not limited to any time
    ''' window.
    ''' </summary>
    Public Shared Function ShowSpyTracerObjectID(ByVal ObjectID As Integer, ByRef SQLOpen As SqlClient.SqlConnection, ByRef DataIO As BLData60.BNHEnumData.BNHDatabeseIOMethod, Optional ByRef frmMDI As Form = Nothing) As Boolean
        Try
            Dim colTheoDoiHanhDong As New BSColTheoDoiHanhDong
            colTheoDoiHanhDong.DBWork = SQLOpen
            colTheoDoiHanhDong.DataIOMethod = DataIO

            ' There are no dates in this call, so NgayDau and NgayCuoi play no part in this
            ' overload.
            Dim bOK As Boolean = colTheoDoiHanhDong.LoadByObjectID(ObjectID)
            If bOK Then
                Dim frmListviewBS As New frmListviewBS()
                With frmListviewBS
                    If Not frmMDI Is Nothing Then .MdiParent = frmMDI
                    .TypeClass = PRINOVO.BSSubFunction.TypePhanLoaiObejctBS.BSClassTheoDoiHanhDong
                    ' With no dates to show, the title carries ObjectID instead, e.g. "Action of
                    ' Object: 7   -   Total Actions: 3".
                    .Text = "Action of Object: " & ObjectID & "   -   Total Actions: " & colTheoDoiHanhDong.Count

                    .mColActions = colTheoDoiHanhDong
                    .ShowCollectionToListview(False)
                    .Show()
                End With
            End If
            Return bOK
        Catch ex As Exception
            ShowSpyTracerObjectID = False
            MessageBox.Show(ex.Message.ToString, "RenleZa Hotel Security", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Overload that loads every action in the date range, with no filter on action code, object or
    ''' user.
    ''' </summary>
    Public Shared Function ShowSpyTracerAction(ByRef SQLOpen As SqlClient.SqlConnection, ByRef DataIO As BLData60.BNHEnumData.BNHDatabeseIOMethod, ByRef NgayDau As Date, ByRef NgayCuoi As Date, Optional ByRef frmMDI As Form = Nothing) As Boolean
        Try
            Dim colTheoDoiHanhDong As New BSColTheoDoiHanhDong
            colTheoDoiHanhDong.DBWork = SQLOpen
            colTheoDoiHanhDong.DataIOMethod = DataIO

            ' This load takes only the two dates.
            Dim bOK As Boolean = colTheoDoiHanhDong.LoadByNgayThang(NgayDau, NgayCuoi)
            If bOK Then
                Dim frmListviewBS As New frmListviewBS()
                With frmListviewBS
                    If Not frmMDI Is Nothing Then .MdiParent = frmMDI
                    .TypeClass = PRINOVO.BSSubFunction.TypePhanLoaiObejctBS.BSClassTheoDoiHanhDong
                    .Text = "Action List Form: " & NgayDau & " To: " & NgayCuoi & "   -   Total Actions: " & colTheoDoiHanhDong.Count
                    .mColActions = colTheoDoiHanhDong
                    .ShowCollectionToListview(False)
                    .Show()
                End With
            End If
            Return bOK
        Catch ex As Exception
            ShowSpyTracerAction = False
            MessageBox.Show(ex.Message.ToString, "RenleZa Hotel Security", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Loads the actions of the user mObj, matched by its ID, within the date range. mObj must not
    ''' be Nothing: the load reads mObj.ID and the title reads mObj.UserName, and a Nothing value
    ''' would throw and go to the message box.
    ''' </summary>
    Public Shared Function ShowSpyTracerAction(ByRef mObj As PRINOVO.BSNguoiDung, ByRef SQLOpen As SqlClient.SqlConnection, ByRef DataIO As BLData60.BNHEnumData.BNHDatabeseIOMethod, ByRef NgayDau As Date, ByRef NgayCuoi As Date, Optional ByRef frmMDI As Form = Nothing) As Boolean
        Try
            Dim colTheoDoiHanhDong As New BSColTheoDoiHanhDong
            colTheoDoiHanhDong.DBWork = SQLOpen
            colTheoDoiHanhDong.DataIOMethod = DataIO

            ' Note the argument order: both dates come first and the user ID comes last.
            Dim bOK As Boolean = colTheoDoiHanhDong.LoadByNgayThangVaUser(NgayDau, NgayCuoi, mObj.ID)
            If bOK Then
                Dim frmListviewBS As New frmListviewBS()
                With frmListviewBS
                    If Not frmMDI Is Nothing Then .MdiParent = frmMDI
                    .TypeClass = PRINOVO.BSSubFunction.TypePhanLoaiObejctBS.BSClassTheoDoiHanhDong
                    ' Unlike the other overloads, this title is in Vietnamese and names the user.
                    .Text = "Danh sách Action của " & mObj.UserName & "  từ: " & NgayDau & " đến: " & NgayCuoi & _
                            "   -   Tổng số Action: " & colTheoDoiHanhDong.Count
                    .mColActions = colTheoDoiHanhDong
                    .ShowCollectionToListview(False)
                    .Show()
                End With
            End If
            Return bOK
        Catch ex As Exception
            ShowSpyTracerAction = False
            MessageBox.Show(ex.Message.ToString, "RenleZa Hotel Security", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Opens the per-user rights dialog modally. It returns True only when the dialog closes with
    ''' OK; a cancelled dialog and a caught exception both return False, since VB returns the
    ''' Boolean default when no Return runs.
    ''' </summary>
    Public Shared Function SetPermissionUser(ByRef mObjLogin As PRINOVO.BSNguoiDung, ByRef SQLOpen As SqlClient.SqlConnection, ByRef DataIO As BLData60.BNHEnumData.BNHDatabeseIOMethod) As Boolean
        Try
            Dim ColNguoiDung As New PRINOVO.BSColNguoiDung
            ColNguoiDung.DBWork = SQLOpen
            ColNguoiDung.DataIOMethod = DataIO
            ' The result of LoadAll is not checked, so the dialog opens even if loading the users
            ' fails without throwing.
            ColNguoiDung.LoadAll(0)
            ' The dialog receives the users, the logged-in user and the rights list
            ' "BS_DMUC_Quyen" before PrepareControls runs. The header is created first.
            Dim frmPhanQuyenNguoiDung As New frmPhanQuyenNguoiDung
            With frmPhanQuyenNguoiDung
                .Text = "Phân quyền người dùng"
                .CreateHeaderListview()
                .ColNguoiDung = ColNguoiDung
                .UserLogin = mObjLogin
                ' A new rights collection is built and loaded on every call. It is given the same
                ' connection and IO mode as the users.
                .ColQuyen = New BLData60.BLColMaTenParent("BS_DMUC_Quyen")
                .ColQuyen.DBWork = SQLOpen
                .ColQuyen.DataIOMethod = DataIO
                .ColQuyen.LoadAll()
                .PrepareControls()
                ' ShowDialog blocks until the dialog closes, so the DialogResult check below reads
                ' the final outcome.
                .ShowDialog()
                If .DialogResult = DialogResult.OK Then
                    Return True
                End If
            End With
        Catch ex As Exception
            ' This message box shows the exception text under a fixed caption and does not
            ' rethrow.
            MessageBox.Show(ex.Message.ToString, "Phân quyền", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Same flow as SetPermissionUser, but it works on groups through frmPhanQuyenNhom. It returns
    ''' True only on OK, and False on cancel or on an exception.
    ''' </summary>
    Public Shared Function SetPermissionGroup(ByRef mObjLogin As PRINOVO.BSNguoiDung, ByRef SQLOpen As SqlClient.SqlConnection, ByRef DataIO As BLData60.BNHEnumData.BNHDatabeseIOMethod) As Boolean
        Try
            Dim ColNhom As New PRINOVO.BSColNhom
            ColNhom.DBWork = SQLOpen
            ColNhom.DataIOMethod = DataIO
            ' LoadAll is called here without an argument, unlike the user collection's LoadAll(0).
            ColNhom.LoadAll()
            Dim frmPhanQuyenNhom As New frmPhanQuyenNhom
            With frmPhanQuyenNhom
                .Text = "Phân quyền cho nhóm"
                ' IsNhom is set before CreateHeaderListview, so the header is built after the form
                ' knows it is in group mode.
                .IsNhom = True
                .CreateHeaderListview()
                .ColNhom = ColNhom
                .UserLogin = mObjLogin
                .ColQuyen = New BLData60.BLColMaTenParent("BS_DMUC_Quyen")
                .ColQuyen.DBWork = SQLOpen
                .ColQuyen.DataIOMethod = DataIO
                .ColQuyen.LoadAll()
                .PrepareControls()
                .ShowDialog()
                ' Without OK the With block ends without a Return, and the function falls through
                ' to a False result.
                If .DialogResult = DialogResult.OK Then
                    Return True
                End If
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Phân quyền", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Reads the current date and time from SQL Server into mDateServe and returns True. On any
    ''' error it shows a message and returns False.
    ''' </summary>
    Public Shared Function GetServeDate(ByRef mDateServe As Date, ByRef SQLOpen As SqlClient.SqlConnection) As Boolean
        Try
            ' Using disposes the command even when ExecuteScalar throws. It does not close
            ' SQLOpen, which stays under the caller's control.
            Using Sqlcm As New SqlClient.SqlCommand
            With Sqlcm
                .Connection = SQLOpen
                ' GETDATE() returns the server's local clock, not the client's, so the value is
                ' the same for every workstation on that server.
                .CommandText = "select getdate()"
                ' ExecuteScalar needs SQLOpen to be open already, since nothing here opens it. It
                ' returns an Object, which is converted to Date on assignment. If the call throws,
                ' mDateServe keeps the value the caller passed in.
                mDateServe = .ExecuteScalar
            End With
            End Using
            ' This line is reached only after the assignment has succeeded, so True always comes
            ' with a fresh server date.
            GetServeDate = True
        Catch ex As Exception
            ' After this message the function returns False, because GetServeDate was never set to
            ' True.
            MessageBox.Show(ex.Message.ToString, "Server Date", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
