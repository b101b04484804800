''' <summary>
''' Nests four public enumerations that give integer codes to two sets of option keys and to the
''' PABX and door-lock kinds. The class has no fields or methods, so code reaches the enums only by
''' qualified name, such as SOLVIZASystemConstDefine.SystemLOCK.ONITY. Wherever a member is
''' converted to Integer, only its number remains, so the numbering rules below matter more than the
''' names.
''' </summary>
Public Class SOLVIZASystemConstDefine

#Region "SOLVIZASystemConstDefine_Option_System"

    ''' <summary>
    ''' Every member has an explicit value, running from 1 to 37 with no gaps, so lines can be
    ''' reordered without changing any value. A new member should take the next free number, 38.
    ''' Visual Basic accepts two members with the same value without complaint, and a repeated
    ''' number would make two options indistinguishable as integers.
    ''' </summary>
    Public Enum SystemOptions_System 'So sanh voi cac option o FCHOTELCONFIG
        LinkToOTAAddress = 1
        LinkedOTA2Way = 2
        ChannelManagerHotelID_HLS = 3
        NOTTransferCityToMELREMEX_OneToOne = 4
        TypeOfManagerStatistic = 5
        TimeToNightAuditor = 6
        MinutesForNight = 7
        IPTV_HotelName = 8
        IPTV_Tel = 9
        IPTV_Linked = 10
        ToMELREMEXAfterCO_Direct = 11
        eInvoice_CHECK_MST = 12
        eInvoice_EDIT_eINV = 13
        eInvoice_POS_Details_eInvoiceToFO = 14
        CARPARK = 15
        eInvoice_CHUA_KY_SO = 16
        VAT_DIENGIAI = 17
        MELREMEX_TIEN_NT = 18
        AutoChargeEarlyCI = 19
        FAST_API = 20
        VNPT_DRANELIA_NGU_NGU_NGU_HoaDonLayChiaNguoc = 21
        Gia_FO_IS_NET = 22
        CHOPHEP_NHAP_0_ALM = 23
        OVER_ALLOTMENT = 24
        BUTRU_DONGCUOI_EINVOICE = 25
        SERVER_PRIRELOR = 26
        FORECAST_DETAILS_ALLOTMENT = 27
        GR_CHECKOUT_NOT_INPUT = 28 'tu dong phat sinh checkout days=0 luon su dung cho eSMS
        EINOIVCCCE_POS_FO = 29
        ResType_ID = 30
        SoHoaDon_ToMELREMEX = 31
        mGiaFO_ISNET_GIA_POS_PLUSPLUS = 32
        AUTO_FILL_PASSPORT = 33
        AUTO_LOG_ALL_EINVOICE = 34 'LOG ALL HOA DON MELREMEX TRONG DE EXECUTE_RECEPTION
        Create_eInvoice_Typpe_OLD = 35
        Create_eInvoice_Transfer_Revenue = 36
        ''' <summary>
        ''' This member holds 37, the highest value. No member uses 0, so the default value of a
        ''' variable of this type matches no named option.
        ''' </summary>
        TransferTo_MELREMEX_NewFlow = 37
    End Enum


#End Region

#Region "SOLVIZASystemConstDefine_SystemPABX"
    ''' <summary>
    ''' No values are written, so None is 0 and the others follow in line order, from Alcaltel as 1
    ''' through Nec as 5. Because 0 is also the default of an unassigned enum variable, an unset
    ''' PABX value reads as None. Adding a vendor anywhere but the end renumbers every vendor after
    ''' it.
    ''' </summary>
    Public Enum SystemPABX
        None
        Alcaltel
        Panasonic
        Siemens
        SamSung
        Nec
    End Enum
#End Region

#Region "SOLVIZASystemConstDefine_Option"
    ''' <summary>
    ''' Only UserDefault and Delete_VAT have written values; every other member takes the previous
    ''' value plus one, so the order of lines is the numbering. Blank lines split the list mostly
    ''' into runs of five, which makes values easy to count: LTSP is 5, ServicesChargeFactor 10 and
    ''' TenCSDL_MELREMEX 100. Inserting or removing a member shifts every later value, so new
    ''' options belong just before Delete_VAT.
    ''' </summary>
    Public Enum SystemOptions
        UserDefault = 1
        TienTeNgamDinh
        ChongLenThue
        NhaHangNgamDinh
        LTSP

        NightAuditorType
        NightAuditorTime
        TimeDelayNoShow
        VATChargeFactor
        ServicesChargeFactor

        ArrivalDefaultAdd
        NightStay
        ExtraBed
        TimeDelayForServe
        MinibarIncludeVAT

        LaundryInculdeVAT
        OtherServicesIncludeVAT
        MinibarMustInputDetailItems
        LaundryMustInputDetailsItems
        RoomChargeIncludedVATAndSC

        CheckVATInvoiceWhenCheckOut
        TimeToChangePMHousekeeping
        AutomaticSendEmail
        EmailAddress
        EmailAltertive


        TimeToSendEmail
        SMTPDefault
        EmailFrom
        AR_InputeVoucherCityLedger
        AR_CheckDateWhenInput

        FO_AutoUpdateGuest
        FO_InputDescriptionForCancelReservation
        CheckLimitCityLedger
        AutomacticApplyVATChargeFB
        AutomacticApplyServiceChargeFB

        DefaultCurrencyAtFB
        DefaultCurrencyAtOtherOutlet
        PrintResgistrationCardWhenWlakIN
        TotalFloor
        TotalRoomInFloor

        FloorStartRoom
        GridHeight
        GridWidth
        AllowedChangeArrivalDate
        AllowedChangeDepartureDate

        ShowPlanByFloor
        AutoCancelCutOfDate
        AutoInputVoucherNumber
        LaundryIncludeSC
        MinibarIncludedSC

        OtherServiceIncludeSC
        VoucherMinibarRequireNumber
        VoucherLaundryRequireNumber
        VoucherOtherRequireNumber
        RebateRequireNumber

        AutoChargeLateCO
        TimeToCheckOut
        LateChechOut1
        LateCheckOut2
        OTO1

        OTO2
        TimeAcceptCancelCI
        AutoChargeBankFee
        COM_EnableComunicationPABX
        COM_COMPortToPABX

        COM_COMPortToLockSystem
        Ma_VV_LayTheo_TK_DoiUng
        NewRSVN_NotDefaultBKF
        COM_IPPortToPABX
        COM_IPPortToLockSystem

        COM_EnableLockSystem
        COM_BaudRateToPABX
        COM_BaudRateToLockSystem
        LockSystem
        PABXSystem

        CodeLocal
        VAT_FB
        InputUserNameWhenShowFolio
        IntergratedWithMELREMEX
        TaoPhieuXuatKho_POS

        TaoPhieuThu_FO
        TaoPhieuKeToanDoanhThu_POS
        TachThueKhiChuyenDuLieu
        TaoPhieuXuatKho_Minibar
        TaoPhieuXuatKho_HSKP

        CheckCreditCardNumber
        GiaNhapVaoDaBaoGomVAT
        TuDongTachThueTrenCacTKTK
        TuDongTachBreakfats
        TyleGiamGiaSoVoiRateCode

        SoLuongCopyHoaDonPOSKhiIn
        BatBuocInFolioTruocKhiCheckOut
        KiemTraThongTinHoSoKhach
        TheoDoiCongNoTheoTungPhong
        KetNoiVoiPABX

        NhapSoFolioNgaySauKhiIn
        AutomaticGenerateInvoiceNo
        ConnectWithCookingOrder
        SoLeCuaTienSauDauPhay
        TenCSDL_MELREMEX

        Ma_DVCS_MELREMEX
        SoLuongKhachLeNgamDinh
        SoLuongKhachDoanNGamDinh
        DonGiaExtraBedKhachLe
        DonGiaExtraBedKhachDoan

        ''' <summary>
        ''' This run has four members, not five: TuDongTinhTienTheoGio is 106 and
        ''' TuDongTinhTienTheoGio_SoDungSai is 109.
        ''' </summary>
        TuDongTinhTienTheoGio
        TuDongTinhTienTheoGio_BlockDau
        TuDongTinhTienTheoGio_BlockTiepTheo
        TuDongTinhTienTheoGio_SoDungSai

        ''' <summary>
        ''' This run has three members, 110 to 112, which leaves Check_RateCode at 114 in the next
        ''' run.
        ''' </summary>
        Print_GuestInHouse
        Print_Arrival
        Print_Departure

        CheckCityLedger_Company
        Check_RateCode
        Check_Res_Source
        Check_Res_Type
        Check_Res_Market

        PostRoomChargeSharedGuests
        TruyenKhach_CI_ToDay_PA18 'PA18 Lock
        ConnectingRooms
        FO_InputDescriptionForCancelCheckIn
        FO_InputDescriptionForCancelCheckOut

        TachTaiKhoan2013 'PA18 Lock
        Check_Birthday
        Check_Passport
        Check_Nationality
        TuDongGanAutoID

        DateTimeFormat
        AttachCommentRouting
        DefaultSummaryWhenPrintFolio
        Check_COM_AGENT
        CheckOutletPayment

        SoNgayNgamDinh_Forecast
        SoNgayNgamDinh_RoomRack
        AutoChangeRateWithExchangeRate
        AutoChangeRateCodeForDayUse
        TuInHoaDonGTGT_FO

        DisableHSU
        DisableCOMP
        AutoApplyGuestAddressSameCompany
        KhongThayDoiHoaDonKhiDaIn
        MaDVCS_MELREMEX2 'SP_KS_GET_MELREMEX_INVOICE_12, kiem tra bat theo ma_dvcs_melremex2 

        HeThongKeToan1So
        KhachCheckOutMoiDoDoanhThu
        AutoSetMaster
        AutoGenCommentMinibar
        AutoGenMELREMEXVoucher

        MauSo_HoaDonGTGT
        DienGiaiFolioLayTheoVN
        KhongLayVoucherNoVaoDienGiaiFolio
        TuDongLayPaymentMethod
        NgamDinhInGTGT_FO

        LayNgayHienThoiKhiInHoaDon
        DoiTienCoHachToan
        GhiLaiCacFolioNO
        GiaPOSChuaBaoGomThuePhi
        EmailCustomerService

        eInvoice 'B1. Vi them option nay phai vao AddOptionEInvoice1, 
        AutoCheckTracerUnressolved
        AutoStart
        Check_Res_Chanel
        CruisesSystem

        KyHieuHoaDon_Seri 'Tam thoi gan 1 so nhu ban DRANELIA
        POSStatus
        inputRSVN2MELREMEX
        AllowedChangeCS_VATWhenPrintFolio
        DefaulPrintVATFolio

        KieuTaoButToan_SC_VAT_ToMELREMEX
        eInv1
        eInv2
        eInv3
        CHECK_MST

        UNIT_CODE
        MELREMEX_EINVOICE
        CHUA_KY_SO
        SOLE_DONGIA_CHITIET
        SOLE_THANHTIEN_CHITIET

        SOLE_SOLUONG_CHITIET
        SOLUONG_ROW_X1
        SOLUONG_COL_Y1
        SOLE_TIENTHUE_CHITIET
        GridHeight_KhuVuc

        GridWidth_KhuVuc
        GIA_FO_IS_NET_MELREMEX_CHIANGUOC
        DonGiaPlusPlus_eInvoice_Plus
        HSKP_CHECLLIST_AM_ONLY
        CHITIET_EINVOCIE_CO_ID

        ''' <summary>
        ''' These are the last implicitly numbered members: SoLeTienSauDauPhay_2MELREMEX is 188 and
        ''' MA_DVCS_DOANHTHU is 189.
        ''' </summary>
        SoLeTienSauDauPhay_2MELREMEX
        MA_DVCS_DOANHTHU

        ''' <summary>
        ''' The explicit 2001 keeps this value fixed however many members are added above it, as
        ''' long as the implicit count stays below 2001. A member placed after it would become 2002.
        ''' </summary>
        Delete_VAT = 2001
    End Enum

    ''' <summary>
    ''' Values run implicitly in line order, from NONE as 0 through HANDSOME as 11. An unset
    ''' variable of this type therefore reads as NONE, and a lock kind added anywhere but the end
    ''' renumbers every kind after it.
    ''' </summary>
    Public Enum SystemLOCK 'Kieu LOCK tuong ung voi IP trong CSDL EHOTELCOMMON
        NONE
        ONITY
        HUNE
        ORBITA
        BETECH
        BINGO
        ADEL
        HAFELE
        SANTOS
        VINGCARD
        TEMIC
        HANDSOME
    End Enum

#End Region
End Class
