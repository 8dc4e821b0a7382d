Namespace H0492MH
''' <summary>
''' Every Public member of this module can be used anywhere in the project without a module prefix,
''' so the form code reads glblM, gChkT, gtxtC and gchkM directly.
''' </summary>
Public Module ModH0492MH_Main

#Region " 構造体 "
    ''' <summary>One line of the screen definition: "Dummy, name, Flag, col, Check, Num, Zero, Byte, NULL".</summary>
    Public Structure udt項目Data
        ''' <summary>
        ''' The fields are declared in the same order as the items of one definition line, so keep
        ''' that order if a field is added or moved.
        ''' </summary>
        Dim strDummy As String
        Dim strName As String
        Dim intFlag As Integer
        Dim intColam As Integer
        Dim intCheck As Integer
        Dim intNumeric As Integer
        Dim intZero As Integer
        Dim intByte As Integer
        Dim intNull As Integer
    End Structure

    ''' <summary>
    ''' The thirty names are separate fields rather than an array, so code that walks them has to
    ''' name each field in turn.
    ''' </summary>
    Public Structure udt帳票ヘッダー項目Data
        Dim mstrHeaderNm1 As String
        Dim mstrHeaderNm2 As String
        Dim mstrHeaderNm3 As String
        Dim mstrHeaderNm4 As String
        Dim mstrHeaderNm5 As String
        Dim mstrHeaderNm6 As String
        Dim mstrHeaderNm7 As String
        Dim mstrHeaderNm8 As String
        Dim mstrHeaderNm9 As String
        Dim mstrHeaderNm10 As String
        Dim mstrHeaderNm11 As String
        Dim mstrHeaderNm12 As String
        Dim mstrHeaderNm13 As String
        Dim mstrHeaderNm14 As String
        Dim mstrHeaderNm15 As String
        Dim mstrHeaderNm16 As String
        Dim mstrHeaderNm17 As String
        Dim mstrHeaderNm18 As String
        Dim mstrHeaderNm19 As String
        Dim mstrHeaderNm20 As String
        Dim mstrHeaderNm21 As String
        Dim mstrHeaderNm22 As String
        Dim mstrHeaderNm23 As String
        Dim mstrHeaderNm24 As String
        Dim mstrHeaderNm25 As String
        Dim mstrHeaderNm26 As String
        Dim mstrHeaderNm27 As String
        Dim mstrHeaderNm28 As String
        Dim mstrHeaderNm29 As String
        Dim mstrHeaderNm30 As String
    End Structure

    Public Structure udtCommandData
        Dim mstrConnand As String
    End Structure

    ''' <summary>One data row of the CSV file as read and checked.</summary>
    Public Structure udtIDOTZ
        Dim mintERR As Integer
        Dim mstrErr As String
        Dim mintSDATE As Integer
        Dim mintDDATE As Integer
        Dim mintNDATE As Integer
        Dim mintTENPO As Integer
        Dim mintATEN As Integer
        Dim mintKUBN As Integer
        Dim mintDENP As Integer
        Dim mintGYO As Integer
        ''' <summary>
        ''' This is Long rather than Integer because Integer stops at 2,147,483,647, which is only
        ''' ten digits. A 13-digit code such as 4901234567894 needs Long.
        ''' </summary>
        Dim mlngTANTO As Long
        Dim mintSIIRE As Integer
        Dim mintMaker As Integer
        Dim mintBUMON As Integer
        Dim mintABUMON As Integer
        Dim mlngJAN As Long
        Dim mintITAK As Integer
        Dim mintTAXKUBN As Integer
        ''' <summary>
        ''' The quantities and amounts are Decimal, so a value such as 0.1 is stored exactly. A
        ''' Double would give binary rounding errors when values are added.
        ''' </summary>
        Dim mdecKOSU As Decimal
        Dim mdecDKIN As Decimal
        Dim mdecDKINS As Decimal
        Dim mdecUKIN As Decimal
        Dim mdecUKINS As Decimal
        Dim mdecDKEI As Decimal
        Dim mdecDKEIS As Decimal
        Dim mdecUKEI As Decimal
        Dim mdecUKEIS As Decimal
        Dim mintFRKUBN As Integer
        Dim mstrBIKOU As String
        Dim mintZKOUSIN As Integer
        Dim mstrHINBAN As String
        Dim mintCOLONO As Integer
        Dim mintSIZENO As Integer
        Dim mintKISETU As Integer
        Dim mstrCOLOR As String
        Dim mstrSSIZE As String
        Dim mintSyoriDate As Integer
        Dim mintSyoriTime As Integer
    End Structure
#End Region

