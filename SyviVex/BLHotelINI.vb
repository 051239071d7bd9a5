' Holds the program's settings from the file BHM05.INI in the startup folder as key and value
' text, looked up by fixed keys. Load reads the file line by line and hands each line to
' GetKeyValue, which splits it on the equals sign and adds the pair to the sorted list mCol. Save
' writes mCol back to the same file. Most getters reread their key from mCol into a backing field
' on every call, so Load must run before they return file values. For those properties a value
' given to the setter is replaced on the next get, and Save writes only what is in mCol.
Option Explicit On

Imports System.IO

Public Class BLHotelINI

   ''' <summary>
   ''' Startup folder with a trailing backslash, set by Load and used by Save to build the file
   ''' path. Before Load runs it is Nothing, so Nothing &amp; "BHM05.INI" gives a bare file name and
   ''' Save would write relative to the current directory.
   ''' </summary>
   Private mvarPathApp As String
   Private mvarServerName As String
   Private mvarDatabaseName As String
   Private mvarDEF_UserName As String
   Private mvarDEF_PassWord As String
   Private mvarPathBMP As String
   ''' <summary>
   ''' Store for every parsed line. SortedList keeps keys in order, and Add throws on a duplicate
   ''' key. Its default comparer is case-sensitive, so a line must be spelled exactly as a getter
   ''' asks: SERVER_NAME is found, Server_Name is not.
   ''' </summary>
   Private mCol As New SortedList
   Private mVarPathReports As String
   'Restaurant
   Private mvarRestaurant As String

   Private mvarRestaurant1 As String
   Private mvarRestaurant2 As String
   Private mvarRestaurant3 As String
   Private mvarRestaurant4 As String
   Private mvarRestaurant5 As String
   Private mvarRestaurant6 As String
   Private mvarRestaurant7 As String

   'Mini Bar
   Private mvarMiniBar As String

   'PrintPreview
   Private mvarPrintPreview As String
   'Xuat hoa don
   Private mvarISS_DATABASE_NAME As String
   ''' <summary>
   ''' Backing fields for the ISS_ keys. Each holds only the last value its getter read from mCol or
   ''' its setter stored.
   ''' </summary>
   Private mvarISS_MA_KHO As String
   Private mvarISS_MA_DVCS As String
   Private mvarISS_MA_TKVT_NO As String
   Private mvarISS_MA_TKVT_CO As String
   Private mvarISS_MA_LOCATION As String
   Private mvarISS_MA_OUTLET As String
   Private mvarISS_MA_TIEN_TE As String
   Private mvarISS_MA_VU_VIEC As String
   Private mvarISS_MA_KHOAN_MUC As String
   Private mvarISS_MA_ISS1 As String
   Private mvarISS_MA_ISS2 As String
   Private mvarISS_MA_ISS3 As String
   Private mvarISS_MA_ISS4 As String
   Private mvarISS_MA_ISS5 As String
   Private mvarISS_MA_BO_PHAN As String

   'Trien khai phan man 18
   Private mvarPA18_MA_KS As String
   Private mvarPA18_TEN_KHACHSAN As String
   Private mvarPA18_DIACHI_KHACHSAN As String
   Private mvarPA18_PATH_DATABASE As String
   Private mvarPA18_TABLE_DATABASE As String
   Private mvarPA18_TABLE_DATABASE_2 As String
   Private mvarPA18_TABLE_DATABASE_3 As String
   Private mvarPA18_TABLE_DATABASE_4 As String
   Private mvarPA18_UID As String
   Private mvarPA18_CODE As String
   ''' <summary>
   ''' Unlike the other PA18 fields, this one has no key in mCol. Its property reads and writes only
   ''' this field, so it stays Nothing until code sets it, and Save never writes it to the file.
   ''' </summary>
   Private mvarPA18_CHECK_VALID As String

   Private mvarOUTLET_CODE As String
   Private mvarACCOUNT_CODE As String
   '27/04/2011 - them cac ma kho-vt-ht
   Private mvarCURRENCY_CODE As String
   '03/11/2010
   Private mvarACCOUNT_CODE_FOOD As String
   Private mvarACCOUNT_CODE_BEV As String
   Private mvarACCOUNT_CODE_OTHER As String
   Private mvarKHONG_TINH_VAT As String
   Private mvarKHONG_TINH_SC As String
   Private mvarACCOUNT_CODE_SC As String
   Private mvarACCOUNT_CODE_TTDB As String
   Private mvarACCOUNT_CODE_VAT As String
   Private mvarPRINTER_INVOICE As String
   Private mvarPRINTER_CAPTAINORDER_KITCHEN As String
   Private mvarPRINTER_CAPTAINORDER_BAR As String
   Private mvarPRINTER_CAPTAINORDER_WHAT As String
   Private mvarPRINTER_REPORTS As String
   '-----------
   '   016/01/97 : New Opt for G600
   'no Voucher input for auto issue
   Private mvarKHONG_NHAP_VOUCHER_NO As String
   'Tinh phan tri tren gia tien_sau_thue (thuong)
   Private mvarTINH_DISCOUNT_SAU_THUE As String
   '-----------
   '09/06/2011
   'Hien thi Man hinh xac dinh so luong mon an minibar
   Private mvarPRINTER_CAPTAINORDER_MINS As String
   '-----------
   '06/06/2012
   Private mvarPOS_INTERFACE As String
   '-----------
   '18/05/2013
   Private mvarMAY_IN_NHIET As String
   Private mvarAUTO_SETTLED As String

    ''' <summary>
    ''' Rereads the AUTO_SETTLED entry on each get.
    ''' </summary>
    Public Property AUTO_SETTLED() As String
        Get
            ' SortedList.Item returns Nothing rather than throwing for a key the file did not
            ' contain, so callers get Nothing, not an empty string, when the line is absent.
            mvarAUTO_SETTLED = mCol.Item("AUTO_SETTLED")
            Return mvarAUTO_SETTLED
        End Get
        Set(ByVal value As String)
            ' Stores only in the field. The next get overwrites it from mCol, and Save writes
            ' mCol, so this value is neither returned nor saved.
            mvarAUTO_SETTLED = value
        End Set
    End Property
    Public Property MAY_IN_NHIET() As String
        Get
            mvarMAY_IN_NHIET = mCol.Item("MAY_IN_NHIET")
            Return mvarMAY_IN_NHIET
        End Get
        Set(ByVal value As String)
            mvarMAY_IN_NHIET = value
        End Set
    End Property
    Public Property POS_INTERFACE() As String
        Get
            mvarPOS_INTERFACE = mCol.Item("POS_INTERFACE")
            Return mvarPOS_INTERFACE
        End Get
        Set(ByVal value As String)
            mvarPOS_INTERFACE = value
        End Set
    End Property
    Public Property PRINTER_CAPTAINORDER_MINS() As String
        Get
            mvarPRINTER_CAPTAINORDER_MINS = mCol.Item("PRINTER_CAPTAINORDER_MINS")
            Return mvarPRINTER_CAPTAINORDER_MINS
        End Get
        Set(ByVal value As String)
            mvarPRINTER_CAPTAINORDER_MINS = value
        End Set
    End Property
    Public Property TINH_DISCOUNT_SAU_THUE() As String
        Get
            mvarTINH_DISCOUNT_SAU_THUE = mCol.Item("TINH_DISCOUNT_SAU_THUE")
            Return mvarTINH_DISCOUNT_SAU_THUE
        End Get
        Set(ByVal value As String)
            mvarTINH_DISCOUNT_SAU_THUE = value
        End Set
    End Property
    Public Property KHONG_NHAP_VOUCHER_NO() As String
        Get
            mvarKHONG_NHAP_VOUCHER_NO = mCol.Item("KHONG_NHAP_VOUCHER_NO")
            Return mvarKHONG_NHAP_VOUCHER_NO
        End Get
        Set(ByVal value As String)
            mvarKHONG_NHAP_VOUCHER_NO = value
        End Set
    End Property
    Public Property PRINTER_REPORTS() As String
        Get
            ' A line such as PRINTER_REPORTS= with nothing after the equals sign is stored as an
            ' empty string. This is different from the Nothing returned when the line is missing
            ' altogether.
            mvarPRINTER_REPORTS = mCol.Item("PRINTER_REPORTS")
            Return mvarPRINTER_REPORTS
        End Get
        Set(ByVal value As String)
            mvarPRINTER_REPORTS = value
        End Set
    End Property

    Public Property PRINTER_CAPTAINORDER_WHAT() As String
        Get
            mvarPRINTER_CAPTAINORDER_WHAT = mCol.Item("PRINTER_CAPTAINORDER_WHAT")
            Return mvarPRINTER_CAPTAINORDER_WHAT
        End Get
        Set(ByVal value As String)
            mvarPRINTER_CAPTAINORDER_WHAT = value
        End Set
    End Property
    Public Property PRINTER_CAPTAINORDER_BAR() As String
        Get
            mvarPRINTER_CAPTAINORDER_BAR = mCol.Item("PRINTER_CAPTAINORDER_BAR")
            Return mvarPRINTER_CAPTAINORDER_BAR
        End Get
        Set(ByVal value As String)
            mvarPRINTER_CAPTAINORDER_BAR = value
        End Set
    End Property
    Public Property PRINTER_CAPTAINORDER_KITCHEN() As String
        Get
            mvarPRINTER_CAPTAINORDER_KITCHEN = mCol.Item("PRINTER_CAPTAINORDER_KITCHEN")
            Return mvarPRINTER_CAPTAINORDER_KITCHEN
        End Get
        Set(ByVal value As String)
            mvarPRINTER_CAPTAINORDER_KITCHEN = value
        End Set
    End Property
    Public Property PRINTER_INVOICE() As String
        Get
            ' The printer setting comes back as the raw trimmed text after the equals sign. This
            ' class does not check it against installed printers.
            mvarPRINTER_INVOICE = mCol.Item("PRINTER_INVOICE")
            Return mvarPRINTER_INVOICE
        End Get
        Set(ByVal value As String)
            mvarPRINTER_INVOICE = value
        End Set
    End Property

    Public Property ACCOUNT_CODE_VAT() As String
        Get
            mvarACCOUNT_CODE_VAT = mCol.Item("ACCOUNT_CODE_VAT")
            Return mvarACCOUNT_CODE_VAT
        End Get
        Set(ByVal value As String)
            mvarACCOUNT_CODE_VAT = value
        End Set
    End Property
    Public Property ACCOUNT_CODE_TTDB() As String
        Get
            mvarACCOUNT_CODE_TTDB = mCol.Item("ACCOUNT_CODE_TTDB")
            Return mvarACCOUNT_CODE_TTDB
        End Get
        Set(ByVal value As String)
            mvarACCOUNT_CODE_TTDB = value
        End Set
    End Property
    Public Property ACCOUNT_CODE_SC() As String
        Get
            mvarACCOUNT_CODE_SC = mCol.Item("ACCOUNT_CODE_SC")
            Return mvarACCOUNT_CODE_SC
        End Get
        Set(ByVal value As String)
            mvarACCOUNT_CODE_SC = value
        End Set
    End Property

    Public Property KHONG_TINH_VAT() As String
        Get
            ' Returned as raw text from the file with no conversion, so any meaning as a flag is
            ' decided by the caller. A value of "1", "Y" or "TRUE" all arrive unchanged.
            mvarKHONG_TINH_VAT = mCol.Item("KHONG_TINH_VAT")
            Return mvarKHONG_TINH_VAT
        End Get
        Set(ByVal value As String)
            mvarKHONG_TINH_VAT = value
        End Set
    End Property

    Public Property KHONG_TINH_SC() As String
        Get
            mvarKHONG_TINH_SC = mCol.Item("KHONG_TINH_SC")
            Return mvarKHONG_TINH_SC
        End Get
        Set(ByVal value As String)
            mvarKHONG_TINH_SC = value
        End Set
    End Property

    Public Property CURRENCY_CODE() As String
        Get
            ' Looked up under the key CURRENCY_CODE, independently of ISS_MA_TIEN_TE, which has
            ' its own key.
            mvarCURRENCY_CODE = mCol.Item("CURRENCY_CODE")
            Return mvarCURRENCY_CODE
        End Get
        Set(ByVal value As String)
            mvarCURRENCY_CODE = value
        End Set
    End Property

    Public Property ACCOUNT_CODE_FOOD() As String
        Get
            mvarACCOUNT_CODE_FOOD = mCol.Item("ACCOUNT_CODE_FOOD")
            Return mvarACCOUNT_CODE_FOOD
        End Get
        Set(ByVal value As String)
            mvarACCOUNT_CODE_FOOD = value
        End Set
    End Property

    Public Property ACCOUNT_CODE_BEV() As String
        Get
            mvarACCOUNT_CODE_BEV = mCol.Item("ACCOUNT_CODE_BEV")
            Return mvarACCOUNT_CODE_BEV
        End Get
        Set(ByVal value As String)
            mvarACCOUNT_CODE_BEV = value
        End Set
    End Property
    Public Property ACCOUNT_CODE_OTHER() As String
        Get
            mvarACCOUNT_CODE_OTHER = mCol.Item("ACCOUNT_CODE_OTHER")
            Return mvarACCOUNT_CODE_OTHER
        End Get
        Set(ByVal value As String)
            mvarACCOUNT_CODE_OTHER = value
        End Set
    End Property
    Public Property ACCOUNT_CODE() As String
        Get
            mvarACCOUNT_CODE = mCol.Item("ACCOUNT_CODE")
            Return mvarACCOUNT_CODE
        End Get
        Set(ByVal value As String)
            mvarACCOUNT_CODE = value
        End Set
    End Property
    Public Property PA18_CHECK_VALID() As String
        Get
            ' Returns the field directly with no mCol lookup, so the file has no effect on this
            ' property.
            Return mvarPA18_CHECK_VALID
        End Get
        Set(ByVal value As String)
            mvarPA18_CHECK_VALID = value
        End Set

    End Property
    Public Property OUTLET_CODE() As String
        Get
            mvarOUTLET_CODE = mCol.Item("OUTLET_CODE")
            Return mvarOUTLET_CODE
        End Get
        Set(ByVal value As String)
            mvarOUTLET_CODE = value
        End Set
    End Property
    Public Property PA18_CODE() As String
        Get
            mvarPA18_CODE = mCol.Item("PA18_CODE")
            Return mvarPA18_CODE
        End Get
        Set(ByVal value As String)
            mvarPA18_CODE = value
        End Set
    End Property
    Public Property PA18_UID() As String
        Get
            mvarPA18_UID = mCol.Item("PA18_UID")
            Return mvarPA18_UID
        End Get
        Set(ByVal value As String)
            mvarPA18_UID = value
        End Set
    End Property
    '-----------------end 18 ------------------------
    Public Property PA18_TABLE_DATABASE_4() As String
        Get
            ' The numbered variants 2 to 4 each map to their own suffixed key. PA18_TABLE_DATABASE
            ' reads the key with no suffix, so the four values are independent.
            mvarPA18_TABLE_DATABASE_4 = mCol.Item("PA18_TABLE_DATABASE_4")
            Return mvarPA18_TABLE_DATABASE_4
        End Get
        Set(ByVal value As String)
            mvarPA18_TABLE_DATABASE_4 = value
        End Set
    End Property
    Public Property PA18_TABLE_DATABASE_3() As String
        Get
            mvarPA18_TABLE_DATABASE_3 = mCol.Item("PA18_TABLE_DATABASE_3")
            Return mvarPA18_TABLE_DATABASE_3
        End Get
        Set(ByVal value As String)
            mvarPA18_TABLE_DATABASE_3 = value
        End Set
    End Property
    Public Property PA18_TABLE_DATABASE_2() As String
        Get
            mvarPA18_TABLE_DATABASE_2 = mCol.Item("PA18_TABLE_DATABASE_2")
            Return mvarPA18_TABLE_DATABASE_2
        End Get
        Set(ByVal value As String)
            mvarPA18_TABLE_DATABASE_2 = value
        End Set
    End Property

    Public Property PA18_TABLE_DATABASE() As String
        Get
            mvarPA18_TABLE_DATABASE = mCol.Item("PA18_TABLE_DATABASE")
            Return mvarPA18_TABLE_DATABASE
        End Get
        Set(ByVal value As String)
            mvarPA18_TABLE_DATABASE = value
        End Set
    End Property
    Public Property PA18_PATH_DATABASE() As String
        Get
            ' A path containing an equals sign would split into three parts when loaded and be
            ' dropped, leaving this getter with Nothing.
            mvarPA18_PATH_DATABASE = mCol.Item("PA18_PATH_DATABASE")
            Return mvarPA18_PATH_DATABASE
        End Get
        Set(ByVal value As String)
            mvarPA18_PATH_DATABASE = value
        End Set
    End Property

    Public Property PA18_TEN_KHACHSAN() As String

        Get
            mvarPA18_TEN_KHACHSAN = mCol.Item("PA18_TEN_KHACHSAN")
            Return mvarPA18_TEN_KHACHSAN
        End Get
        Set(ByVal value As String)
            mvarPA18_TEN_KHACHSAN = value
        End Set
    End Property
    Public Property PA18_DIACHI_KHACHSAN() As String

        Get
            mvarPA18_DIACHI_KHACHSAN = mCol.Item("PA18_DIACHI_KHACHSAN")
            Return mvarPA18_DIACHI_KHACHSAN
        End Get
        Set(ByVal value As String)
            mvarPA18_DIACHI_KHACHSAN = value
        End Set
    End Property
    Public Property PA18_MA_KS() As String

        Get
            mvarPA18_MA_KS = mCol.Item("PA18_MA_KS")
            Return mvarPA18_MA_KS
        End Get
        Set(ByVal value As String)
            mvarPA18_MA_KS = value
        End Set
    End Property

   Public Property ISS_MA_BO_PHAN() As String

      Get
         mvarISS_MA_BO_PHAN = mCol.Item("ISS_MA_BO_PHAN")
         Return mvarISS_MA_BO_PHAN
      End Get
      Set(ByVal value As String)
         mvarISS_MA_BO_PHAN = value
      End Set
   End Property

   Public Property ISS_DATABASE_NAME() As String

      Get
         ' Read from ISS_DATABASE_NAME. This is a separate key from DATABASE_NAME, which
         ' DatabaseName reads.
         mvarISS_DATABASE_NAME = mCol.Item("ISS_DATABASE_NAME")
         Return mvarISS_DATABASE_NAME
      End Get
      Set(ByVal value As String)
         mvarISS_DATABASE_NAME = value
      End Set
   End Property

   Public Property ISS_MA_ISS5() As String

      Get
         mvarISS_MA_ISS5 = mCol.Item("ISS_MA_ISS5")
         Return mvarISS_MA_ISS5
      End Get
      Set(ByVal value As String)
         mvarISS_MA_ISS5 = value
      End Set
   End Property

   Public Property ISS_MA_ISS4() As String

      Get
         mvarISS_MA_ISS4 = mCol.Item("ISS_MA_ISS4")
         Return mvarISS_MA_ISS4
      End Get
      Set(ByVal value As String)
         mvarISS_MA_ISS4 = value
      End Set
   End Property

   Public Property ISS_MA_ISS3() As String

      Get
         mvarISS_MA_ISS3 = mCol.Item("ISS_MA_ISS3")
         Return mvarISS_MA_ISS3
      End Get
      Set(ByVal value As String)
         mvarISS_MA_ISS3 = value
      End Set
   End Property

   Public Property ISS_MA_ISS2() As String

      Get
         mvarISS_MA_ISS2 = mCol.Item("ISS_MA_ISS2")
         Return mvarISS_MA_ISS2
      End Get
      Set(ByVal value As String)
         mvarISS_MA_ISS2 = value
      End Set
   End Property

   Public Property ISS_MA_ISS1() As String

      Get
         mvarISS_MA_ISS1 = mCol.Item("ISS_MA_ISS1")
         Return mvarISS_MA_ISS1
      End Get
      Set(ByVal value As String)
         mvarISS_MA_ISS1 = value
      End Set
   End Property

   Public Property ISS_MA_KHOAN_MUC() As String

      Get
         mvarISS_MA_KHOAN_MUC = mCol.Item("ISS_MA_KHOAN_MUC")
         Return mvarISS_MA_KHOAN_MUC
      End Get
      Set(ByVal value As String)
         mvarISS_MA_KHOAN_MUC = value
      End Set
   End Property

   Public Property ISS_MA_VU_VIEC() As String

      Get
         mvarISS_MA_VU_VIEC = mCol.Item("ISS_MA_VU_VIEC")
         Return mvarISS_MA_VU_VIEC
      End Get
      Set(ByVal value As String)
         mvarISS_MA_VU_VIEC = value
      End Set
   End Property

   Public Property ISS_MA_TIEN_TE() As String

      Get
         mvarISS_MA_TIEN_TE = mCol.Item("ISS_MA_TIEN_TE")
         Return mvarISS_MA_TIEN_TE
      End Get
      Set(ByVal value As String)
         mvarISS_MA_TIEN_TE = value
      End Set
   End Property

   Public Property ISS_MA_OUTLET() As String

      Get
         mvarISS_MA_OUTLET = mCol.Item("ISS_MA_OUTLET")
         Return mvarISS_MA_OUTLET
      End Get
      Set(ByVal value As String)
         mvarISS_MA_OUTLET = value
      End Set
   End Property

   Public Property ISS_MA_LOCATION() As String

      Get
         mvarISS_MA_LOCATION = mCol.Item("ISS_MA_LOCATION")
         Return mvarISS_MA_LOCATION
      End Get
      Set(ByVal value As String)
         mvarISS_MA_LOCATION = value
      End Set
   End Property

   Public Property ISS_MA_TKVT_CO() As String

      Get
         mvarISS_MA_TKVT_CO = mCol.Item("ISS_MA_TKVT_CO")
         Return mvarISS_MA_TKVT_CO
      End Get
      Set(ByVal value As String)
         mvarISS_MA_TKVT_CO = value
      End Set
   End Property

   Public Property ISS_MA_TKVT_NO() As String

      Get
         mvarISS_MA_TKVT_NO = mCol.Item("ISS_MA_TKVT_NO")
         Return mvarISS_MA_TKVT_NO
      End Get
      Set(ByVal value As String)
         mvarISS_MA_TKVT_NO = value
      End Set
   End Property

   Public Property ISS_MA_DVCS() As String

      Get
         mvarISS_MA_DVCS = mCol.Item("ISS_MA_DVCS")
         Return mvarISS_MA_DVCS
      End Get
      Set(ByVal value As String)
         mvarISS_MA_DVCS = value
      End Set
   End Property

   Public Property ISS_MA_KHO() As String

      Get
         mvarISS_MA_KHO = mCol.Item("ISS_MA_KHO")
         Return mvarISS_MA_KHO
      End Get
      Set(ByVal value As String)
         mvarISS_MA_KHO = value
      End Set
   End Property

   Public Property PrintPreview() As String

      Get
         ' The key is the upper-case PRINTPREVIEW, not the property's mixed-case name. Because
         ' matching is case-sensitive, a line written PrintPreview= is not found.
         mvarPrintPreview = mCol.Item("PRINTPREVIEW")
         Return mvarPrintPreview
      End Get
      Set(ByVal value As String)
         mvarPrintPreview = value
      End Set
   End Property

   'Minibar
   Public Property MiniBar() As String

      Get
         mvarMiniBar = mCol.Item("MINIBAR")
         Return mvarMiniBar
      End Get
      Set(ByVal value As String)
         mvarMiniBar = value
      End Set
   End Property

   'Restaurant
   Public Property Restaurant() As String

      Get
         ' The unsuffixed property reads RESTAURANT. Restaurant1 to Restaurant7 below read
         ' RESTAURANT1 to RESTAURANT7.
         mvarRestaurant = mCol.Item("RESTAURANT")
         Return mvarRestaurant
      End Get
      Set(ByVal value As String)
         mvarRestaurant = value
      End Set
   End Property

   Public Property Restaurant1() As String

      Get
         mvarRestaurant1 = mCol.Item("RESTAURANT1")
         Return mvarRestaurant1
      End Get
      Set(ByVal value As String)
         mvarRestaurant1 = value
      End Set
   End Property

   Public Property Restaurant2() As String

      Get
         mvarRestaurant2 = mCol.Item("RESTAURANT2")
         Return mvarRestaurant2
      End Get
      Set(ByVal value As String)
         mvarRestaurant2 = value
      End Set
   End Property

   Public Property Restaurant3() As String

      Get
         mvarRestaurant3 = mCol.Item("RESTAURANT3")
         Return mvarRestaurant3
      End Get
      Set(ByVal value As String)
         mvarRestaurant3 = value
      End Set
   End Property

   Public Property Restaurant4() As String

      Get
         mvarRestaurant4 = mCol.Item("RESTAURANT4")
         Return mvarRestaurant4
      End Get
      Set(ByVal value As String)
         mvarRestaurant4 = value
      End Set
   End Property

   Public Property Restaurant5() As String

      Get
         mvarRestaurant5 = mCol.Item("RESTAURANT5")
         Return mvarRestaurant5
      End Get
      Set(ByVal value As String)
         mvarRestaurant5 = value
      End Set
   End Property

   Public Property Restaurant6() As String

      Get
         mvarRestaurant6 = mCol.Item("RESTAURANT6")
         Return mvarRestaurant6
      End Get
      Set(ByVal value As String)
         mvarRestaurant6 = value
      End Set
   End Property

   Public Property Restaurant7() As String

      Get
         mvarRestaurant7 = mCol.Item("RESTAURANT7")
         Return mvarRestaurant7
      End Get
      Set(ByVal value As String)
         mvarRestaurant7 = value
      End Set
   End Property

   Public Property DEF_UserName() As String

      Get
         Try
            ' A missing key does not throw here but yields Nothing, so callers may receive Nothing
            ' from this path or an empty string from the Catch.
            mvarDEF_UserName = mCol.Item("DEF_USERNAME")
         Catch ex As Exception
            ' Reached only if the lookup itself throws. The getter then returns an empty string
            ' instead of propagating the error.
            mvarDEF_UserName = ""
         End Try
         Return mvarDEF_UserName
      End Get
      Set(ByVal value As String)
         mvarDEF_UserName = value
      End Set
   End Property

   Public Property DEF_PassWord() As String

      Get
         Try
            ' Read as plain text like every other value in the file, and written back unchanged by
            ' Save when it runs.
            mvarDEF_PassWord = mCol.Item("DEF_PASSWORD")
         Catch ex As Exception
            mvarDEF_PassWord = ""
         End Try
         Return mvarDEF_PassWord
      End Get
      Set(ByVal value As String)
         mvarDEF_PassWord = value
      End Set
   End Property

   Public Property PathApp() As String

      Get
         ' Has no mCol key. The value is the startup folder path that Load computed, or whatever a
         ' caller last set.
         Return mvarPathApp
      End Get
      Set(ByVal value As String)
         mvarPathApp = value
      End Set
   End Property

   Public Property PathBMP() As String

      Get
         Try
            ' Same pattern as the other guarded getters: the value comes from PATHBMP, or is an
            ' empty string if the lookup throws.
            mvarPathBMP = mCol.Item("PATHBMP")
         Catch ex As Exception
            mvarPathBMP = ""
         End Try
         Return mvarPathBMP
      End Get
      Set(ByVal value As String)
         mvarPathBMP = value
      End Set
   End Property

   Public Property ServerName() As String

      Get
         Try
            ' Read from SERVER_NAME. Because this getter runs on every access, a change made to
            ' mCol after Load is seen immediately.
            mvarServerName = mCol.Item("SERVER_NAME")
         Catch ex As Exception
            mvarServerName = ""
         End Try
         Return mvarServerName
      End Get
      Set(ByVal value As String)
         mvarServerName = value
      End Set
   End Property
   Public Property PathReports() As String

      Get
         Try
            mVarPathReports = mCol.Item("PATH_REPORTS")

         Catch ex As Exception
            mVarPathReports = ""
         End Try
         'don't delete this
         'Tim hieu tu hieu nay toi nay
         mVarPathReports = Trim(mVarPathReports)
         ' The Visual Basic Trim turns a Nothing lookup into an empty string, so the getter always
         ' returns text ending in a backslash. For example, " D:\Rep " becomes "D:\Rep\",
         ' "D:\Rep\" is unchanged, and a missing key gives "\".
         If Not mVarPathReports.EndsWith("\") Then mVarPathReports += "\"
         Return mVarPathReports
      End Get
      Set(ByVal value As String)
         ' Stored only in the field. The next get replaces it from PATH_REPORTS and re-adds the
         ' trailing backslash.
         mVarPathReports = value
      End Set
   End Property
   Public Property DatabaseName() As String

      Get
         Try
            ' Read from DATABASE_NAME, or an empty string if the lookup throws. A missing key
            ' gives Nothing.
            mvarDatabaseName = mCol.Item("DATABASE_NAME")
         Catch ex As Exception
            mvarDatabaseName = ""
         End Try
         Return mvarDatabaseName
      End Get
      Set(ByVal value As String)
         mvarDatabaseName = value
      End Set
   End Property

   ''' <summary>
   ''' Returns True once the whole file has been read, and False if opening or reading throws, for
   ''' example when BHM05.INI is not in the startup folder. mCol is not cleared first, so a second
   ''' Load meets every key again. Each Add then fails inside GetKeyValue, and the values from the
   ''' first load stay.
   ''' </summary>
   Public Function Load() As Boolean
      Dim strLine As String

      ' Recorded before the file is opened, so PathApp and Save have the folder even when the open
      ' fails.
      mvarPathApp = Application.StartupPath & "\"
      Dim InStream As StreamReader
      Try
         ' The file is always opened from the startup folder, not the current directory.
         InStream = New StreamReader(mvarPathApp & "BHM05.INI")

         Do
            strLine = InStream.ReadLine
            ' ReadLine returns Nothing at end of file. The check keeps that final Nothing out of
            ' GetKeyValue, where calling Trim on it would throw and turn a successful read into a
            ' False result.
            If strLine IsNot Nothing Then GetKeyValue(strLine)

         Loop Until strLine Is Nothing
         ' Reached only after the loop ends at end of file. The reader is closed before True is
         ' returned.
         InStream.Close()
         Return True
      Catch ex As Exception
         Return False
      End Try
      InStream = Nothing

   End Function

   ''' <summary>
   ''' Turns one raw line into an mCol entry by trimming it and splitting at every equals sign. One
   ''' part (no equals sign) becomes a key with an empty value. Two parts become a key and value,
   ''' each trimmed. Three or more parts, as in A=B=C, add nothing, so a value that itself contains
   ''' an equals sign is dropped. A duplicate key makes Add throw, which is caught, so the first
   ''' value wins. Load does not look at the result.
   ''' </summary>
   Private Function GetKeyValue(ByVal Str As String) As Boolean
      Dim strDelimiter As String = "="
      Dim strValue As String
      Dim arrString As String()
      arrString = Nothing
      ' Trimming the whole line first means leading spaces before the key and trailing spaces
      ' after the value do not matter.
      strValue = Str.Trim()
      arrString = strValue.Split(strDelimiter)
      Try


         ' A single part means the line had no equals sign. A blank line also lands here and adds
         ' an empty key, and a second blank line then counts as a duplicate.
         If arrString.GetUpperBound(0) = 0 Then
            mCol.Add(arrString(0).Trim, "")
            Exit Try
         End If

         If arrString.GetUpperBound(0) = 1 Then
            ' For example, " SERVER_NAME = HOST1 " trims to "SERVER_NAME = HOST1", splits into
            ' "SERVER_NAME " and " HOST1", and is stored as SERVER_NAME with the value HOST1.
            mCol.Add(arrString(0).Trim, arrString(1).Trim)
         End If

      Catch ex As Exception
         Return False
      End Try

      arrString = Nothing
   End Function

   ''' <summary>
   ''' Rewrites BHM05.INI from mCol, one key=value line per entry. SortedList iterates in key order,
   ''' so the lines come out sorted rather than in the file's original order. Lines dropped at load
   ''' (those with more than one equals sign) are not written. Returns True on success. On failure
   ''' it shows the error in a message box and returns False.
   ''' </summary>
   Public Function Save() As Boolean

      Dim OutStream As StreamWriter ' Provides write access to data, one line at a time.
      Dim k As Integer
      Dim Key As String
      Dim value As String
      Try
         ' A StreamWriter given only a path replaces any existing file, so the whole file is
         ' rebuilt from mCol.
         OutStream = New StreamWriter(mvarPathApp & "BHM05.INI")
         With mCol
            For k = 0 To mCol.Count - 1
               Key = mCol.GetKey(k).ToString.Trim
               ' Keys and values are trimmed again. An entry read from a line without an equals
               ' sign is written back as KEY= because its stored value is an empty string.
               value = mCol.GetByIndex(k).ToString.Trim
               OutStream.WriteLine(Key & "=" & value)
            Next k
         End With
         OutStream.Close()
         Save = True
      Catch excp As Exception
         Save = False
         ' The error is shown to the user from inside this class. Callers still receive False and
         ' can act on it.
         MessageBox.Show(excp.Message, "Save Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
      End Try
      OutStream = Nothing
   End Function

End Class
