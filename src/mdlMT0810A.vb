''' <summary>The program's globals: the shared objects, tables, work arrays and settings copies.</summary>
Public Module mdlMT0810A

    ''' <summary>
    ''' Each constant holds the number its name ends in; no constant exists for the values 9 to 14.
    ''' </summary>
    Public Const C_0 As Integer = 0
    Public Const C_1 As Integer = 1
    Public Const C_2 As Integer = 2
    Public Const C_3 As Integer = 3
    Public Const C_4 As Integer = 4
    Public Const C_5 As Integer = 5
    Public Const C_6 As Integer = 6
    Public Const C_7 As Integer = 7
    Public Const C_8 As Integer = 8
    Public Const C_15 As Integer = 15

    ''' <summary>
    ''' The program ID is a field, not a Const, so any code of the program can reassign it at run
    ''' time.
    ''' </summary>
    Public gstrPGMID As String = "MT0810A"

    ''' <summary>
    ''' These objects are created once, when the module is initialized, and each exists as a single
    ''' instance shared by all the program's code.
    ''' </summary>
    Public gobjCommDB As New clsCommDB.clsCommDB
    Public gobjTenpo As New clsMaster.clsTenpo
    Public gobjBumon As New clsMaster.clsBumon
    Public gobjSiire As New clsMaster.clsSiire
    Public gobjSyohn As New clsMaster.clsSyohn
    Public gobjSname As New clsMaster.clsSname
    Public gobjTaxMF As New clsMaster.clsTaxMF
    Public gobjSystm As New clsMaster.clsSystm
    Public gobjSITZ As New clsKaikake.clsSITZ
    Public gobjHARAI As New clsKaikake.clsHARAI
    Public gobjTax As New clsCalc.clsTax
    Public gobj日付管理 As New clsCalc.cls日付管理
    ''' <summary>
    ''' Constructing a form does not show it, so these dialogs stay unseen until code shows them.
    ''' </summary>
    Public gobjPassWord As New FrmPassWord.FrmPassWord
    Public gFrmMs_Get As New clsMaster.mFrmMs_Get
    Public gFrm買掛売掛明細 As New Frm買掛売掛明細.mFrm買掛売掛明細
    Public gFrmプリント範囲 As New Frmプリント範囲.mFrmプリント範囲
    Public gFrm買掛繰越 As New Frm買掛繰越
    ''' <summary>
    ''' The connection is created with no connection string, so it cannot be opened until one is
    ''' assigned.
    ''' </summary>
    Public mcnnMate As New Npgsql.NpgsqlConnection

    ''' <summary>
    ''' The three tables start empty and without columns; their shape comes from whatever fills
    ''' them.
    ''' </summary>
    Public gdtbMain As New DataTable
    Public gdtbTenpo As New DataTable
    Public dtbSiire As New DataTable

    ''' <summary>
    ''' Structures are values: reading an element of gSiire_Item into a variable copies it, so a
    ''' change must be written to the array element itself.
    ''' </summary>
    Public Structure Siire_Item
        Public intSiire As Integer
        Public intTaxKubn As Integer
        Public intTaxComp As Integer
        Public intSEQ As Integer
        Public intHaraiDate As Integer
        Public decZENHARAI As Decimal
        Public intSime_DateS As Integer
        Public intSime_DateE As Integer
    End Structure

    Public Structure Tenpo_Item
        Public intTenpo As Integer
    End Structure

    ''' <summary>
    ''' Each element holds thirty header names. gudt帳票ヘッダー項目Data(4) gives five such elements, and
    ''' every name is Nothing, not an empty string, until it is set.
    ''' </summary>
    Public Structure 帳票ヘッダー項目Data
        Public mstrHeaderNm1, mstrHeaderNm2, mstrHeaderNm3, mstrHeaderNm4, mstrHeaderNm5 As String
        Public mstrHeaderNm6, mstrHeaderNm7, mstrHeaderNm8, mstrHeaderNm9, mstrHeaderNm10 As String
        Public mstrHeaderNm11, mstrHeaderNm12, mstrHeaderNm13, mstrHeaderNm14, mstrHeaderNm15 As String
        Public mstrHeaderNm16, mstrHeaderNm17, mstrHeaderNm18, mstrHeaderNm19, mstrHeaderNm20 As String
        Public mstrHeaderNm21, mstrHeaderNm22, mstrHeaderNm23, mstrHeaderNm24, mstrHeaderNm25 As String
        Public mstrHeaderNm26, mstrHeaderNm27, mstrHeaderNm28, mstrHeaderNm29, mstrHeaderNm30 As String
    End Structure

    ''' <summary>
    ''' These two arrays have no bounds yet: they are Nothing, and indexing them throws until a
    ''' ReDim sizes them.
    ''' </summary>
    Public gSiire_Item() As Siire_Item
    Public gTenpo_Item() As Tenpo_Item
    ''' <summary>
    ''' The numbers are upper bounds, not counts: these arrays hold 6, 16, 3, 4 and 5 elements, each
    ''' starting at index 0.
    ''' </summary>
    Public gudtCommandData(5) As Frmプリント範囲.CommandData
    Public gudt項目Data(15) As Frmプリント範囲.項目Data
    Public gudtチェックボックス項目Data(2) As Frmプリント範囲.ボックス項目Data
    Public gudtラジオボックス項目Data(3) As Frmプリント範囲.ボックス項目Data
    Public gudt帳票ヘッダー項目Data(4) As 帳票ヘッダー項目Data

    ''' <summary>
    ''' The numbers here start at 0 and the flag at False, so reading them before anything sets them
    ''' gives those values.
    ''' </summary>
    Public gSiire_Max As Integer
    Public gTenpo_Max As Integer
    Public gintMySEQ As Integer
    Public gintMyGyo As Integer
    Public gintTenpo_S As Integer
    Public gintTenpo_E As Integer
    Public gintSyoiTenpo As Integer
    Public gint期首 As Integer
    Public gint締日 As Integer
    Public gdecTax As Decimal
    Public gintSTART_Date As Integer
    Public gintSTART_Time As Integer
    ''' <summary>
    ''' Unlike the Integer dates above, these are Date values, and they start as Date.MinValue.
    ''' </summary>
    Public gdtmS_Date As Date
    Public gdtmE_Date As Date
    Public mblnFrmChg_Cancel As Boolean

    Public gstrName As String
    Public gstrVER As String
    Public gstrAPL_PATH As String
    Public gHeaderTitle As String
    Public gstrPrinterNm As String

    ''' <summary>
    ''' These are four back and fore colour pairs, and every fore colour is black. As fields rather
    ''' than constants, they can be changed at run time.
    ''' </summary>
    Public gcolB表示 As Color = Color.LightSkyBlue
    Public gcolF表示 As Color = Color.Black
    Public gcolB即印字 As Color = Color.LightGreen
    Public gcolF即印字 As Color = Color.Black
    Public gcolBＰＤＦ As Color = Color.Khaki
    Public gcolFＰＤＦ As Color = Color.Black
    Public gcolBＣＳＶ As Color = Color.Wheat
    Public gcolFＣＳＶ As Color = Color.Black

    ''' <summary>
    ''' The Ini values start at 0, Nothing or False, and no code in this module reads the settings
    ''' into them. glngIni担当者 is the only Long among them.
    ''' </summary>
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

End Module