#Region " 共通オブジェクト "
    ''' <summary>
    ''' These object fields are Nothing until Main runs. Main creates each one from gobjCommDB down
    ''' to gudtIDOT, so none of them may be used before Main.
    ''' </summary>
    Public gobjCommDB As clsCommDB
    Public gobjTenpo As clsTenpo
    Public gobjBumon As clsBumon
    Public gobjTanto As clsTanto
    Public gobjSiire As clsSiire
    Public gobjSystm As clsSystm
    Public gobjMaker As clsMaker
    Public gobjClass As clsClass
    Public gobjHinban As clsHinban
    Public gobjSname As clsSname
    Public gobjSyohn As clsSyohn
    Public gobjTaxMF As clsTaxMF
    Public gobjPassWord As frmPassWord
    Public gobjJan As clsJan
    Public gobj共通TAX As clsTAX
    Public gFrm店舗選択 As frm店舗選択
    Public gudtIDOT As clsIDOT
    ''' <summary>
    ''' The connection object is created when the module is first used. It is not opened here.
    ''' </summary>
    Public mcnnMate As New Mono.Data.Sqlite.SqliteConnection
    ''' <summary>
    ''' Main does not create the two file dialogs or the three file streams below, so they are
    ''' Nothing until something else assigns them.
    ''' </summary>
    Public gobjReadFD As OpenFileDialog
    Public gobjWriteFD As SaveFileDialog

    ''' <summary>
    ''' Main gives each table an empty DataTable with no columns or rows. Code that fills a table
    ''' has to work with that empty start.
    ''' </summary>
    Public gdtbTenpo As DataTable
    Public gdtbBumon As DataTable
    Public gdtbMaker As DataTable
    Public gdtbClass As DataTable
    Public gdtbSiire As DataTable
    Public gdtbHinban As DataTable
    Public gdtbTanto As DataTable
    Public gdtbSname As DataTable

    Public Fs_READ As IO.FileStream
    Public Fs_OK As IO.FileStream
    Public Fs_NG As IO.FileStream
#End Region

#Region " 画面定義・処理データ "
    ''' <summary>
    ''' A VB array declared with (203) has 204 elements, numbered 0 to 203.
    ''' </summary>
    Public gudt項目Data(203) As udt項目Data
    ''' <summary>
    ''' Declared with (0), this array has exactly one element, at index 0.
    ''' </summary>
    Public gudt帳票ヘッダー項目Data(0) As udt帳票ヘッダー項目Data
    ''' <summary>
    ''' This has six elements, 0 to 5.
    ''' </summary>
    Public gudtCommandData(5) As udtCommandData
    ''' <summary>
    ''' These two arrays have no size and stay Nothing until they are sized with ReDim. Reading an
    ''' element before that throws.
    ''' </summary>
    Public gudtIDOTZ() As udtIDOTZ
    Public gudtM() As clsIDOT.udtM
    Public gudtKEY As clsIDOT.udtKEY

    ''' <summary>Rows of the definition screen, index 1 to 80.</summary>
    Public glblM(80) As Label
    ''' <summary>
    ''' All four arrays share one index, so gChkT(n), gtxtC(n), gchkM(n) and glblM(n) make up one
    ''' row. The Enter handler uses the active control's Tag to pick gchkM.
    ''' </summary>
    Public gChkT(80) As CheckBox
    Public gtxtC(80) As NnsTextBox.NnsTextBox
    Public gchkM(80) As CheckBox
#End Region

#Region " 設定値 "
    ''' <summary>
    ''' This is the only setting in the region with a starting value. It matches the namespace name.
    ''' </summary>
    Public gstrPGMID As String = "H0492MH"
    Public gstrVER As String
    Public gstrAPL_PATH As String
    Public gHeaderTitle As String
    Public gstrH0492MTTitle As String
    Public gstr種別 As String
    Public gstrPrinterNm As String
    Public gintSTART_Date As Integer
    Public gintSTART_Time As Integer

    Public gintIni会社 As Integer
    Public gintIni店舗 As Integer
    Public gstrIni名称 As String
    Public gintIni端末 As Integer
    Public gstrIni端末名称 As String
    Public glngIni担当者 As Long
    Public gintInt複数起動 As Integer
    Public gstrIniオラクル As String
    Public gstrIniCSV_READ_PATH As String
    Public gstrIniCSV_READ_PATHLast As String
    Public gintIniCSV_READ_Last As Integer
    Public gstrIniCSV_WRITE_PATH As String
    Public gstrIniCSV_WRITE_PATHLast As String
    Public gintIniCSV_WRITE_Last As Integer
    Public gstrIniEXCEL_PATH As String
    Public gstrIniPDF_PATH As String
    Public gstrIniLOG_PATH As String
    Public gstrIniLOG As String
    Public gintIni端末Level As Integer
    Public gintIni担当Level As Integer
    Public gintIniメンテMode As Integer
    Public gblnIni実行chk As Boolean
    Public gintIniSuperPassWord As Integer
    Public gintIniPrintNo As Integer
    Public gintIni検索 As Integer
    Public gintIni処理店舗 As Integer
    Public gstrIniプリンター As String
    Public gintIni週開始曜日 As Integer
    Public gintIni下代表示 As Integer
    Public gintIniTotalPage As Integer

    Public gintLockDate As Integer
    Public gintLockDateEnd As Integer
    Public gblnEnableLockDate_SDate As Boolean
    Public gblnEnableLockDate_DDate As Boolean
    ''' <summary>Most lines one slip write may hold (system master, 100 when unset).</summary>
    Public gintIDODENGYO As Integer
    ''' <summary>A fixed supplier for every row; 0 takes the product's.</summary>
    Public gintKoteiSiire As Integer
    Public gblnAutoRun As Boolean
    Public gintPrintType As Integer
#End Region

#Region " 処理中の値 "
    Public gint1LineFlag As Integer
    Public gint2LineFlag As Integer
    Public gintMaxColumn As Integer
    Public gintERRType As Integer
    Public gstrReadFile As String
    Public gstrOKFile As String
    Public gstrNGFile As String
    Public gstrCSV_File_Name As String
    Public gblnRead_File_Lock As Boolean
    Public gblnOK_File_Lock As Boolean
    Public gblnNG_File_Lock As Boolean
    Public gintOK_Co As Integer
    Public gintOKNG_Co As Integer
    Public gintNG_Co As Integer
    Public gintWrite_Co As Integer
    Public gintTouroku_Co As Integer
    Public gintWriteLine As Integer
    Public gintGYO As Integer
    ''' <summary>
    ''' gintData_ and gintBack_ use the same four names, SDATE, TENPO, KUBN and DENP, as the key
    ''' fields of udtIDOTZ.
    ''' </summary>
    Public gintData_SDATE As Integer
    Public gintData_TENPO As Integer
    Public gintData_KUBN As Integer
    Public gintData_DENP As Integer
    Public gintBack_SDATE As Integer
    Public gintBack_TENPO As Integer
    Public gintBack_KUBN As Integer
    Public gintBack_DENP As Integer
#End Region

#Region " ファンクションキーの色 "
    Public gcolBフリー As Color = Color.LightYellow
    Public gcolFフリー As Color = Color.Black
    ''' <summary>
    ''' The Shown handler gives the F8 button gcolB新規 and gcolF新規, and the F9 button gcolB削除 and
    ''' gcolF削除. Changing these colours changes those buttons.
    ''' </summary>
    Public gcolB新規 As Color = Color.LightSkyBlue
    Public gcolF新規 As Color = Color.Black
    Public gcolB変更 As Color = Color.LightGreen
    Public gcolF変更 As Color = Color.Black
    Public gcolB削除 As Color = Color.Khaki
    Public gcolF削除 As Color = Color.Black
    Public gcolB印字 As Color = Color.Plum
    Public gcolF印字 As Color = Color.Black
#End Region

    ''' <summary>Makes the shared objects, which closing the main window releases, and runs it.</summary>
    Public Sub Main()
        ' Everything is created before Application.Run, so the objects and tables already exist
        ' when the form's Load and Shown handlers run.
        gobjCommDB = New clsCommDB
        gobjTenpo = New clsTenpo
        gobjBumon = New clsBumon
        gobjTanto = New clsTanto
        gobjSiire = New clsSiire
        gobjSystm = New clsSystm
        gobjMaker = New clsMaker
        gobjClass = New clsClass
        gobjHinban = New clsHinban
        gobjSname = New clsSname
        gobjSyohn = New clsSyohn
        gobjTaxMF = New clsTaxMF
        gobjPassWord = New frmPassWord
        gobjJan = New clsJan
        gobj共通TAX = New clsTAX
        gFrm店舗選択 = New frm店舗選択
        gudtIDOT = New clsIDOT
        gdtbTenpo = New DataTable
        gdtbBumon = New DataTable
        gdtbMaker = New DataTable
        gdtbClass = New DataTable
        gdtbSiire = New DataTable
        gdtbHinban = New DataTable
        gdtbTanto = New DataTable
        gdtbSname = New DataTable

        Application.EnableVisualStyles()
        ' Application.Run blocks until this form closes. Main then returns, and the program ends.
        Application.Run(New CsvImportForm)
    End Sub

End Module
End Namespace
