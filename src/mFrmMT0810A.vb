' Drives the supplier payables carry-over for a chosen closing day. It loads settings and a screen
' definition, then shows a range form. From that form it gathers the matching suppliers and stores
' and builds a balance table for each supplier from two detail queries. It shows that table for
' review, then writes the carry-over and payment-schedule rows, or deletes them when the run is
' cancelled. Load gives one shared connection and one common object to every helper. Shown passes
' the parsed definition arrays to the range form and blocks on it, and closing that form closes
' this one. The range form calls back through events: code 12 checks the ranges and builds
' gdtbMain, code 21 deletes carry-over data from the closing date on, and the review form's own
' event commits the run. gSiire_Item/gSiire_Max, gTenpo_Item/gTenpo_Max and gdtbMain are filled by
' the check and query steps and read by the write steps, so those steps must run first.
Imports System.IO
Imports System.Xml.Serialization

Partial Public Class mFrmMT0810A
    Inherits System.Windows.Forms.Form

#Region "メンバー定義"
    ''' <summary>
    ''' True only when Load opened the connection itself; FormClosed closes it only then, leaving a
    ''' connection supplied from outside open for whoever opened it.
    ''' </summary>
    Private mblnDBOpen As Boolean

    ''' <summary>
    ''' Relative to the startup folder: subXml_画面定義_Read prefixes gstrAPL_PATH, and the same
    ''' relative path is also handed to the range form.
    ''' </summary>
    Private mstr画面定義_File As String = "\INI\MT0810A_買掛繰越.xml"
    Private mstrXml画面定義_File As String

    ''' <summary>
    ''' The definition file is both read and written in this encoding, so any edit to the file must
    ''' keep Shift_JIS for the Japanese labels to round-trip.
    ''' </summary>
    Private Shift_JIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
    ''' <summary>
    ''' Holds the screen definition after reading; each field is one comma-separated line that
    ''' subXml_to_項目Data parses into the item arrays.
    ''' </summary>
    Public mXml画面定義 As New XmlData
    Private serializer As New XmlSerializer(GetType(XmlData))


    ''' <summary>
    ''' Result count checked after the query, where 0 means there is nothing to review. The checks
    ''' set it from the supplier count, a successful slip query forces it to 1, and the error paths
    ''' set it back to 0.
    ''' </summary>
    Private mdecRec_Cnt As Decimal = 0
    Private mdecRec_Cnt_M As Decimal = 0
    Private mdecRec_Cnt_T As Decimal = 0


    Dim mTxtBox As NnsTextBox.NnsTextBox
    Private mintTag As Integer
    ''' <summary>
    ''' Raw command line captured in Load; its comma-separated tokens fill gudtCommandData(1) to
    ''' (5).
    ''' </summary>
    Private mstrCommand As String

    Dim mintStepCo As Integer
    Dim mintZan_S As Integer
    Dim mintSiire As Integer
    Dim mintHenpin As Integer
    Dim mintTax As Integer
    Dim mintSonota As Integer
    Dim mintHarai As Integer
    Dim mintZan_E As Integer
    ''' <summary>
    ''' Store range typed by the user. It is saved while the cancel step widens the range to every
    ''' store, then written back to the boxes.
    ''' </summary>
    Dim mintTenpo_S As Integer
    Dim mintTENPO_E As Integer

    ''' <summary>
    ''' Function codes that the range form passes to gFrmプリント範囲_Out; they also index the footer's
    ''' key arrays.
    ''' </summary>
    Private Const C_F終了 As Integer = 1
    Private Const C_F中止 As Integer = 3
    Private Const C_F印刷 As Integer = 5
    Private Const C_F即印刷 As Integer = 6
    Private Const C_FＰＤＦ As Integer = 7
    Private Const C_FＣＳＶ As Integer = 8
    Private Const C_F実行 As Integer = 12
    Private Const C_F担当 As Integer = 13
    Private Const C_F設定 As Integer = 17
    Private Const C_F取消 As Integer = 21

    ''' <summary>
    ''' Indices into the query form's gPara取得 fetch flags; the carry-over query sets C_RBN1_1 and
    ''' the slip query sets C_RBN1_2.
    ''' </summary>
    Const C_RBN1_1 As Integer = 31
    Const C_RBN1_2 As Integer = 32
    Const C_RBN1_3 As Integer = 33
    Const C_RBN1_4 As Integer = 34
    Const C_RBN1_5 As Integer = 35
    Const C_RBN1_6 As Integer = 36

    Const C_RBN2_1 As Integer = 41
    Const C_RBN2_2 As Integer = 42
    Const C_RBN2_3 As Integer = 43
    Const C_RBN2_4 As Integer = 44
    Const C_RBN2_5 As Integer = 45
    Const C_RBN2_6 As Integer = 46


    Const C_RBN3_1 As Integer = 51
    Const C_RBN3_2 As Integer = 52
    Const C_RBN3_3 As Integer = 53
    Const C_RBN3_4 As Integer = 54
    Const C_RBN3_5 As Integer = 55
    Const C_RBN3_6 As Integer = 56

    ''' <summary>
    ''' Indices into gudt項目Data, one per screen item, with 0 holding the title line; each matches
    ''' one line of the definition file.
    ''' </summary>
    Private Const C_店舗 As Integer = 1
    Private Const C_年月 As Integer = 2
    Private Const C_日付 As Integer = 3
    Private Const C_大分 As Integer = 4
    Private Const C_分類 As Integer = 5
    Private Const C_部門 As Integer = 6
    Private Const C_仕入先 As Integer = 7
    Private Const C_メーカー As Integer = 8
    Private Const C_商品 As Integer = 9
    Private Const C_得意先 As Integer = 10
    Private Const C_担当者 As Integer = 11
    Private Const C_担当者変更 As Integer = 91
    Private Const C_クラス As Integer = 12

    Private Const C_委託 As Integer = 13
    Private Const C_レポート As Integer = 14
    Private Const C_レジ As Integer = 15
    Private Const C_締日 As Integer = 16

    ''' <summary>
    ''' F and T are From and To field positions 1–30.
    ''' </summary>
    Private Const C_店舗F As Integer = 1
    Private Const C_年月F As Integer = 3
    Private Const C_日付F As Integer = 5
    Private Const C_大分F As Integer = 7
    Private Const C_分類F As Integer = 9
    Private Const C_部門F As Integer = 11
    Private Const C_仕入先F As Integer = 13
    Private Const C_メーカーF As Integer = 15
    Private Const C_商品F As Integer = 17
    Private Const C_得意先F As Integer = 19
    Private Const C_担当者F As Integer = 21
    Private Const C_クラスF As Integer = 23
    Private Const C_委託F As Integer = 25
    Private Const C_レポートF As Integer = 27
    Private Const C_レジF As Integer = 29

    Private Const C_店舗T As Integer = 2
    Private Const C_年月T As Integer = 4
    Private Const C_日付T As Integer = 6
    Private Const C_大分T As Integer = 8
    Private Const C_分類T As Integer = 10
    Private Const C_部門T As Integer = 12
    Private Const C_仕入先T As Integer = 14
    Private Const C_メーカーT As Integer = 16
    Private Const C_商品T As Integer = 18
    Private Const C_得意先T As Integer = 20
    Private Const C_担当者T As Integer = 22
    Private Const C_クラスT As Integer = 24
    Private Const C_委託T As Integer = 26
    Private Const C_レポートT As Integer = 28
    Private Const C_レジT As Integer = 30

    ''' <summary>
    ''' Indices into the checkbox, radio-group and report-header definition arrays.
    ''' </summary>
    Private Const C_チェック1 As Integer = 1
    Private Const C_チェック2 As Integer = 2

    Private Const C_ラジオ1 As Integer = 1
    Private Const C_ラジオ2 As Integer = 2
    Private Const C_ラジオ3 As Integer = 3

    Private Const C_ヘッダー1 As Integer = 1
    Private Const C_ヘッダー2 As Integer = 2
    Private Const C_ヘッダー3 As Integer = 3
    Private Const C_ヘッダー4 As Integer = 4

    ''' <summary>
    ''' The payables query's gintBaraType values.
    ''' </summary>
    Private Const C_基本 As Integer = 0
    Private Const C_バラ As Integer = 1

    Private Const C_P部門売上 As Integer = 1
    Private Const C_P商品売上 As Integer = 1
    Private Const C_Pメーカー売上 As Integer = 1


    ''' <summary>
    ''' XmlSerializer writes and reads these public fields as elements named after them. Renaming a
    ''' field makes an existing file's value come back as Nothing, and parsing that line then fails.
    ''' </summary>
    Public Structure XmlData
        ''' <summary>
        ''' Column caption row; it is saved with the defaults, but subXml_to_項目Data never parses it.
        ''' </summary>
        Public Xml名称 As String

        Public Xmlタイトル As String
        Public Xml店舗 As String
        Public Xml年月 As String
        Public Xml日付 As String
        Public Xml大分類 As String

        Public Xml分類 As String
        Public Xml部門 As String
        Public Xml仕入先 As String
        Public Xmlメーカー As String
        Public Xml商品 As String

        Public Xml得意先 As String
        Public Xml担当者 As String
        Public Xmlクラス As String
        Public Xml委託 As String
        Public Xmlレポート As String

        Public Xmlレジ As String
        Public Xmlチェック1 As String
        Public Xmlチェック2 As String
        Public Xmlラジオ1 As String
        Public Xmlラジオ2 As String

        Public Xmlラジオ3 As String
        Public Xml帳票ヘッダーA As String
        Public Xml帳票ヘッダーB As String
        Public Xml帳票ヘッダーC As String
        Public Xml帳票ヘッダーD As String

        ''' <summary>
        ''' Printer name shown in the range form's header when it is not blank, and copied to
        ''' gstrPrinterNm.
        ''' </summary>
        Public Xmlプリンター As String

    End Structure

#End Region

#Region "Sub Main()処理"

    ''' <summary>
    ''' Entry point that runs this form as the main form, so closing it ends the application's
    ''' message loop.
    ''' </summary>
    Public Shared Sub Main()
        Application.Run(New mFrmMT0810A)
    End Sub

#End Region

    ''' <summary>
    ''' Writes the session's staff code (five digits), staff level and last CSV folder back into the
    ''' settings before psb共通終了 saves them, then releases the shared objects.
    ''' </summary>
    Private Sub mFrmMT0810A_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        gobjCommDB.Xml初期設定.Xml担当者 = Format(glngIni担当者, "00000")

        gobjCommDB.Xml初期設定.Xml担当Level = Format(gintIni担当Level, "0")

        gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast = gstrIniCSV_WRITE_PATHLast

        gobjCommDB.psb共通終了() 'ＩＮＩ更新処理
        ' Only a connection that this form opened is closed here.
        If mblnDBOpen = True Then
            gobjCommDB.mcnnMate.Close()
        End If

        ' The shared references are cleared only after the settings save, which still needs
        ' gobjCommDB.
        gobjCommDB = Nothing
        gobjTenpo = Nothing
        gobjBumon = Nothing
        gobjSiire = Nothing

        gobjSystm = Nothing
        gobjSname = Nothing
        gobjTaxMF = Nothing

        gFrmMs_Get = Nothing
        gFrm買掛売掛明細 = Nothing
        gFrmプリント範囲 = Nothing

    End Sub

#Region "ロード時処理"
    ''' <summary>
    ''' Prepares everything before the form is shown: version and path, common start-up, the
    ''' connection, the helper objects, the settings, the screen definition, the name-master and
    ''' system-master values, and the empty review table.
    ''' </summary>
    Private Sub mFrmMT0810A_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        gstrVER = "Ver " & Me.ProductVersion    'アプリケーションのVerをセット

        gstrAPL_PATH = Application.StartupPath  'アプリケーションのパスをセット

        gobjCommDB.mstrPATH = gstrAPL_PATH   'アプリケーションのパスをクラスへ渡す

        ' A start-up failure ends the process at once with End, so no later step of Load runs.
        If gobjCommDB.pfc共通開始(Nothing) = False Then
            MsgBox("プログラム開始できませんでした。強制終了いたします。")
            End
        End If

        ' A closed connection is opened through gobjCommDB and owned by this form; an already open
        ' one is adopted and left for its owner to close.
        If mcnnMate.State = ConnectionState.Closed Then
            If gobjCommDB.pfcDBOpen = False Then
                MsgBox("データベースに接続できませんでした。強制終了いたします。")
                End
            End If
            mcnnMate = gobjCommDB.mcnnMate

            mblnDBOpen = True
        Else
            gobjCommDB.mcnnMate = mcnnMate
            mblnDBOpen = False
        End If

        ' Every helper gets the same connection, so the helpers and the transactions begun later
        ' on mcnnMate all work on one connection.
        gobjTenpo.mcnnMate = gobjCommDB.mcnnMate
        gobjBumon.mcnnMate = gobjCommDB.mcnnMate
        gobjSiire.mcnnMate = gobjCommDB.mcnnMate

        gobjSyohn.mcnnMate = gobjCommDB.mcnnMate
        gobjSname.mcnnMate = gobjCommDB.mcnnMate
        gobjTaxMF.mcnnMate = gobjCommDB.mcnnMate

        gobjSITZ.mcnnMate = gobjCommDB.mcnnMate
        gobjHARAI.mcnnMate = gobjCommDB.mcnnMate
        gobjSystm.mcnnMate = gobjCommDB.mcnnMate

        gFrmMs_Get.mcnnMate = gobjCommDB.mcnnMate
        gFrm買掛売掛明細.gcnnMate = gobjCommDB.mcnnMate

        gFrmプリント範囲.mcnnMate = gobjCommDB.mcnnMate

        gobjTenpo.mobjcommDB = gobjCommDB
        gobjBumon.mobjcommDB = gobjCommDB

        gobjSiire.mobjcommDB = gobjCommDB
        gobjSystm.mobjcommDB = gobjCommDB
        gobjSyohn.mobjcommDB = gobjCommDB

        gobjSname.mobjcommDB = gobjCommDB

        gobjTaxMF.mobjcommDB = gobjCommDB
        gobjSITZ.mobjcommDB = gobjCommDB
        gobjHARAI.mobjcommDB = gobjCommDB

        gFrmプリント範囲.gobjCommDB = gobjCommDB

        ' The server date and time at start-up are kept for the rest of the session.
        gobjCommDB.pfcGetSysdate()

        gintSTART_Date = gobjCommDB.mintSYSDATE

        gintSTART_Time = gobjCommDB.mintSYSDATE_Time

        ' gobjCommDBの情報をクラス項目へセット
        gintIni会社 = CInt(gobjCommDB.Xml初期設定.Xml会社)
        ' Settings are converted with CInt, CLng and CBool, so a setting that is not a number
        ' raises an exception here and stops the load.
        gintIni店舗 = CInt(gobjCommDB.Xml初期設定.Xml店舗)
        gstrIni名称 = gobjCommDB.Xml初期設定.Xml名称
        gstrName = gstrIni名称
        gintIni端末 = CInt(gobjCommDB.Xml初期設定.Xml端末)
        gstrIni端末名称 = gobjCommDB.Xml初期設定.Xml端末名称
        glngIni担当者 = CLng(gobjCommDB.Xml初期設定.Xml担当者)

        gintInt複数起動 = CInt(gobjCommDB.Xml初期設定.Xml複数起動)
        gstrIniオラクル = gobjCommDB.Xml初期設定.Xmlオラクル

        gstrIniCSV_READ_PATH = gobjCommDB.Xml初期設定.XmlCSV_READ_PATH
        gstrIniCSV_READ_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_READ_PATHLast

        gintIniCSV_READ_Last = CInt(gobjCommDB.Xml初期設定.XmlCSV_READ_Last)

        gstrIniCSV_WRITE_PATH = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATH
        gstrIniCSV_WRITE_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast
        gintIniCSV_WRITE_Last = CInt(gobjCommDB.Xml初期設定.XmlCSV_WRITE_Last)

        gstrIniEXCEL_PATH = gobjCommDB.Xml初期設定.XmlEXCEL_PATH

        gstrIniPDF_PATH = gobjCommDB.Xml初期設定.XmlPDF_PATH

        gstrIniLOG_PATH = gobjCommDB.Xml初期設定.XmlLOG_PATH
        gstrIniLOG = gobjCommDB.Xml初期設定.XmlLOG

        gintIni端末Level = CInt(gobjCommDB.Xml初期設定.Xml端末Level)
        gintIni担当Level = CInt(gobjCommDB.Xml初期設定.Xml担当Level)
        gintIniメンテMode = CInt(gobjCommDB.Xml初期設定.XmlメンテMode)
        gblnIni実行chk = CBool(gobjCommDB.Xml初期設定.Xml実行チェック)

        gintIniSuperPassWord = CInt(gobjCommDB.Xml初期設定.XmlSuperPassWord)

        gintIniPrintNo = CInt(gobjCommDB.Xml初期設定.XmlPrintNo)

        gintIni検索 = CInt(gobjCommDB.Xml初期設定.Xml検索)

        gintIni処理店舗 = CInt(gobjCommDB.Xml初期設定.Xml処理店舗)
        gstrIniプリンター = gobjCommDB.Xml初期設定.Xmlプリンター
        gintIni週開始曜日 = CInt(gobjCommDB.Xml初期設定.Xml週開始曜日)

        ' Must be captured before the definition is read, because subXml_to_項目Data ends by
        ' splitting it into gudtCommandData.
        mstrCommand = Command()
        Call subXml_画面定義_Read()
        ' An unreadable screen definition has closed the form, and FormClosed has released the objects.
        If Me.IsDisposed Then Exit Sub

        ' Name-master entry main 999, sub 248 supplies the store-selection mode that
        ' gFrmプリント範囲_Disp_New_Go switches on; when the lookup fails, the mode stays 0.
        gintSyoiTenpo = 0
        With gobjSname
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 248
            If .fncその他名_get() = True Then
                gintSyoiTenpo = CInt(.mudtSNAME(0).mdecVALUE1)
            End If

        End With

        ' The system master supplies the fiscal start and the closing day, kept in gint期首 and
        ' gint締日.
        gobjSystm.subシステム_Clear_All()
        gobjSystm.mudtSYSTM(0).mintKAISYA = gintIni会社
        gobjSystm.fncシステム_get()
        gint期首 = gobjSystm.mudtSYSTM(0).mintHAJIME
        gint締日 = gobjSystm.mudtSYSTM(0).mintSIME

        ' Builds the review table's columns. It runs once here, and a second call would try to add
        ' columns that already exist and throw.
        Call subMainDataTable_Set()

    End Sub
#End Region

#Region "Form SHOWN 処理"
    ''' <summary>
    ''' Sets up the review form's header and keys, subscribes to the range form's events, and hands
    ''' the range form the parsed definitions. It then prepares that form's header and footer and
    ''' shows it modally. When the range form returns, this form closes and the application ends.
    ''' </summary>
    Private Sub mFrmMT0810A_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Today's day of the month, used below as the default closing day.
        Dim WDT As Integer = CInt(Format(Now, "dd"))
        Dim intRec As Integer

        ' Load may already have closed the form after an unreadable definition, in which case
        ' nothing must be set up.
        If Me.IsDisposed Then Exit Sub

        ' The review form gets only two keys, F1 to go back and F12 to run. Its F12 raises
        ' Frm買掛繰越_Out, which is handled in this class.
        With gFrm買掛繰越
            .CntHP.mcntHP_Init()
            .CntHP.mcntHP_NAME(C_0) = "買 掛 繰 越 実 行"
            .CntHP.mcntHP_Disp()
            .CntFP.mcntFP_Init()

            .CntFP.mcntFPintF_FUNC(C_0) = True
            .CntFP.mcntFPintF_FUNC(C_F終了) = True

            .CntFP.mcntFPstrL_NAME(C_F終了) = "F1"
            .CntFP.mcntFPstrB_NAME(C_F終了) = "戻る"
            .CntFP.mcntFPcolBColor(C_F終了) = Color.LightCoral
            .CntFP.mcntFPcolFColor(C_F終了) = Color.Black


            .CntFP.mcntFPintF_FUNC(C_F実行) = True

            .CntFP.mcntFPstrL_NAME(C_F実行) = "F12"
            .CntFP.mcntFPstrB_NAME(C_F実行) = "実行"
            .CntFP.mcntFPcolBColor(C_F実行) = Color.White
            .CntFP.mcntFPcolFColor(C_F実行) = Color.Black
            .CntFP.cntsubFP_Disp(1)

            AddHandler gFrm買掛繰越.Frm買掛繰越_Out, AddressOf Frm買掛繰越_out
        End With

        ' Mutes the change handlers while handlers are attached and the range form is prepared.
        mblnFrmChg_Cancel = True



        ' Each range-form event goes to a Public handler in this class; the Out event carries the
        ' function code of the key that was pressed.
        AddHandler gFrmプリント範囲.Frmプリント範囲_ShownGo, AddressOf gFrmプリント範囲_ShownGo

        AddHandler gFrmプリント範囲.Frmプリント範囲_Disp_New_Go, AddressOf gFrmプリント範囲_Disp_New_Go
        AddHandler gFrmプリント範囲.Frmプリント範囲_Out, AddressOf gFrmプリント範囲_Out
        AddHandler gFrmプリント範囲.Frmプリント範囲_TxtIn, AddressOf gFrmプリント範囲_TxtIn
        AddHandler gFrmプリント範囲.Frmプリント範囲_Txtchg, AddressOf gFrmプリント範囲_TxtChg

        AddHandler gFrmプリント範囲.Frmプリント範囲_Rbn1Chg, AddressOf gFrmプリント範囲_Rbn1Chg
        AddHandler gFrmプリント範囲.Frmプリント範囲_Rbn2Chg, AddressOf gFrmプリント範囲_Rbn2Chg

        AddHandler gFrmプリント範囲.Frmプリント範囲_Rbn3Chg, AddressOf gFrmプリント範囲_Rbn3Chg
        AddHandler gFrmプリント範囲.Frmプリント範囲_Chk1Chg, AddressOf gFrmプリント範囲_Chk1Chg
        AddHandler gFrmプリント範囲.Frmプリント範囲_Chk2chg, AddressOf gFrmプリント範囲_Chk2Chg

        gFrmプリント範囲.mstr画面定義_File = mstr画面定義_File


        ReDim gFrmプリント範囲.gudtCommandData(UBound(gudtCommandData) + 1)
        gFrmプリント範囲.gudtCommandData = gudtCommandData

        ReDim gFrmプリント範囲.gudtチェックボックス項目Data(UBound(gudtチェックボックス項目Data) + 1)
        gFrmプリント範囲.gudtチェックボックス項目Data = gudtチェックボックス項目Data

        ReDim gFrmプリント範囲.gudtラジオボックス項目Data(UBound(gudtラジオボックス項目Data) + 1)
        gFrmプリント範囲.gudtラジオボックス項目Data = gudtラジオボックス項目Data

        ReDim gFrmプリント範囲.gudt項目Data(UBound(gudt項目Data) + 1)

        gFrmプリント範囲.gudt項目Data = gudt項目Data


        ' The title is Memo1 of the definition's title line with trailing blanks removed; it also
        ' names the CSV and PDF output files.
        gHeaderTitle = gudt項目Data(C_0).mstrMemo1.TrimEnd()

        ' The window caption is the program id followed by the title, with full-width and
        ' half-width spaces removed.
        gFrmプリント範囲.Text = gstrPGMID & Replace(Replace(gHeaderTitle, "　", ""), " ", "")

        With gFrmプリント範囲
            .CntHP.mcntHP_Init()
            .CntHP.mcntHP_NAME(C_0) = gHeaderTitle
            .CntHP.mcntHP_NAME(C_1) = gstrName

            .CntHP.mcntHP_NAME(C_2) = gstrVER
            .CntHP.mcntHP_NAME(C_3) = "店舗番号:"
            .CntHP.mcntHP_NAME(C_4) = Format(gintIni店舗, "####0")
            .CntHP.mcntHP_NAME(C_5) = "端末番号:"

            .CntHP.mcntHP_NAME(C_6) = Format(gintIni端末, "####0")
            .CntHP.mcntHP_NAME(C_7) = "担当者:"
            .CntHP.mcntHP_NAME(C_8) = Format(glngIni担当者, "####0")
            ' Header slot 11 shows the definition's printer only when one is set.
            If Len(mXml画面定義.Xmlプリンター.Trim) > 0 Then

                .CntHP.mcntHP_NAME(11) = mXml画面定義.Xmlプリンター
            End If

            .CntHP.mcntHP_Disp()

            .CntFP.mcntFP_Init()

            .CntFP.mcntFPintF_FUNC(C_0) = True
            .CntFP.mcntFPintF_FUNC(C_F終了) = True


            .CntFP.mcntFPstrL_NAME(C_F終了) = "F1"
            .CntFP.mcntFPstrB_NAME(C_F終了) = "終了"

            .CntFP.mcntFPcolBColor(C_F終了) = Color.LightCoral
            .CntFP.mcntFPcolFColor(C_F終了) = Color.Black

            .CntFP.mcntFPintF_FUNC(C_F中止) = False

            .CntFP.mcntFPstrL_NAME(C_F中止) = "F3"
            .CntFP.mcntFPstrB_NAME(C_F中止) = "中止"

            .CntFP.mcntFPcolBColor(C_F中止) = Color.LightPink
            .CntFP.mcntFPcolFColor(C_F中止) = Color.Red

            .CntFP.mcntFPintF_FUNC(C_F印刷) = False
            .CntFP.mcntFPstrL_NAME(C_F印刷) = "F5"
            .CntFP.mcntFPstrB_NAME(C_F印刷) = "表示"

            .CntFP.mcntFPcolBColor(C_F印刷) = gcolB表示
            .CntFP.mcntFPcolFColor(C_F印刷) = gcolF表示

            .CntFP.mcntFPintF_FUNC(C_F即印刷) = False
            .CntFP.mcntFPstrL_NAME(C_F即印刷) = "F6"
            .CntFP.mcntFPstrB_NAME(C_F即印刷) = "即印字"

            .CntFP.mcntFPcolBColor(C_F即印刷) = gcolB即印字
            .CntFP.mcntFPcolFColor(C_F即印刷) = gcolF即印字

            .CntFP.mcntFPintF_FUNC(C_FＰＤＦ) = False
            .CntFP.mcntFPstrL_NAME(C_FＰＤＦ) = "F7"
            .CntFP.mcntFPstrB_NAME(C_FＰＤＦ) = "ＰＤＦ"

            .CntFP.mcntFPcolBColor(C_FＰＤＦ) = gcolBＰＤＦ
            .CntFP.mcntFPcolFColor(C_FＰＤＦ) = gcolFＰＤＦ

            .CntFP.mcntFPintF_FUNC(C_FＣＳＶ) = False
            .CntFP.mcntFPstrL_NAME(C_FＣＳＶ) = "F8"
            .CntFP.mcntFPstrB_NAME(C_FＣＳＶ) = "ＣＳＶ"

            .CntFP.mcntFPcolBColor(C_FＣＳＶ) = gcolBＣＳＶ
            .CntFP.mcntFPcolFColor(C_FＣＳＶ) = gcolFＣＳＶ

            .CntFP.mcntFPintF_FUNC(C_F実行) = True   ' 'F12

            .CntFP.mcntFPstrL_NAME(C_F実行) = "F12"
            .CntFP.mcntFPstrB_NAME(C_F実行) = "抽出"
            .CntFP.mcntFPcolBColor(C_F実行) = Color.White
            .CntFP.mcntFPcolFColor(C_F実行) = Color.Black

            .CntFP.mcntFPintF_FUNC(C_F担当) = False
            .CntFP.mcntFPstrL_NAME(C_F担当) = "F1 "
            .CntFP.mcntFPstrB_NAME(C_F担当) = "担当者"
            .CntFP.mcntFPcolBColor(C_F担当) = Color.LightGray
            .CntFP.mcntFPcolFColor(C_F担当) = Color.Black

            .CntFP.mcntFPintF_FUNC(C_F設定) = False
            .CntFP.mcntFPstrL_NAME(C_F設定) = "F5 "
            .CntFP.mcntFPstrB_NAME(C_F設定) = "設定"
            .CntFP.mcntFPcolBColor(C_F設定) = Color.LightGray
            .CntFP.mcntFPcolFColor(C_F設定) = Color.Black

            ' Code 21, labelled F9, is the carry-over cancel key; gFrmプリント範囲_Out handles it.
            .CntFP.mcntFPintF_FUNC(C_F取消) = False
            .CntFP.mcntFPstrL_NAME(C_F取消) = "F9"
            .CntFP.mcntFPstrB_NAME(C_F取消) = "繰越取消"
            .CntFP.mcntFPcolBColor(C_F取消) = gcolBＰＤＦ
            .CntFP.mcntFPcolFColor(C_F取消) = gcolFＰＤＦ

            ' Copies the enabled flags for keys 1–24.
            For intRec = 1 To 24
                .Fkey(intRec) = .CntFP.mcntFPintF_FUNC(intRec)
            Next
            .CntFP.cntsubFP_Disp(1)


            .mblnChk_Cancel = False

            ' The staff code is shown again with five digits. Later steps read this header slot
            ' back as the staff number written into carry-over rows and log lines.
            .CntHP.mcntHP_NAME(C_8) = Format(glngIni担当者, "00000")
            .CntHP.mcntHP_Disp()

            ' Final key states after the copy loop: F1, stop, run, staff, settings and cancel are
            ' on; display, immediate print, PDF and CSV are off.
            .Fkey(C_F終了) = True
            .Fkey(C_F中止) = True
            .Fkey(C_F印刷) = False
            .Fkey(C_F即印刷) = False
            .Fkey(C_FＰＤＦ) = False
            .Fkey(C_FＣＳＶ) = False
            .Fkey(C_F実行) = True   ' 'F12
            .Fkey(C_F担当) = True
            .Fkey(C_F設定) = True
            .Fkey(C_F取消) = True

            .subFkey_Function()


            ' The default closing day is today's day, or 99 (month end) from the 29th on. Example:
            ' opened on the 30th gives 99; on the 12th gives 12.
            If WDT > 28 Then
                WDT = 99
            End If
            gudt項目Data(C_レポート).mlngInitFrom = WDT
            ' The supplier range boxes start disabled; the supplier checkbox handler unlocks them.
            .txt仕入先From.Enabled = False
            .txt仕入先To.Enabled = False
            ' Change handlers start running only from here, just before the dialog opens.
            mblnFrmChg_Cancel = False
            ' Blocks until the range form closes. Closing this form afterwards ends the program
            ' through Application.Run.
            .ShowDialog()
            Me.Close()

        End With
    End Sub
#End Region

#Region "機能が押された時の処理"

    ''' <summary>
    ''' Sets one option of the second radio group from the first command-line token, but only when
    ''' that group's flag is 1. Tokens 1–6 pick that option; a missing, non-numeric, zero or any
    ''' other value picks option 6. Example: "3" checks option 3, while "abc" or "9" checks option
    ''' 6.
    ''' </summary>
    Private Sub subCommand_処理()
        Dim intIdx As Integer

        intIdx = C_ラジオ2
        With gFrmプリント範囲
            If .gudtラジオボックス項目Data(intIdx).mintFlag = 1 Then
                If gudtCommandData(1).mstrConnand = Nothing Then
                    .gudtラジオボックス項目Data(intIdx).mblnchkNm6_Chk = True
                Else
                    If IsNumeric(gudtCommandData(1).mstrConnand) = False Then
                        .gudtラジオボックス項目Data(intIdx).mblnchkNm6_Chk = True
                    Else
                        If CInt(gudtCommandData(1).mstrConnand) = 0 Then
                            .gudtラジオボックス項目Data(intIdx).mblnchkNm6_Chk = True
                        Else

                            Select Case CInt(gudtCommandData(1).mstrConnand)
                                Case 1
                                    .gudtラジオボックス項目Data(intIdx).mblnchkNm1_Chk = True
                                Case 2
                                    .gudtラジオボックス項目Data(intIdx).mblnchkNm2_Chk = True
                                Case 3
                                    .gudtラジオボックス項目Data(intIdx).mblnchkNm3_Chk = True
                                Case 4
                                    .gudtラジオボックス項目Data(intIdx).mblnchkNm4_Chk = True
                                Case 5
                                    .gudtラジオボックス項目Data(intIdx).mblnchkNm5_Chk = True
                                Case 6
                                    .gudtラジオボックス項目Data(intIdx).mblnchkNm6_Chk = True
                                Case Else
                                    .gudtラジオボックス項目Data(intIdx).mblnchkNm6_Chk = True   ' 初期情報
                            End Select
                        End If
                    End If
                End If
            End If
        End With
    End Sub

#End Region

#Region "ＸＭＬ処理ルーチン======================================================================"

    ''' <summary>
    ''' Reads and parses the definition file when it exists; when it does not, writes the built-in
    ''' defaults first and then parses those.
    ''' </summary>
    Private Sub subXml_画面定義_Read()
        Dim rea As StreamReader

        mstrXml画面定義_File = gstrAPL_PATH & mstr画面定義_File

        If System.IO.File.Exists(mstrXml画面定義_File) Then

            ' The reader is opened before the Try, so a file that exists but cannot be opened
            ' raises its exception outside the handler.
            rea = New StreamReader(mstrXml画面定義_File, Shift_JIS)

            ' Deserialising and parsing share one handler: malformed XML, or a line with too few
            ' or non-numeric fields, shows message 90 and closes the form.
            Try
                mXml画面定義 = CType(serializer.Deserialize(rea), XmlData)
                rea.Close()

                subXml_to_項目Data()

            Catch ex As Exception ' ファイル読込エラーの場合
                If gobjCommDB.FncGET_MSG(90, 90) = True Then
                    MsgBox(gobjCommDB.mstrMsg_1)
                End If

                rea.Close()
                Me.Close()
            End Try


        Else
            ' Unlike the read path, the built-in lines are parsed outside any handler.
            subXML_NoFile()
            subXml_to_項目Data()
        End If


    End Sub

    ''' <summary>
    ''' Fills every field with a built-in definition line and saves them all, overwriting any file,
    ''' so the next start reads the file instead. Position 0 of each line is never parsed; the Flag
    ''' at position 2 is the value the code reads, for example 0001 on the store line and 0000 on
    ''' the department line.
    ''' </summary>
    Private Sub subXML_NoFile()
        Dim wri As StreamWriter
        mXml画面定義.Xml名称 = "Dummy,Name              ,Flag,Key,PosX,PosY,Inde,Tabs,Home,Order,Note,NoteContents          ,ToTxtFlag,InitFrom,     InitTo       ,NnsMaxByte,CopyFlag,Memo1                                                      ,Meno2             ,"
        mXml画面定義.Xmlタイトル = "Use   ,             ,0001,000,0000,0000,0000,0000,0999,00000,0000,                      ,000000000,0000000000000,0000000000000,0000000000,00000000,買掛繰越(締日処理)     　                               ,                  ,"

        mXml画面定義.Xml店舗 = "Use   　　,店舗コード*: ,0001,001,0220,0124,0001,0001,0003,00001,0000,店舗                  ,000000001,0000000000000,0000000099999,0000000005,00000001,店舗を設定してください。　０－９９９９９                   ,                  ,"
        mXml画面定義.Xml年月 = "Use       ,基準年月*:   ,0001,002,0220,0176,0002,0001,0900,00000,0002,年月                  ,000000000,0000000000000,0000000999999,0000000008,00000000,年月を設定してください。                                   ,                  ,"
        mXml画面定義.Xml日付 = "Use       ,締め日付*:   ,0001,003,0220,0236,0004,0001,0900,00000,0002,日付                  ,000000001,0000000000000,0000099999999,0000000008,00000000,日付を設定してください。                                   ,                  ,"

        mXml画面定義.Xml大分類 = "Notuse  ,大分類*:     ,0000,004,0220,0232,0000,0001,0007,00000,0000,大分類                ,000000001,0000000000000,0000000009999,0000000004,00000001,大分類を設定してください。　０－９９９９                   ,                  ,"
        mXml画面定義.Xml分類 = "Notuse    ,分類*:       ,0000,005,0220,0232,0000,0001,0006,00000,0000,分類                  ,000000001,0000000000000,0000000009999,0000000004,00000001,分類を設定してください。　０－９９９９                     ,                  ,"
        mXml画面定義.Xml部門 = "Notuse    ,部門*:       ,0000,006,0220,0282,0000,0001,0005,00001,0000,部門                  ,000000000,0000000000000,0000000009999,0000000004,00000001,部門を設定してください。　０－９９９９                     ,                  ,"
        mXml画面定義.Xml仕入先 = "Use     ,仕入先*:     ,0001,007,0220,0365,0004,0001,0008,00001,0000,仕入先                ,000000001,0000000000000,0000000999999,0000000006,00000001,仕入先を設定してください。　０－９９９９９９               ,                  ,"
        mXml画面定義.Xmlメーカー = "Notuse,メーカー*:   ,0000,008,0220,0382,0000,0001,0009,00001,0000,メーカー              ,000000000,0000000000000,0000999999999,0000000009,00000001,メーカーを設定してください。　０－９９９９９９９９９       ,                  ,"
        mXml画面定義.Xml商品 = "Notuse    ,商品*:       ,0000,009,0220,0332,0000,0001,0101,00001,0000,商品　　              ,000000000,0000000000000,9999999999999,0000000013,00000001,商品を設定してください。　０－９９９９９９９９９           ,                  ,"
        mXml画面定義.Xml得意先 = "Notuse  ,得意先*:     ,0000,010,0220,0554,0000,0001,0022,00001,0000,得意先　              ,000000001,0000000000000,9999999999999,0000000013,00000001,得意先を設定してください。　０－９９９９９９９９９         ,                  ,"
        mXml画面定義.Xml担当者 = "Notuse  ,担当者*:   　,0000,011,0220,0234,0000,0001,0014,00001,0000,担当者　　            ,000000001,0000000000000,0000000099999,0000000005,00000001,担当者を設定してください。　０－９９９９９９９９９         ,                  ,"
        mXml画面定義.Xmlクラス = "Notuse  ,クラス*:   　,0000,012,0220,0432,0000,0001,0023,00001,0000,クラス　　            ,000000001,0000000000000,0000000009999,0000000004,00000001,クラスを設定してください。　０－９９９９                   ,                  ,"
        mXml画面定義.Xml委託 = "Notuse    ,委託   :     ,0000,013,0220,0554,0000,0001,0999,00001,0000,委託　　　            ,000000001,0000000000000,0000000000009,0000000001,00000001,委託を設定してください。　０－９  　　               　　　,                  ,"
        ' The report line carries the closing-day item: initial From 0, To 9999 and a two-byte
        ' input limit. The Shown handler overwrites its From value with today's day.
        mXml画面定義.Xmlレポート = "Use　 ,対象締日 :   ,0001,015,0220,0201,0003,0001,0999,00001,0000,00-基準日付 ??-締日基準 ,000000000,0000000000000,0000000009999,0000000002,00000001,締日を設定してください。　１～２８＝締日　９９＝月末,                  ,"
        mXml画面定義.Xmlレジ = "NotUse    ,レジ番号 :   ,0000,015,0220,0480,0000,0001,0999,00001,0000,レジ番号　            ,000000001,0000000000000,0000000009999,0000000004,00000001,レジ番号を設定してください。　０－９９９９  　　      　　 ,                  ,"
        ' Checkbox and radio lines use this layout: position 1 is the group flag, 2 the caption,
        ' 3–6 the position and size. Then come four fields per box (flag, X, Y, caption) for six
        ' boxes, ending at position 30.
        mXml画面定義.Xmlチェック1 = "Use     ,1,仕入先指定　  ,220,300,590,062,1,152,024,指定する  ,0,388,024,店舗合計  ,0,588,024,NotUse    ,0,788,024,NotUse    ,0,588,024,NotUse    ,0,588,024,box6    ,,,"
        mXml画面定義.Xmlチェック2 = "NotUse  ,0,明細プリント  ,220,500,590,062,1,152,024,明細行プリントする,0,388,024,店舗合計  ,0,588,024,NotUse    ,0,788,024,NotUse    ,0,588,024,NotUse    ,0,588,024,box6    ,,,"
        mXml画面定義.Xmlラジオ1 = "　使用禁止,0,対象項目  　  ,020,114,190,180,1,040,040,部門別    ,1,040,080,商品別    ,1,040,120,メーカー別,0,040,150,クラス別  ,0,588,024,NotUse    ,0,588,024,NotUse  ,,,"
        mXml画面定義.Xmlラジオ2 = "　使用禁止,0,対象カレンダー,020,114,190,220,1,040,040,部　門    ,1,040,080,商　品    ,1,040,120,メーカー  ,0,040,160,４半期    ,0,040,200,年　次    ,1,040,240,期間指定,,,"
        mXml画面定義.Xmlラジオ3 = "　使用禁止,0,月範囲は      ,220,480,590,062,1,152,024,カレンダー,1,338,024,締日単位  ,0,040,110,NotUse    ,0,040,150,NotUse    ,0,040,190,NotUse    ,0,060,240,NotUse  ,,,"

        ' Header lines need at least 31 comma-separated positions, because positions 1–30 are
        ' read.
        mXml画面定義.Xml帳票ヘッダーA = "Dummy,    ,        ,         ,        ,        ,      ,日売上,        ,        ,      ,週売上,        ,        ,      ,月売上,,,,,,,,,,,,,,,,,"
        mXml画面定義.Xml帳票ヘッダーB = "Dummy,    ,        ,         ,        ,        ,      ,      ,        ,        ,      ,      ,        ,        ,      ,      ,,,,,,,,,,,,,,,,,"
        mXml画面定義.Xml帳票ヘッダーC = "Dummy,商品,商品名称,売上数量,売上金額,構成比,前年比,売上数量,売上金額,構成比,前年比,売上数量,売上金額,構成比,前年比,,,,,,,,,,,,,,,,,"
        mXml画面定義.Xml帳票ヘッダーD = "Dummy,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,"

        mXml画面定義.Xmlプリンター = ""

        ' The defaults are written in Shift_JIS to the same path they are later read from.
        wri = New StreamWriter(mstrXml画面定義_File, False, Shift_JIS)
        serializer.Serialize(wri, mXml画面定義)
        wri.Close()

    End Sub

    ''' <summary>
    ''' Turns each definition line into its array entry. In order: the title, fifteen items, two
    ''' checkbox groups, three radio groups and four report headers, then the printer name and
    ''' finally the command-line tokens.
    ''' </summary>
    Private Sub subXml_to_項目Data()
        Dim w_str() As String

        gudt項目Data(0).mintHome = 14

        w_str = Split(mXml画面定義.Xmlタイトル, ",")
        sub各項目定義変換処理(w_str, 0)

        w_str = Split(mXml画面定義.Xml店舗, ",")
        sub各項目定義変換処理(w_str, C_店舗)
        w_str = Split(mXml画面定義.Xml年月, ",")
        sub各項目定義変換処理(w_str, C_年月)
        w_str = Split(mXml画面定義.Xml日付, ",")
        sub各項目定義変換処理(w_str, C_日付)
        w_str = Split(mXml画面定義.Xml大分類, ",")
        sub各項目定義変換処理(w_str, C_大分)
        w_str = Split(mXml画面定義.Xml分類, ",")
        sub各項目定義変換処理(w_str, C_分類)
        w_str = Split(mXml画面定義.Xml部門, ",")
        sub各項目定義変換処理(w_str, C_部門)
        w_str = Split(mXml画面定義.Xml仕入先, ",")
        sub各項目定義変換処理(w_str, C_仕入先)
        w_str = Split(mXml画面定義.Xmlメーカー, ",")
        sub各項目定義変換処理(w_str, C_メーカー)
        w_str = Split(mXml画面定義.Xml商品, ",")
        sub各項目定義変換処理(w_str, C_商品)
        w_str = Split(mXml画面定義.Xml得意先, ",")
        sub各項目定義変換処理(w_str, C_得意先)
        w_str = Split(mXml画面定義.Xml担当者, ",")
        sub各項目定義変換処理(w_str, C_担当者)
        w_str = Split(mXml画面定義.Xmlクラス, ",")
        sub各項目定義変換処理(w_str, C_クラス)

        w_str = Split(mXml画面定義.Xml委託, ",")
        sub各項目定義変換処理(w_str, C_委託)

        w_str = Split(mXml画面定義.Xmlレポート, ",")
        sub各項目定義変換処理(w_str, C_レポート)

        w_str = Split(mXml画面定義.Xmlレジ, ",")
        sub各項目定義変換処理(w_str, C_レジ)

        w_str = Split(mXml画面定義.Xmlチェック1, ",")
        subチェックボックス定義変換処理(w_str, C_チェック1)
        w_str = Split(mXml画面定義.Xmlチェック2, ",")
        subチェックボックス定義変換処理(w_str, C_チェック2)

        w_str = Split(mXml画面定義.Xmlラジオ1, ",")
        subラジオボックス定義変換処理(w_str, C_ラジオ1)
        w_str = Split(mXml画面定義.Xmlラジオ2, ",")
        subラジオボックス定義変換処理(w_str, C_ラジオ2)
        w_str = Split(mXml画面定義.Xmlラジオ3, ",")
        subラジオボックス定義変換処理(w_str, C_ラジオ3)

        w_str = Split(mXml画面定義.Xml帳票ヘッダーA, ",")
        sub帳票ヘッダー項目定義変換処理(w_str, C_ヘッダー1)
        w_str = Split(mXml画面定義.Xml帳票ヘッダーB, ",")
        sub帳票ヘッダー項目定義変換処理(w_str, C_ヘッダー2)
        w_str = Split(mXml画面定義.Xml帳票ヘッダーC, ",")
        sub帳票ヘッダー項目定義変換処理(w_str, C_ヘッダー3)
        w_str = Split(mXml画面定義.Xml帳票ヘッダーD, ",")
        sub帳票ヘッダー項目定義変換処理(w_str, C_ヘッダー4)

        gstrPrinterNm = mXml画面定義.Xmlプリンター

        ' Command tokens are parsed last, inside the same error handler as the definition.
        w_str = Split(mstrCommand, ",")
        subＣｏｍｍａｎｄ項目定義変換処理(w_str)
    End Sub
    ''' <summary>
    ''' Copies at most the first five comma-separated tokens into gudtCommandData(1) to (5). Tokens
    ''' after the fifth are ignored, and slots without a token keep their earlier value.
    ''' </summary>
    Private Sub subＣｏｍｍａｎｄ項目定義変換処理(ByVal strData() As String)
        Dim intI As Integer

        For intI = LBound(strData) To UBound(strData)
            Select Case intI
                Case 0
                    gudtCommandData(1).mstrConnand = strData(0)
                Case 1
                    gudtCommandData(2).mstrConnand = strData(1)
                Case 2
                    gudtCommandData(3).mstrConnand = strData(2)

                Case 3
                    gudtCommandData(4).mstrConnand = strData(3)
                Case 4
                    gudtCommandData(5).mstrConnand = strData(4)
            End Select
        Next
    End Sub
    ''' <summary>
    ''' Copies positions 1–30 of a header line into the thirty header names; position 0 is skipped.
    ''' </summary>
    Private Sub sub帳票ヘッダー項目定義変換処理(ByVal strData() As String, ByVal intI As Integer)
        With gudt帳票ヘッダー項目Data(intI)
            .mstrHeaderNm1 = strData(1)
            .mstrHeaderNm2 = strData(2)
            .mstrHeaderNm3 = strData(3)
            .mstrHeaderNm4 = strData(4)
            .mstrHeaderNm5 = strData(5)
            .mstrHeaderNm6 = strData(6)
            .mstrHeaderNm7 = strData(7)
            .mstrHeaderNm8 = strData(8)
            .mstrHeaderNm9 = strData(9)
            .mstrHeaderNm10 = strData(10)
            .mstrHeaderNm11 = strData(11)
            .mstrHeaderNm12 = strData(12)
            .mstrHeaderNm13 = strData(13)
            .mstrHeaderNm14 = strData(14)
            .mstrHeaderNm15 = strData(15)
            .mstrHeaderNm16 = strData(16)
            .mstrHeaderNm17 = strData(17)
            .mstrHeaderNm18 = strData(18)
            .mstrHeaderNm19 = strData(19)
            .mstrHeaderNm20 = strData(20)
            .mstrHeaderNm21 = strData(21)
            .mstrHeaderNm22 = strData(22)
            .mstrHeaderNm23 = strData(23)
            .mstrHeaderNm24 = strData(24)
            .mstrHeaderNm25 = strData(25)
            .mstrHeaderNm26 = strData(26)
            .mstrHeaderNm27 = strData(27)
            .mstrHeaderNm28 = strData(28)
            .mstrHeaderNm29 = strData(29)
            .mstrHeaderNm30 = strData(30)
        End With

    End Sub

    ''' <summary>
    ''' Fixed layout: 1 is the flag, 2 the caption, 3–6 X, Y, width and height. Boxes 1–6 then each
    ''' take a flag, X, Y and caption, starting at 7, 11, 15, 19, 23 and 27. Flags go through CBool,
    ''' so "1" reads as True and "0" as False.
    ''' </summary>
    Private Sub subチェックボックス定義変換処理(ByVal strData() As String, ByVal intI As Integer)
        With gudtチェックボックス項目Data(intI)
            .mintFlag = CInt(strData(1))
            .mstrGbxNm = strData(2)
            .mintLocationX = CInt(strData(3))
            .mintLocationY = CInt(strData(4))
            .mintSizeWidth = CInt(strData(5))
            .mintSizeHeight = CInt(strData(6))

            .mblnchkNm1Flag = CBool(strData(7))
            .mintchkNm1_X = CInt(strData(8))
            .mintchkNm1_Y = CInt(strData(9))
            .mstrchkNm1 = strData(10)
            .mblnchkNm2Flag = CBool(strData(11))
            .mintchkNm2_X = CInt(strData(12))
            .mintchkNm2_Y = CInt(strData(13))
            .mstrchkNm2 = strData(14)
            .mblnchkNm3Flag = CBool(strData(15))
            .mintchkNm3_X = CInt(strData(16))
            .mintchkNm3_Y = CInt(strData(17))
            .mstrchkNm3 = strData(18)
            .mblnchkNm4Flag = CBool(strData(19))
            .mintchkNm4_X = CInt(strData(20))
            .mintchkNm4_Y = CInt(strData(21))
            .mstrchkNm4 = strData(22)
            .mblnchkNm5Flag = CBool(strData(23))
            .mintchkNm5_X = CInt(strData(24))
            .mintchkNm5_Y = CInt(strData(25))
            .mstrchkNm5 = strData(26)
            .mblnchkNm6Flag = CBool(strData(27))
            .mintchkNm6_X = CInt(strData(28))
            .mintchkNm6_Y = CInt(strData(29))
            .mstrchkNm6 = strData(30)

        End With

    End Sub
    ''' <summary>
    ''' Same layout and conversions as the checkbox lines, filling the radio-group entry instead.
    ''' </summary>
    Private Sub subラジオボックス定義変換処理(ByVal strData() As String, ByVal intI As Integer)
        With gudtラジオボックス項目Data(intI)
            .mintFlag = CInt(strData(1))
            .mstrGbxNm = strData(2)
            .mintLocationX = CInt(strData(3))
            .mintLocationY = CInt(strData(4))
            .mintSizeWidth = CInt(strData(5))
            .mintSizeHeight = CInt(strData(6))

            .mblnchkNm1Flag = CBool(strData(7))
            .mintchkNm1_X = CInt(strData(8))
            .mintchkNm1_Y = CInt(strData(9))
            .mstrchkNm1 = strData(10)
            .mblnchkNm2Flag = CBool(strData(11))
            .mintchkNm2_X = CInt(strData(12))
            .mintchkNm2_Y = CInt(strData(13))
            .mstrchkNm2 = strData(14)
            .mblnchkNm3Flag = CBool(strData(15))
            .mintchkNm3_X = CInt(strData(16))
            .mintchkNm3_Y = CInt(strData(17))
            .mstrchkNm3 = strData(18)
            .mblnchkNm4Flag = CBool(strData(19))
            .mintchkNm4_X = CInt(strData(20))
            .mintchkNm4_Y = CInt(strData(21))
            .mstrchkNm4 = strData(22)
            .mblnchkNm5Flag = CBool(strData(23))
            .mintchkNm5_X = CInt(strData(24))
            .mintchkNm5_Y = CInt(strData(25))
            .mstrchkNm5 = strData(26)
            .mblnchkNm6Flag = CBool(strData(27))
            .mintchkNm6_X = CInt(strData(28))
            .mintchkNm6_Y = CInt(strData(29))
            .mstrchkNm6 = strData(30)
        End With

    End Sub
    ''' <summary>
    ''' Position 0 is skipped. Positions 1–18 fill the name, flag, key, position, tab settings,
    ''' note, From/To initial values, byte limit, copy flag and the two memos. Zero-padded numbers
    ''' such as "0220" convert to 220, and the initial values go through CLng so thirteen-digit
    ''' limits fit.
    ''' </summary>
    Private Sub sub各項目定義変換処理(ByVal strData() As String, ByVal intI As Integer)

        With gudt項目Data(intI)
            .mstrName = strData(1)
            .mintFlag = CInt(strData(2))
            .mintKey = CInt(strData(3))

            .mintPosX = CInt(strData(4))
            .mintPosY = CInt(strData(5))
            .mintIndex = CInt(strData(6))
            .mintTabStop = CInt(strData(7))

            .mintHome = CInt(strData(8))
            .mintOrder = CInt(strData(9))
            .mintNoteFlag = CInt(strData(10))
            .mstrNoteContents = strData(11)

            .mintToTxtFlag = CInt(strData(12))

            .mlngInitFrom = CLng(strData(13))
            .mlngInitTo = CLng(strData(14))

            .mintNnsMaxByte = CInt(strData(15))
            .mintCopyFlag = CInt(strData(16))
            .mstrMemo1 = strData(17)
            .mstrMemo2 = strData(18)

        End With

    End Sub
#End Region

#Region "店舗範囲の取得"
    ''' <summary>
    ''' Lists the company's stores inside the entered range into gdtbTenpo and copies their codes
    ''' into gTenpo_Item(0..n-1), with gTenpo_Max holding the last index. Example: stores 1, 2 and 5
    ''' in range give gTenpo_Max 2; no stores give -1, so every loop "0 To gTenpo_Max" then runs
    ''' zero times.
    ''' </summary>
    Private Sub sub店舗範囲の取得()
        Dim intI As Integer
        Dim intJ As Integer
        Dim intTENPO_CD As Integer
        Dim dr As DataRow
        Dim str_WHERE As String

        Dim intTENPO_F As Integer
        Dim intTENPO_T As Integer

        intTENPO_F = CInt(gFrmプリント範囲.txt店舗From.Text)

        If gFrmプリント範囲.txt店舗From.Visible = False Then
            intTENPO_T = CInt(gFrmプリント範囲.txt店舗From.Text)
        Else
            intTENPO_T = CInt(gFrmプリント範囲.txt店舗To.Text)
        End If


        gdtbTenpo.Clear()

        ' The range values come from integer conversions, so only numbers reach this SQL text.
        str_WHERE = ""
        str_WHERE = str_WHERE & " SELECT  A.CD AS TENPOCD FROM TENPO A "

        str_WHERE = str_WHERE & "  WHERE  A.KAISYA = " & gintIni会社

        str_WHERE = str_WHERE & "    AND  A.CD BETWEEN " & intTENPO_F & " AND " & intTENPO_T

        gobjTenpo.pfcSQL_DataTable_EXEC(str_WHERE, gdtbTenpo)
        intJ = -1
        For intI = 0 To gdtbTenpo.Rows.Count - 1
            dr = gdtbTenpo.Rows(intI)
            intTENPO_CD = CInt(dr("TENPOCD"))


            intJ = intJ + 1
            ReDim Preserve gTenpo_Item(intJ)
            With gTenpo_Item(intJ)
                .intTenpo = intTENPO_CD
            End With
        Next
        gTenpo_Max = intJ

    End Sub
#End Region

#Region "支払予定を退避する処理"
    ''' <summary>
    ''' Writes a payment-schedule row for supplier inti only when gdtbMain has its row and the
    ''' balance ZAN is above 0. A missing row, or a zero or negative balance, returns True and
    ''' writes nothing.
    ''' </summary>
    Private Function Fnc買掛支払予定(ByVal inti As Integer) As Boolean
        Dim blnRet As Boolean

        blnRet = True

        Dim keys(0) As Object
        Dim row As DataRow

        keys(0) = gSiire_Item(inti).intSiire
        row = gdtbMain.Rows.Find(keys)
        If row Is Nothing Then
        Else
            If CLng(row("ZAN")) <= 0 Then
            Else
                If Fnc買掛支払予定_Insert(row, inti) = False Then
                    blnRet = False
                    GoTo Fnc_Exit
                End If
            End If
        End If
Fnc_Exit:

        Return (blnRet)
    End Function
    ''' <summary>
    ''' Fills the payment-schedule record and inserts it. The payment date comes from the supplier's
    ''' site and the closing date from the date box. It also uses the run's shared sequence
    ''' gintMySEQ, this terminal's store and the review row's amounts, with ZENHARAI taken from the
    ''' earlier Fnc支払予定_Get lookup.
    ''' </summary>
    Private Function Fnc買掛支払予定_Insert(ByVal rowFind As DataRow, ByVal intI As Integer) As Boolean
        Dim blnRet As Boolean
        Dim intSDATE As Integer
        blnRet = True

        intSDATE = CInt(Replace(gFrmプリント範囲.txt日付From.Text, "/", ""))

        With gobjHARAI
            .mintKAISYA = gintIni会社
            .mintHDATE = gSiire_Item(intI).intHaraiDate
            .mintSDATE = intSDATE

            .mintSIIRE = gSiire_Item(intI).intSiire
            .mintSEQ = gintMySEQ
            .mintTENPO = gintIni店舗
            .mdecZENZAN = CDec(rowFind("ZENZAN"))
            .mdecSDKEI = CDec(rowFind("SIIRE"))
            .mdecTAX = CDec(rowFind("TAX"))
            .mdecHARAI = CDec(rowFind("HARAI"))
            .mdecADDTAX = CDec(rowFind("ADDTAX"))
            .mdecZAN = CDec(rowFind("ZAN"))
            .mdecZENHARAI = gSiire_Item(intI).decZENHARAI
            .mstrMEMO1 = ""
            .mstrMEMO2 = ""
            .mintTNMTNO = gintIni端末
            .mstrPGMID = gstrPGMID
            blnRet = .Fnc買掛支払予定_新規()

        End With

        Return (blnRet)
    End Function

    ''' <summary>
    ''' Returns Fnc買掛支払予定_入金残 for this supplier, payment date and closing date. sub対象仕入先条件取得 calls
    ''' it during the checks, before any carry-over deletes run.
    ''' </summary>
    Private Function Fnc支払予定_Get(ByVal intSiire As Integer, ByVal intHdate As Integer) As Decimal
        Dim decRet As Decimal
        Dim intSDATE As Integer
        decRet = 0
        intSDATE = CInt(Replace(gFrmプリント範囲.txt日付From.Text, "/", ""))


        With gobjHARAI
            .mintKAISYA = gintIni会社
            .mintSIIRE = intSiire
            .mintHDATE = intHdate
            .mintSDATE = intSDATE
            decRet = .Fnc買掛支払予定_入金残()
        End With
        Return (decRet)
    End Function
#End Region

#Region "ＣＳＶ出力処理"
    ''' <summary>
    ''' Asks the common object for a CSV save path, then writes the header and caption lines. Status
    ''' 0 writes; statuses 1 and 2 and any other value only show messages 21, 22 and 20.
    ''' </summary>
    Private Sub subＣＳＶ書出処理()

        Dim strPath As String
        Dim intRtn As Integer

        If gobjCommDB.FncGET_MSG(26, 26) = True Then
            gFrmプリント範囲.CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1
        End If

        '状態  =   0 : Ｆｉｌｅ書込成功 
        '        1 : キャンセル選択
        '        2 : 拡張子間違い 
        '        9 : Ｆｉｌｅ書込失敗

        gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

        gobjCommDB.mstrCSV_Write_Title = Replace(gHeaderTitle, "　", "") & "ＣＳＶ書出し"
        ' Setting 1 starts the dialog in the last folder used. A successful write stores the
        ' chosen folder in gstrIniCSV_WRITE_PATHLast, which FormClosed saves.
        If gintIniCSV_WRITE_Last = 1 Then
            gobjCommDB.mstrCSV_Write_Path = gstrIniCSV_WRITE_PATHLast
        Else
            gobjCommDB.mstrCSV_Write_Path = gstrIniCSV_WRITE_PATH
        End If

        gobjCommDB.mstrCSV_Write_Name = Replace(gHeaderTitle, "　", "") & "_" & gstrPGMID & ".csv"
        gobjCommDB.mstrCSV_Write_Filter = "CSVファイル(*.csv)|*.CSV"
        gobjCommDB.mstrCSV_Write_Filter_Chk = ".CSV"

        gobjCommDB.pfcCSV_Write_Main()
        strPath = gobjCommDB.mstrCSV_Write_File_Name
        intRtn = gobjCommDB.mintCSV_Write_Status

        If intRtn = 0 Then
            If fncCSV_Write_Head() = True Then       'Ｈｅａｄｅｒ
                If fncCSV_Write_Item() = True Then

                    If gobjCommDB.FncGET_MSG(27, 27) = True Then
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1
                    End If
                    gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
                    gstrIniCSV_WRITE_PATHLast = gobjCommDB.mstrCSV_Write_Path
                End If
            End If

        ElseIf intRtn = 1 Then
            If gobjCommDB.FncGET_MSG(21, 21) = True Then
                gFrmプリント範囲.CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1
            End If
            gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

        ElseIf intRtn = 2 Then
            If gobjCommDB.FncGET_MSG(22, 22) = True Then
                gFrmプリント範囲.CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1
            End If
            gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

        Else
            If gobjCommDB.FncGET_MSG(20, 20) = True Then
                gFrmプリント範囲.CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1
            End If
            gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

        End If

    End Sub
    ''' <summary>
    ''' Writes the title line (title plus program id) and then the column captions; if either write
    ''' fails, shows message 20 and returns False.
    ''' </summary>
    Private Function fncCSV_Write_Head() As Boolean
        Dim blnRtn As Boolean
        Dim strWK As String


        strWK = Replace(gHeaderTitle, "　", "") & "(" & gstrPGMID & ")" & vbCrLf
        blnRtn = gobjCommDB.pfcCSV_Write_Item(gstrPGMID, False, strWK)
        If blnRtn = True Then
            If fncCSV_Write_Title() = True Then
                blnRtn = True
            Else
                blnRtn = False
            End If

        Else
            If gobjCommDB.FncGET_MSG(20, 20) = True Then
                MsgBox(gobjCommDB.mstrMsg_1)
            End If
            blnRtn = False

        End If

        Return (blnRtn)

    End Function

    ''' <summary>
    ''' Column captions for the CSV, written through the same call as the title line but with True
    ''' as its second argument.
    ''' </summary>
    Private Function fncCSV_Write_Title() As Boolean
        Dim blnRtn As Boolean
        Dim strWK As String

        strWK = "店舗,店舗名称,伝票日付,時刻,Reg,伝票番号,区分,"
        strWK = strWK & "行,商品コード,仕入先,部門,名　称,"
        strWK = strWK & "数量,原単価,売単価,値引,売上合計,税抜売上,原価合計"

        blnRtn = gobjCommDB.pfcCSV_Write_Item(gstrPGMID, True, strWK)
        If blnRtn = True Then

        Else
            If gobjCommDB.FncGET_MSG(20, 20) = True Then
                MsgBox(gobjCommDB.mstrMsg_1)
            End If
            blnRtn = False

        End If

        Return (blnRtn)

    End Function

    Private Function fncCSV_Write_Item() As Boolean
        Dim blnRtn As Boolean

        Return (blnRtn)
    End Function

#End Region


#Region "Main_Teble 作成"
    ''' <summary>
    ''' Defines the review table: the supplier code is the primary key so Rows.Find works, followed
    ''' by the name and seven decimal amount columns that default to 0.
    ''' </summary>
    Private Sub subMainDataTable_Set()
        Dim column(0) As DataColumn

        gdtbMain.Clear()
        column(0) = gdtbMain.Columns.Add("SIIRECD", GetType(Integer))
        gdtbMain.Columns("SIIRECD").DefaultValue = 0
        gdtbMain.PrimaryKey = column

        gdtbMain.Columns.Add("SIIRENM", GetType(String))
        gdtbMain.Columns("SIIRENM").DefaultValue = ""

        gdtbMain.Columns.Add("ZENZAN", GetType(Decimal))
        gdtbMain.Columns("ZENZAN").DefaultValue = 0
        gdtbMain.Columns.Add("SIIRE", GetType(Decimal))
        gdtbMain.Columns("SIIRE").DefaultValue = 0
        gdtbMain.Columns.Add("TAX", GetType(Decimal))
        gdtbMain.Columns("TAX").DefaultValue = 0
        gdtbMain.Columns.Add("HARAI", GetType(Decimal))
        gdtbMain.Columns("HARAI").DefaultValue = 0
        gdtbMain.Columns.Add("OUTDKEI", GetType(Decimal))
        gdtbMain.Columns("OUTDKEI").DefaultValue = 0

        gdtbMain.Columns.Add("ADDTAX", GetType(Decimal))
        gdtbMain.Columns("ADDTAX").DefaultValue = 0
        gdtbMain.Columns.Add("ZAN", GetType(Decimal))
        gdtbMain.Columns("ZAN").DefaultValue = 0


    End Sub

    ''' <summary>
    ''' Adds a zero row for a supplier, with its name from the supplier master or blank when the
    ''' lookup fails. sub問合せ実行処理 adds one for every selected supplier, so later Finds for them
    ''' always succeed.
    ''' </summary>
    Private Sub subMain_Insert_New(ByVal intSiire As Integer)
        Dim row As DataRow

        row = gdtbMain.NewRow()
        row("SIIRECD") = intSiire
        With gobjSiire
            .mintKAISYA = gintIni会社
            .mintCD = intSiire
            If .fncSIIRE_Check = True Then
                row("SIIRENM") = .mstrSIIRE_Name
            Else
                row("SIIRENM") = ""

            End If
        End With

        row("ZENZAN") = 0
        row("SIIRE") = 0
        row("TAX") = 0
        row("HARAI") = 0
        row("OUTDKEI") = 0
        row("ADDTAX") = 0
        row("ZAN") = 0

        gdtbMain.Rows.Add(row)
    End Sub
#End Region

#Region " 前残データを退避する処理 "
    ''' <summary>
    ''' Adds one carry-over result row into gdtbMain, creating the supplier's row first if needed.
    ''' The query can return several rows per supplier, and their amounts are summed.
    ''' </summary>
    Private Sub Sub前残データ_Set(ByVal dROW As DataRow)

        Dim keys(0) As Object
        Dim rowFind As DataRow

        keys(0) = CInt(dROW("GSIIRE"))
        rowFind = gdtbMain.Rows.Find(keys)
        If rowFind Is Nothing Then
            subMain_Insert_前残(dROW)
        Else
            subMain_Update_前残(rowFind, dROW)
        End If

    End Sub
    Private Sub subMain_Insert_前残(ByVal Row As DataRow)
        Dim WROW As DataRow

        WROW = gdtbMain.NewRow()

        WROW("SIIRECD") = CInt(Row("GSIIRE"))
        With gobjSiire
            .mintKAISYA = gintIni会社
            .mintCD = CInt(Row("GSIIRE"))
            If .fncSIIRE_Check = True Then
                WROW("SIIRENM") = .mstrSIIRE_Name
            Else
                WROW("SIIRENM") = ""

            End If
        End With

        ' Amounts are applied before Rows.Add, so the new row enters the table already filled.
        subMain_Update_前残(WROW, Row)
        gdtbMain.Rows.Add(WROW)
    End Sub
    ''' <summary>
    ''' Adds KA_KURI_KURI to ZENZAN and resets ZAN to ZENZAN. The slip step later recomputes ZAN, so
    ''' a supplier with carry-over but no slips keeps ZAN equal to ZENZAN.
    ''' </summary>
    Private Sub subMain_Update_前残(ByVal rowFind As DataRow, ByVal ROW As DataRow)

        rowFind("ZENZAN") = CDec(rowFind("ZENZAN")) + CDec(ROW("KA_KURI_KURI"))
        rowFind("ZAN") = CDec(rowFind("ZENZAN"))

    End Sub

#End Region

#Region " 伝票前日まで伝票データ退避処理 "

    ''' <summary>
    ''' Same find-or-create pattern as the carry-over step, here for slip totals up to the closing
    ''' date.
    ''' </summary>
    Private Sub Sub伝票前日までデータ_Set(ByVal dROW As DataRow)

        Dim keys(0) As Object
        Dim rowFind As DataRow

        keys(0) = CInt(dROW("GSIIRE"))
        rowFind = gdtbMain.Rows.Find(keys)
        If rowFind Is Nothing Then
            subMain_Insert_伝票前日(dROW)
        Else
            subMain_Update_伝票前日(rowFind, dROW)
        End If
    End Sub

    Private Sub subMain_Insert_伝票前日(ByVal Row As DataRow)
        Dim WROW As DataRow

        WROW = gdtbMain.NewRow()

        WROW("SIIRECD") = CInt(Row("GSIIRE"))
        With gobjSiire
            .mintKAISYA = gintIni会社
            .mintCD = CInt(Row("GSIIRE"))
            If .fncSIIRE_Check = True Then
                WROW("SIIRENM") = .mstrSIIRE_Name
            Else
                WROW("SIIRENM") = ""

            End If
        End With

        subMain_Update_伝票前日(WROW, Row)
        gdtbMain.Rows.Add(WROW)
    End Sub
    ''' <summary>
    ''' Purchases and returns go into SIIRE together, and ZAN is rebuilt from the running totals.
    ''' Example: ZENZAN 5000, KA_ZZAN_SIIRE 3500, KA_ZZAN_HENPIN -500, tax 300 and payments 2000
    ''' give SIIRE 3000 and ZAN 6300. OUTDKEI is collected for the invoice-level tax and does not
    ''' enter ZAN here.
    ''' </summary>
    Private Sub subMain_Update_伝票前日(ByVal rowFind As DataRow, ByVal ROW As DataRow)

        rowFind("SIIRE") = CDec(rowFind("SIIRE")) + CDec(ROW("KA_ZZAN_SIIRE")) + CDec(ROW("KA_ZZAN_HENPIN"))
        rowFind("TAX") = CDec(rowFind("TAX")) + CDec(ROW("KA_ZZAN_TAX"))
        rowFind("HARAI") = CDec(rowFind("HARAI")) + CDec(ROW("KA_ZZAN_HARAI"))
        rowFind("OUTDKEI") = CDec(rowFind("OUTDKEI")) + CDec(ROW("KA_ZZAN_OUTDKEI"))
        rowFind("ZAN") = CDec(rowFind("ZENZAN")) + CDec(rowFind("SIIRE")) + CDec(rowFind("TAX")) - CDec(rowFind("HARAI"))


    End Sub
#End Region

#Region "請求単位の消費税のＵＰＤＡＴＥ"
    ''' <summary>
    ''' For each review row, finds the supplier's settings and applies invoice-level tax only when
    ''' intTaxKubn is 0. It must run after both queries, because it reads the summed OUTDKEI and
    ''' adds to ZAN.
    ''' </summary>
    Private Sub Sub請求単位消費税()
        Dim intI As Integer
        Dim intJ As Integer
        Dim intSiire As Integer
        Dim dr As DataRow

        For intI = 0 To gdtbMain.Rows.Count - 1
            dr = gdtbMain.Rows(intI)
            intSiire = CInt(dr("SIIRECD"))
            For intJ = 0 To gSiire_Max - 1
                If intSiire = gSiire_Item(intJ).intSiire Then
                    If gSiire_Item(intJ).intTaxKubn = 0 Then  ' 請求単位消費税の処理 ' ０：請求単位　１：納品単位
                        Sub請求単位消費税(gSiire_Item(intJ).intSiire, gSiire_Item(intJ).intTaxComp)
                        Exit For
                    End If
                End If
            Next

        Next

    End Sub

    ''' <summary>
    ''' A supplier without a review row is skipped.
    ''' </summary>
    Private Sub Sub請求単位消費税(ByVal intsiire As Integer, ByVal intTaxComp As Integer)

        Dim keys(0) As Object
        Dim rowFind As DataRow

        keys(0) = intsiire
        rowFind = gdtbMain.Rows.Find(keys)

        If rowFind Is Nothing Then
        Else
            subMain_Update_請求単位消費税(rowFind, intTaxComp)
        End If
    End Sub
    ''' <summary>
    ''' Computes tax on the summed tax-excluded amount through the tax object, using the rate from
    ''' sub消費税率の取得 and the supplier's intTaxComp. The difference is stored as ADDTAX and also added
    ''' to ZAN. Example: if subTAXIN turns 1000 into 1100, ADDTAX is 100 and ZAN rises by 100. An
    ''' OUTDKEI of 0 leaves the row unchanged.
    ''' </summary>
    Private Sub subMain_Update_請求単位消費税(ByVal rowFind As DataRow, ByVal intTaxComp As Integer)
        Dim decOUT As Decimal
        Dim decAddTax As Decimal

        decOUT = CDec(rowFind("OUTDKEI"))
        If decOUT = 0 Then
        Else
            With gobjTax
                .mdecTAXOutData = decOUT   '税抜き金額
                .mintInType = intTaxComp
                .mintInKeta = 0
                .mintTAX = CInt(gdecTax)
                .subTAXIN()
                decAddTax = .mdecTAXInData - decOUT
            End With

            rowFind("ADDTAX") = decAddTax
            rowFind("ZAN") = CDec(rowFind("ZAN")) + decAddTax
        End If

    End Sub

#End Region

#Region "画面表示時処理"
    Public Sub gFrmプリント範囲_ShownGo()
        With gFrmプリント範囲
        End With
    End Sub
#End Region

#Region "teble Date Set"
    ''' <summary>
    ''' Sets up the store and date boxes when the range form asks. In processing-store mode 99999,
    ''' gintSyoiTenpo decides the store boxes: 0 disables them, 1 fixes both to this store, 2
    ''' enables them with their lists, and any other value leaves them as they are.
    ''' </summary>
    Public Sub gFrmプリント範囲_Disp_New_Go()
        Dim intWDate As Integer

        If gintIni処理店舗 = 99999 Then
            Select Case gintSyoiTenpo
                Case 0
                    gFrmプリント範囲.txt店舗From.Enabled = False
                    gFrmプリント範囲.txt店舗To.Enabled = False
                    gFrmプリント範囲.cbo店舗From.Visible = False
                    gFrmプリント範囲.cbo店舗To.Visible = False
                Case 1
                    gFrmプリント範囲.txt店舗From.Text = Format(gintIni店舗, "0")
                    gFrmプリント範囲.txt店舗To.Text = Format(gintIni店舗, "0")
                    gFrmプリント範囲.txt店舗From.Enabled = False
                    gFrmプリント範囲.txt店舗To.Enabled = False
                    gFrmプリント範囲.cbo店舗From.Visible = False
                    gFrmプリント範囲.cbo店舗To.Visible = False
                Case 2
                    gFrmプリント範囲.txt店舗From.Enabled = True
                    gFrmプリント範囲.txt店舗To.Enabled = True
                    gFrmプリント範囲.cbo店舗From.Visible = True
                    gFrmプリント範囲.cbo店舗To.Visible = True

            End Select

        End If

        ' The closing day in the report box first gives a date in the current month; Sub日付設定処理
        ' then replaces both dates using the year-month box. The date-from box is hidden and
        ' date-to is disabled, so only those two input boxes decide the dates.
        intWDate = CInt(gFrmプリント範囲.txtレポートFrom.Text)

        subTxT日付From_Set(intWDate)

        gFrmプリント範囲.txt日付From.Visible = False
        gFrmプリント範囲.cbo日付From.Visible = False
        gFrmプリント範囲.txt日付To.Enabled = False
        gFrmプリント範囲.cbo日付To.Visible = False

        Sub日付設定処理()

    End Sub
#End Region

#Region "確定処理"
    Public Sub gFrmプリント範囲_TxtIn(ByVal e As Integer)

        Select Case e

            Case Else

        End Select
    End Sub
#End Region

#Region "入力変更処理"
    ''' <summary>
    ''' Acts only when change handlers are not muted. A year-month change recomputes the dates. A
    ''' closing-day change accepts 1–28 or 99 for month end, recomputes the dates and unchecks the
    ''' supplier box; any other value shows a warning and puts focus back.
    ''' </summary>
    Public Sub gFrmプリント範囲_TxtChg(ByVal e As Integer)
        Dim intDD As Integer

        With gFrmプリント範囲
            If mblnFrmChg_Cancel = False Then
                Select Case e
                    Case C_年月F
                        gFrmプリント範囲.txtレポートFrom.Focus()
                        Sub日付設定処理()
                    Case C_レポートF
                        intDD = CInt(.txtレポートFrom.Text)
                        ' And binds tighter than Or, so this reads as (1 to 28) or 99. Example: 0
                        ' and 29 are rejected, while 28 and 99 are accepted.
                        If intDD > 0 And intDD < 29 Or intDD = 99 Then
                            Sub日付設定処理()
                            .chk1_1.Checked = False
                            .txt日付To.Focus()
                        Else
                            MsgBox("締日は、１－２８＆９９(月末)で指定してください。")
                            .txtレポートFrom.Focus()
                        End If
                End Select
            End If
        End With
    End Sub
#End Region

#Region "項目設定処理"
    ''' <summary>
    ''' Builds a closing date in the current calendar month: yyyyMM times 100 plus the day gives
    ''' yyyyMMdd, shown as yyyy/MM/dd. Day 99 becomes the month's last day, for example 30 in a
    ''' 30-day month.
    ''' </summary>
    Private Sub subTxT日付From_Set(ByVal intDD As Integer)
        Dim w_Date As Date
        Dim w_YM As Integer
        Dim intDDMAX As Integer


        w_Date = DateAndTime.Now
        intDDMAX = System.DateTime.DaysInMonth(w_Date.Year, w_Date.Month)

        w_YM = CInt(Format(DateAndTime.Now, "yyyyMM"))
        w_YM = w_YM * 100

        With gFrmプリント範囲
            If intDD = 99 Then
                .txt日付From.Text = Format(w_YM + intDDMAX, "0000/00/00")
            Else
                .txt日付From.Text = Format(w_YM + intDD, "0000/00/00")
            End If
        End With
    End Sub

#End Region

#Region "抽出フォームセット"
    Public Sub gFrmプリント範囲_Rbn1Chg(ByVal e As Integer)

        If mblnFrmChg_Cancel = True Then Exit Sub

        Select Case e

            Case Else

        End Select
    End Sub
#End Region

#Region "抽出フォームセット"
    Public Sub gFrmプリント範囲_Rbn2Chg(ByVal e As Integer)

        If mblnFrmChg_Cancel = True Then Exit Sub

        Select Case e
            Case Else

        End Select

    End Sub
#End Region

#Region "抽出フォームセット"
    Public Sub gFrmプリント範囲_Rbn3Chg(ByVal e As Integer)

        If mblnFrmChg_Cancel = True Then Exit Sub
        Select Case e

            Case Else

        End Select

    End Sub
#End Region

#Region "支払範囲指定　フォームセットする"
    ''' <summary>
    ''' Unchecking the supplier box resets the range to 0–999999 and locks both boxes; checking it
    ''' unlocks them with whatever range they hold.
    ''' </summary>
    Public Sub gFrmプリント範囲_Chk1Chg(ByVal e As Integer)
        If mblnFrmChg_Cancel = True Then Exit Sub

        Select Case e
            Case C_チェック1
                With gFrmプリント範囲
                    If .chk1_1.Checked = False Then
                        .txt仕入先From.Text = "0"
                        .txt仕入先From.Enabled = False
                        .txt仕入先To.Text = "999999"
                        .txt仕入先To.Enabled = False
                    Else
                        .txt仕入先From.Enabled = True
                        .txt仕入先To.Enabled = True
                    End If
                End With

            Case Else
        End Select
    End Sub

#End Region

#Region "抽出フォームセット"
    Public Sub gFrmプリント範囲_Chk2Chg(ByVal e As Integer)
        If mblnFrmChg_Cancel = True Then Exit Sub

        Select Case e

            Case Else
        End Select
    End Sub
#End Region

#Region "日付設定処理"
    ''' <summary>
    ''' Recomputes both dates from the closing-day box through subTxT日付to_Set.
    ''' </summary>
    Private Sub Sub日付設定処理()
        Dim intDD As Integer
        Dim intYYMM As Integer

        With gFrmプリント範囲
            intYYMM = CInt(Replace(.txt年月From.Text, "/", ""))

            intDD = CInt(.txtレポートFrom.Text)
            subTxT日付to_Set(intDD)

        End With

    End Sub
    ''' <summary>
    ''' Sets date From and To to the same day in the month given by the year-month box, taking the
    ''' month's length from the first of that month. Example: 99 in a February of a non-leap year
    ''' gives day 28 for both; 15 gives day 15 for both.
    ''' </summary>
    Private Sub subTxT日付to_Set(ByVal intDD As Integer)

        Dim intYYMM As Integer
        Dim w_Date As Date
        Dim intDDMAX As Integer

        intYYMM = CInt(Replace(gFrmプリント範囲.txt年月From.Text, "/", ""))
        w_Date = CDate(Format(((intYYMM * 100) + 1), "0000/00/00"))
        intDDMAX = System.DateTime.DaysInMonth(w_Date.Year, w_Date.Month)

        With gFrmプリント範囲
            If intDD = 99 Then
                .txt日付From.Text = Format(intYYMM * 100 + intDDMAX, "0000/00/00")
                .txt日付To.Text = Format(intYYMM * 100 + intDDMAX, "0000/00/00")
            Else
                .txt日付From.Text = Format(intYYMM * 100 + intDD, "0000/00/00")
                .txt日付To.Text = Format(intYYMM * 100 + intDD, "0000/00/00")
            End If
            .txt日付To.SelectAll()
        End With

    End Sub

#End Region


    ''' <summary>
    ''' Handles the range form's function keys. The progress bar and message are cleared and change
    ''' handlers muted while a key is handled, and they are unmuted at the end whichever key was
    ''' pressed.
    ''' </summary>
    Public Sub gFrmプリント範囲_Out(ByVal e As Integer)

        Dim cnt As mFrmRptPrint
        Dim intRtn As Integer

        Dim frmSet As FrmMT0810A_設定


        intRtn = 0
        cnt = New mFrmRptPrint()

        mblnFrmChg_Cancel = True

        With gFrmプリント範囲


            .CntFP.mcntFPintPbar(C_1) = 0
            .CntFP.cntsubFP_Disp(6)


            .CntFP.mcntFPstrMsg = ""
            .CntFP.cntsubFP_Disp(5)

            Select Case e
                ' Cancel. In processing-store mode 99999 the range is widened to 0–99999 with the
                ' boxes locked, so the cancel covers every store; the typed range and store names
                ' are restored afterwards. In other modes the range on screen is used as is.
                Case C_F取消


                    With gFrmプリント範囲
                        mintTenpo_S = CInt(.txt店舗From.Text)
                        mintTENPO_E = CInt(.txt店舗To.Text)

                        If gintIni処理店舗 = 99999 Then

                            .txt店舗From.Text = "0"
                            .txt店舗To.Text = "99999"
                            .lbl店舗NmFrom.Text = ""
                            .lbl店舗NmTo.Text = ""
                            .txt店舗From.ReadOnly = True
                            .txt店舗To.ReadOnly = True
                            .cbo店舗From.Visible = False
                            .cbo店舗To.Visible = False
                            Sub繰越取消_main()
                            .txt店舗From.Text = Format(mintTenpo_S, "0")
                            .txt店舗To.Text = Format(mintTENPO_E, "0")
                            .lbl店舗NmFrom.Text = .fncTenpo_Nm_Get(mintTenpo_S)
                            .lbl店舗NmTo.Text = .fncTenpo_Nm_Get(mintTENPO_E)
                            .txt店舗From.ReadOnly = False
                            .txt店舗To.ReadOnly = False
                            .cbo店舗From.Visible = True
                            .cbo店舗To.Visible = True

                        Else
                            Sub繰越取消_main()

                        End If
                    End With
                    .CntFP.cntsubFP_Disp(1)

                ' Settings open in their own modal form, and the footer is redrawn when it closes.
                Case C_F設定
                    '設定
                    frmSet = New FrmMT0810A_設定

                    frmSet.ShowDialog()
                    frmSet = Nothing
                    .CntFP.cntsubFP_Disp(1)

                ' Keeps the staff code chosen in the range form so FormClosed saves it, then
                ' closes both forms.
                Case C_F終了
                    glngIni担当者 = .glngIni担当者

                    .Close()
                    Me.Close()

                ' Run: the checks must succeed before the query, because the query reads
                ' gSiire_Item, gTenpo_Item and the store range that the checks fill.
                Case C_F実行
                    If Fnc実行条件チェック() = True Then
                        sub問合せ実行処理()
                        ' mdecRec_Cnt is set to 1 only when slip data was read. It is 0 after
                        ' subErr_Syori or a failed query, and only a positive value opens the review screen.
                        If mdecRec_Cnt > 0 Then
                            ' The review grid is bound to the sorted table that sub問合せ実行処理 has
                            ' just put in place of the old one.
                            gFrm買掛繰越.dgv1.DataSource = gdtbMain
                            gFrm買掛繰越.ShowDialog()
                        Else
                            ' 印刷対象データはありませんでした。デ－タチェックを行ってください。
                            If gobjCommDB.FncGET_MSG(15, 15) = True Then
                                gFrmプリント範囲.CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1
                            End If

                            gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

                        End If
                    End If

            End Select


            .mblnChk_Cancel = False
            mblnFrmChg_Cancel = False
        End With
    End Sub


#Region " 実行条件チェック処理 "
    ''' <summary>
    ''' Reads the suppliers in the entered code range, keeps those that pass the closing-day check,
    ''' and lists the stores in range. Returns False with a message and a log line when no supplier
    ''' is found, with a message when none passes, and without a message when the supplier lookup
    ''' itself fails.
    ''' </summary>
    Private Function Fnc実行条件チェック() As Boolean
        Dim blnRet As Boolean
        Dim intSTCD As Integer
        Dim intEDCD As Integer

        blnRet = True

        intSTCD = CInt(gFrmプリント範囲.txt仕入先From.Text)
        intEDCD = CInt(gFrmプリント範囲.txt仕入先To.Text)

        With gobjSiire
            .mintKAISYA = gintIni会社
            If .FncSIIRE範囲_取得(dtbSiire, intSTCD, intEDCD) = True Then
                ' Holds the raw supplier count only until sub対象仕入先条件取得 replaces it with the kept
                ' count.
                mdecRec_Cnt = dtbSiire.Rows.Count

                If mdecRec_Cnt = 0 Then
                    blnRet = False
                    gobjCommDB.psbログ出力(gstrPGMID & ", " & "対象仕入先はありませんでした。")

                    MsgBox("対象仕入先はありませんでした。")

                Else
                    sub対象仕入先条件取得(CInt(mdecRec_Cnt))

                    If gSiire_Max = 0 Then
                        MsgBox("対象仕入先はありませんでした。")
                        blnRet = False
                    Else
                        sub店舗範囲の取得()
                    End If

                End If

            Else
                blnRet = False
            End If

        End With

        Return (blnRet)

    End Function

#End Region

    ''' <summary>
    ''' Builds gSiire_Item for suppliers that pass the closing-day check, storing for each the
    ''' dates, tax settings, a sequence number, the payment date and the scheduled-amount lookup.
    ''' Afterwards one more sequence number becomes gintMySEQ, shared by the run's own-store and
    ''' payment-schedule rows.
    ''' </summary>
    Private Sub sub対象仕入先条件取得(ByVal intMax As Integer)
        Dim intI As Integer
        Dim intKey_SEQ As Integer
        Dim intSime As Integer
        Dim dr As DataRow

        Dim intSime_F As Integer

        intSime_F = CInt(gFrmプリント範囲.txtレポートFrom.Text)

        With gFrmプリント範囲
            gintTenpo_S = CInt(.txt店舗From.Text)
            ' When the To box is hidden, the range is the single From store.
            If .txt店舗To.Visible = True Then
                gintTenpo_E = CInt(.txt店舗To.Text)
            Else
                gintTenpo_E = CInt(.txt店舗From.Text)

            End If
        End With

        ' The tax rate follows the closing date and is fixed before the suppliers are read.
        Call sub消費税率の取得(CInt(Replace(gFrmプリント範囲.txt日付From.Text, "/", "")))

        intKey_SEQ = -1
        For intI = 0 To intMax - 1
            dr = dtbSiire.Rows(intI)
            With gobjSiire
                .sub_Clear_All()
                .mudtSIIRE(C_0).mintKAISYA = gintIni会社

                .mudtSIIRE(C_0).mintCD = CInt(dr("SIIRE"))

                '締日のチェック
                intSime = .Fnc締日のチェック(intSime_F)
                ' A result of 0 skips the supplier. Any other result is kept as intSime, which
                ' Fnc支払予定日_Get uses to choose among the SITE1–SITE6 settings.
                If intSime = 0 Then
                Else
                    intKey_SEQ = intKey_SEQ + 1
                    ReDim Preserve gSiire_Item(intKey_SEQ)
                    gSiire_Item(intKey_SEQ).intSiire = CInt(dr("SIIRE"))
                    Call sub範囲日付を取得する(intSime, intKey_SEQ)
                    .mudtSIIRE(C_0).mintKAISYA = gintIni会社

                    .mudtSIIRE(C_0).mintCD = CInt(dr("SIIRE"))
                    ' Loads the full supplier record. Fnc支払予定日_Get reads the SITE settings from
                    ' this same record, so this call must come first.
                    .fnc仕入先_get()
                    gSiire_Item(intKey_SEQ).intTaxKubn = .mudtSIIRE(C_0).mintTAXKUBN
                    gSiire_Item(intKey_SEQ).intTaxComp = .mudtSIIRE(C_0).mintTAXCOMP

                    ' Each kept supplier gets its own sequence number, used for its rows in the
                    ' other stores.
                    gobjCommDB.pfcGetSirtzSEQ_999()
                    gSiire_Item(intKey_SEQ).intSEQ = gobjCommDB.mintSirtzSEQ_999


                    gSiire_Item(intKey_SEQ).intHaraiDate = Fnc支払予定日_Get(intSime)
                    gSiire_Item(intKey_SEQ).decZENHARAI = Fnc支払予定_Get(CInt(dr("SIIRE")), gSiire_Item(intKey_SEQ).intHaraiDate)

                End If

            End With
        Next

        ' One further number, shared by every own-store row and payment-schedule row of the run.
        gobjCommDB.pfcGetSirtzSEQ_999()
        gintMySEQ = gobjCommDB.mintSirtzSEQ_999

        ' intKey_SEQ is the last index, so the count is one more; it is 0 when no supplier passed.
        gSiire_Max = intKey_SEQ + 1
        mdecRec_Cnt = gSiire_Max

    End Sub

#Region " 店舗集計開始終了期間取得 "
    ''' <summary>
    ''' Both the start and the end date become the closing date in the date box.
    ''' </summary>
    Private Sub sub範囲日付を取得する(ByVal intNo As Integer, ByVal intJ As Integer)
        Dim intDATE As Integer
        Dim intSIIRE As Integer

        intSIIRE = gSiire_Item(intJ).intSiire

        intDATE = CInt(Replace(gFrmプリント範囲.txt日付From.Text, "/", ""))


        gSiire_Item(intJ).intSime_DateE = intDATE  '終
        gSiire_Item(intJ).intSime_DateS = intDATE

    End Sub
    ''' <summary>
    ''' Rate 1 applies to dates before the tax master's mintZDATE and rate 2 from that date on.
    ''' Example: a closing date one day before mintZDATE uses mdecRITU1.
    ''' </summary>
    Private Sub sub消費税率の取得(ByVal intDate As Integer)

        With gobjTaxMF
            .mintKAISYA = gintIni会社
            .mintCD = 1
            .fncTAXMF_Check()
            If intDate < .mintZDATE Then
                gdecTax = .mdecRITU1
            Else
                gdecTax = .mdecRITU2
            End If
        End With
    End Sub

#End Region


    ''' <summary>
    ''' Maps the closing-day result 1–6 to the matching SITE setting; any other value returns 0.
    ''' </summary>
    Private Function Fnc支払予定日_Get(ByVal intSime As Integer) As Integer
        Dim intRet As Integer
        intRet = 0

        With gobjSiire
            Select Case intSime
                Case 1
                    intRet = Fnc支払予定日(.mudtSIIRE(0).mintSITE1)
                Case 2
                    intRet = Fnc支払予定日(.mudtSIIRE(0).mintSITE2)
                Case 3
                    intRet = Fnc支払予定日(.mudtSIIRE(0).mintSITE3)
                Case 4
                    intRet = Fnc支払予定日(.mudtSIIRE(0).mintSITE4)
                Case 5
                    intRet = Fnc支払予定日(.mudtSIIRE(0).mintSITE5)
                Case 6
                    intRet = Fnc支払予定日(.mudtSIIRE(0).mintSITE6)
            End Select
        End With

        Return (intRet)
    End Function
    ''' <summary>
    ''' A site is months × 100 + day, and the result is yyyyMMdd. Example: 125 adds one month and
    ''' pays on day 25; 230 adds two months, and since 30 counts as month end, pays on that month's
    ''' last day; 15 pays on day 15 of the same month; 0 pays on the closing date itself.
    ''' </summary>
    Private Function Fnc支払予定日(ByVal intSite As Integer) As Integer
        Dim intRet As Integer
        Dim intAdd月数 As Integer

        Dim intKariDate As Integer
        Dim dtm As Date
        intRet = 0
        intAdd月数 = CInt(Int(intSite / 100))
        intKariDate = intSite Mod 100

        dtm = CDate(gFrmプリント範囲.txt日付From.Text)
        ' Days 30 and above become 99, meaning month end; days 1–29 are kept.
        If intKariDate > 29 Then intKariDate = 99

        If intSite = 0 Then
            intRet = CInt(Replace(gFrmプリント範囲.txt日付From.Text, "/", ""))
        Else
            dtm = dtm.AddMonths(intAdd月数)
            If intKariDate = 99 Then
                intKariDate = System.DateTime.DaysInMonth(dtm.Year, dtm.Month)
            End If
            intRet = (dtm.Year * 10000) + (dtm.Month * 100) + intKariDate
        End If

        Return (intRet)
    End Function

#Region " 売掛明細共通項目作成処理 "
    ''' <summary>
    ''' Sets the store filter for the detail queries, but only when the store item is in use (Flag
    ''' 1). In mode 99999, a range from 0 to 99999 or more drops the filter and any other range
    ''' filters From–To; in other modes the filter is pinned to the processing store. Example: 1–5
    ''' filters stores 1 to 5.
    ''' </summary>
    Private Sub sub買掛売掛明細_共通項目作成()

        With gFrm買掛売掛明細

            ' Optimizer hint text handed to the query form.
            .gParaヒント(4).strHinto = " /*+ INDEX(urtzm urtzm_idx_1) */ "


            If gudt項目Data(C_店舗).mintFlag = 1 Then
                If gintIni処理店舗 = 99999 Then
                    If CLng(gFrmプリント範囲.txt店舗From.Text) = 0 And CLng(gFrmプリント範囲.txt店舗To.Text) >= 99999 Then
                        .gPara基本(2).blnWhereFlag = False
                    Else
                        .gPara基本(2).blnWhereFlag = True
                        .gPara基本(2).lngFrom = CLng(gFrmプリント範囲.txt店舗From.Text)
                        .gPara基本(2).lngTo = CLng(gFrmプリント範囲.txt店舗To.Text)

                    End If

                Else
                    .gPara基本(2).blnWhereFlag = True
                    .gPara基本(2).lngFrom = gintIni処理店舗
                    .gPara基本(2).lngTo = gintIni処理店舗

                End If

            End If

        End With
    End Sub
#End Region

#Region "繰越取消し処理"
    ''' <summary>
    ''' Asks for confirmation with No as the default, then reruns the checks to rebuild the supplier
    ''' list. It then deletes carry-over and schedule data from the closing date for each supplier,
    ''' across the whole store range, in one transaction.
    ''' </summary>
    Private Sub Sub繰越取消_main()

        Dim gR_Result As DialogResult
        Const strMSG1 = "上記条件以降の「買掛繰越」を取消していいですか。？？？"
        Const cstrMsgTitle As String = "買掛繰越取消"

        Dim blnRet As Boolean
        Dim intI As Integer
        Dim intSiire As Integer
        Dim intTenpo_S As Integer
        Dim intTenpo_E As Integer

        gR_Result = System.Windows.Forms.DialogResult.Yes

        blnRet = True

        ' The store range is read here only for the log line.
        intTenpo_S = CInt(gFrmプリント範囲.txt店舗From.Text)
        If gFrmプリント範囲.txt店舗To.Visible = False Then
            intTenpo_E = CInt(gFrmプリント範囲.txt店舗From.Text)
        Else
            intTenpo_E = CInt(gFrmプリント範囲.txt店舗To.Text)
        End If

        gR_Result = MessageBox.Show(strMSG1, cstrMsgTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
        If gR_Result = Windows.Forms.DialogResult.Yes Then
            If Fnc実行条件チェック() = True Then
                With gFrm買掛繰越
                    .CntFP.mcntFPstrMsg = "買掛繰越処理、取消処理中です。"
                    .CntFP.cntsubFP_Disp(5)
                    ' The progress bar's maximum is the supplier count plus one.
                    .CntFP.mcntFPintPbar(C_0) = gSiire_Max + 1
                    .CntFP.mcntFPintPbar(C_1) = C_0
                    .CntFP.cntsubFP_Disp(6)

                    If gSiire_Max >= 0 Then
                        ' The carry-over object and the payment object share this one transaction,
                        ' so deletes in both commit or roll back together.
                        gobjSITZ.mtrnOracle = mcnnMate.BeginTransaction
                        gobjHARAI.mtrnOracle = gobjSITZ.mtrnOracle
                        gintMyGyo = 0
                        For intI = 0 To gSiire_Max - 1
                            .CntFP.mcntFPintPbar(C_1) = intI + 1
                            .CntFP.cntsubFP_Disp(6)
                            intSiire = gSiire_Item(intI).intSiire

                            If Fnc買掛更新以後データ削除_All(intSiire) = True Then
                            Else
                                blnRet = False
                                Exit For
                            End If

                        Next
                        If blnRet = True Then
                            gobjCommDB.psbログ出力(gstrPGMID & ", 買掛繰越取消処理 " _
                                & ",店舗範囲 : " & Format(intTenpo_S, "####0") & " ～ " & Format(intTenpo_E, "####0") _
                                & " ,対象締日 : " & gFrmプリント範囲.txtレポートFrom.Text _
                                & " ,締日以降 : " & gFrmプリント範囲.txt日付From.Text _
                                & " ,仕入先範囲 : " & Format(CInt(gFrmプリント範囲.txt仕入先From.Text), "######0") & " ～ " & Format(CInt(gFrmプリント範囲.txt仕入先To.Text), "######0") _
                                & " ,担当者 : " & Format(CInt(gFrmプリント範囲.CntHP.mcntHP_NAME(C_8)), "############0") _
                            )
                            ' The log line is written before Commit, and Commit happens only when
                            ' every supplier's delete succeeded; otherwise the deletes are rolled back.
                            gobjSITZ.mtrnOracle.Commit()
                        Else
                            gobjSITZ.mtrnOracle.Rollback()
                        End If
                    Else
                        gobjCommDB.psbログ出力(gstrPGMID & ", 買掛繰越取消処理 対象ありませんでした。")

                    End If

                    .CntFP.mcntFPstrMsg = ""
                    .CntFP.cntsubFP_Disp(5)
                    .CntFP.mcntFPintPbar(C_0) = C_0
                    .CntFP.cntsubFP_Disp(6)
                End With
            End If
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Raised by the review form's run key: performs the carry-over, reports the outcome, writes a
    ''' log line only on success, and closes the review form either way.
    ''' </summary>
    Public Sub Frm買掛繰越_out(ByVal e As Integer)
        Dim intTenpo_S As Integer
        Dim intTenpo_E As Integer

        intTenpo_S = CInt(gFrmプリント範囲.txt店舗From.Text)
        If gFrmプリント範囲.txt店舗To.Visible = False Then
            intTenpo_E = CInt(gFrmプリント範囲.txt店舗From.Text)
        Else
            intTenpo_E = CInt(gFrmプリント範囲.txt店舗To.Text)
        End If

        If Fnc買掛繰越_実行() = True Then
            MsgBox("買掛繰越は正常終了しました。")

            With gFrmプリント範囲
                gobjCommDB.psbログ出力(gstrPGMID & ", 買掛繰越実行 " _
                    & ",店舗範囲 : " & Format(intTenpo_S, "####0") & " ～ " & Format(intTenpo_E, "####0") _
                    & " ,対象締日 : " & .txtレポートFrom.Text _
                    & " ,締日 : " & .txt日付From.Text _
                    & " ,仕入先範囲 : " & Format(CInt(.txt仕入先From.Text), "######0") & " ～ " & Format(CInt(.txt仕入先To.Text), "######0") _
                    & " ,担当者 : " & Format(CInt(gFrmプリント範囲.CntHP.mcntHP_NAME(C_8)), "############0") _
                )
            End With
        Else
            MsgBox("買掛繰越は失敗しました。")

        End If

        ' Closing the review form returns control to the range form.
        gFrm買掛繰越.Close()
    End Sub


#Region " 繰越実行処理 "
    ''' <summary>
    ''' Runs the carry-over in one transaction shared by both data objects. For each supplier, in
    ''' order: delete its data from the closing date in each listed store, write rows for the other
    ''' stores, write the own-store balance and tax rows, then the payment schedule.
    ''' </summary>
    Public Function Fnc買掛繰越_実行() As Boolean
        Dim blnRet As Boolean
        Dim intI As Integer
        Dim intSiire As Integer
        blnRet = True

        gobjSITZ.mtrnOracle = mcnnMate.BeginTransaction
        gobjHARAI.mtrnOracle = gobjSITZ.mtrnOracle

        With gFrm買掛繰越
            If gobjCommDB.FncGET_MSG(38, 38) = True Then
                .CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1
            End If
            .CntFP.cntsubFP_Disp(5)

            .CntFP.mcntFPintPbar(C_0) = gSiire_Max + 1
            .CntFP.mcntFPintPbar(C_1) = C_0
            .CntFP.cntsubFP_Disp(6)
            ' Line numbers for own-store rows restart at 0 on each run.
            gintMyGyo = 0

            ' The first supplier that fails stops the loop, and the run is then rolled back.
            For intI = 0 To gSiire_Max - 1
                .CntFP.mcntFPintPbar(C_1) = intI + 1
                .CntFP.cntsubFP_Disp(6)

                intSiire = gSiire_Item(intI).intSiire

                If Fnc買掛更新以後データ削除(intSiire) = True Then
                    If Fnc店舗０繰越(intI, intSiire) = True Then
                        If Fnc自店繰越(intSiire) = True Then
                            If Fnc買掛支払予定(intI) = True Then
                            Else
                                blnRet = False
                                Exit For
                            End If
                        Else
                            blnRet = False
                            Exit For
                        End If
                    Else
                        blnRet = False
                        Exit For
                    End If
                Else
                    blnRet = False
                    Exit For
                End If

            Next
            If blnRet = True Then
                gobjSITZ.mtrnOracle.Commit()
            Else
                gobjSITZ.mtrnOracle.Rollback()
            End If

            .CntFP.mcntFPstrMsg = ""
            .CntFP.cntsubFP_Disp(5)
            .CntFP.mcntFPintPbar(C_0) = C_0
            .CntFP.cntsubFP_Disp(6)

        End With

        Return (blnRet)
    End Function

    ''' <summary>
    ''' Cancel version: one delete per supplier over the whole store range instead of one per listed
    ''' store. Carry-over data is deleted first, then payment schedules, stopping at the first
    ''' failure.
    ''' </summary>
    Private Function Fnc買掛更新以後データ削除_All(ByVal intSiire As Integer) As Boolean
        Dim blnRet As Boolean

        Dim intSDATE As Integer
        Dim intTenpo_S As Integer
        Dim intTenpo_E As Integer
        blnRet = True
        intSDATE = CInt(Replace(gFrmプリント範囲.txt日付From.Text, "/", ""))  ' 伝票日付 ｆｒｏｍ
        intTenpo_S = CInt(gFrmプリント範囲.txt店舗From.Text)
        If gFrmプリント範囲.txt店舗To.Visible = False Then
            intTenpo_E = CInt(gFrmプリント範囲.txt店舗From.Text)
        Else
            intTenpo_E = CInt(gFrmプリント範囲.txt店舗To.Text)
        End If

        With gobjSITZ
            .mintKaisya = gintIni会社
            If .Fnc買掛更新以後データ削除(intTenpo_S, intTenpo_E, intSiire, intSDATE) = True Then


                With gobjHARAI
                    .mintKAISYA = gintIni会社

                    If .Fnc買掛支払予定_削除(intTenpo_S, intTenpo_E, intSiire, intSDATE) = True Then
                    Else
                        blnRet = False
                        GoTo Fnc_Exit
                    End If

                End With
            Else
                blnRet = False
                GoTo Fnc_Exit
            End If

        End With
Fnc_Exit:

        Return (blnRet)
    End Function
    ''' <summary>
    ''' Execute version: deletes each listed store separately. A failing store sets the result to
    ''' False, but the remaining stores are still processed before the caller rolls back.
    ''' </summary>
    Private Function Fnc買掛更新以後データ削除(ByVal intSiire As Integer) As Boolean
        Dim blnRet As Boolean

        Dim intSDATE As Integer
        blnRet = True

        intSDATE = CInt(Replace(gFrmプリント範囲.txt日付From.Text, "/", ""))  ' 伝票日付 ｆｒｏｍ
        Dim intI As Integer
        Dim intTenpo As Integer

        For intI = 0 To gTenpo_Max

            intTenpo = gTenpo_Item(intI).intTenpo
            With gobjSITZ
                .mintKaisya = gintIni会社
                If .Fnc買掛更新以後データ削除(intTenpo, intTenpo, intSiire, intSDATE) = True Then


                    With gobjHARAI
                        .mintKAISYA = gintIni会社

                        If .Fnc買掛支払予定_削除(intTenpo, intTenpo, intSiire, intSDATE) = True Then
                        Else
                            blnRet = False
                        End If

                    End With
                Else
                    blnRet = False
                End If

            End With
        Next

        Return (blnRet)
    End Function


    ''' <summary>
    ''' Writes a row for every listed store except this terminal's store, keyed by the closing date,
    ''' KUBN 0, DENP 0 and the supplier's own sequence; Fnc買掛繰越 receives the store's index. As with
    ''' the delete, a failure does not stop the loop.
    ''' </summary>
    Private Function Fnc店舗０繰越(ByVal intI As Integer, ByVal intSiire As Integer) As Boolean
        Dim blnRet As Boolean
        Dim intSDATE As Integer

        blnRet = True

        intSDATE = CInt(Replace(gFrmプリント範囲.txt日付From.Text, "/", ""))  ' 伝票日付 ｆｒｏｍ

        Dim intJ As Integer
        For intJ = 0 To gTenpo_Max

            If gTenpo_Item(intJ).intTenpo = gintIni店舗 Then
            Else
                With gobjSITZ
                    .subSITZT_Work_clear()
                    .mintKaisya = gintIni会社
                    .mudtKey.intS_DATE = intSDATE
                    .mudtKey.intTENPO = gTenpo_Item(intJ).intTenpo
                    .mudtKey.intKUBN = 0    ' 仕入先以外の区分は０に決定（行は＝区分）
                    .mudtKey.intSIIRE = intSiire
                    .mudtKey.intSEQ = gSiire_Item(intI).intSEQ
                    .mudtKey.intDDATE = intSDATE  '計上日付  ２回目の繰越時に計上日付がわからないため。。。
                    .mudtKey.intDENP = 0    '仕入先以外の行は０に決定（行＝区分）
                    .mlngTANTO = CInt(gFrmプリント範囲.CntHP.mcntHP_NAME(C_8))
                    .mintTNMTNO = gintIni端末
                    .mstrPGMID = gstrPGMID

                    If .Fnc買掛繰越(intJ) = True Then
                    Else
                        blnRet = False
                    End If
                End With
            End If

        Next

        Return (blnRet)
    End Function

    ''' <summary>
    ''' A supplier without a review row writes nothing and succeeds.
    ''' </summary>
    Private Function Fnc自店繰越(ByVal intSiire As Integer) As Boolean
        Dim blnRet As Boolean
        Dim dr As DataRow
        blnRet = True

        Dim keys(0) As Object

        keys(0) = intSiire
        dr = gdtbMain.Rows.Find(keys)
        If dr Is Nothing Then
        Else
            If Fnc自店繰越_明細(dr, intSiire) = True Then
            Else
                blnRet = False
                GoTo Fnc_Exit
            End If

        End If

Fnc_Exit:

        Return (blnRet)
    End Function


    ' 計上・支払 日付
    Private Function Fnc自店繰越_明細(ByVal rowFind As DataRow, ByVal intSiire As Integer) As Boolean
        Dim blnRet As Boolean
        Dim intSDATE As Integer


        blnRet = True
        intSDATE = CInt(Replace(gFrmプリント範囲.txt日付From.Text, "/", ""))
        ' Each supplier's own-store row gets the next line number, which also keys its tax row.
        gintMyGyo = gintMyGyo + 1

        With gobjSITZ
            .subSITZT_Work_clear()

            .mintKaisya = gintIni会社
            .mudtKey.intS_DATE = intSDATE

            .mudtKey.intTENPO = gintIni店舗
            .mudtKey.intKUBN = 0    ' 仕入先以外の区分は０に決定（行は＝区分）
            .mudtKey.intSIIRE = intSiire
            .mudtKey.intSEQ = gintMySEQ
            .mudtKey.intDDATE = intSDATE  '計上日付　２回目の繰越時に計上日付がわからないため。。。
            .mudtKey.intDENP = gintMyGyo
            ' ZAN already includes any invoice-level tax that subMain_Update_請求単位消費税 added, and
            ' CLng rounds it to a whole number.
            .mudtT.lngZAN = CLng(rowFind("ZAN"))


            .mlngTANTO = CInt(gFrmプリント範囲.CntHP.mcntHP_NAME(C_8))
            .mintTNMTNO = gintIni端末
            .mstrPGMID = gstrPGMID

            If .Fnc買掛繰越(C_0) = True Then
                ' ＩＮＳＥＲＴ 仕入残 、ADD税関連　
                If CDec(rowFind("ADDTAX")) <> 0 Then

                    .subSITZT_Work_clear()
                    .mintKaisya = gintIni会社
                    .mudtKey.intS_DATE = intSDATE

                    .mudtKey.intTENPO = gintIni店舗
                    ' KUBN 20 marks the tax row, which shares DENP and SEQ with the balance row
                    ' written with KUBN 0.
                    .mudtKey.intKUBN = 20
                    .mudtKey.intSIIRE = intSiire
                    .mudtKey.intSEQ = gintMySEQ
                    .mudtKey.intDDATE = intSDATE  '計上日付　２回目の繰越時に計上日付がわからないため。。。
                    .mudtKey.intDENP = gintMyGyo
                    ' The tax amount is also rounded to a whole number through CLng.
                    .mudtT.decTAXKIN = CLng(rowFind("ADDTAX"))

                    .mlngTANTO = CInt(gFrmプリント範囲.CntHP.mcntHP_NAME(C_8))
                    .mintTNMTNO = gintIni端末
                    .mstrPGMID = gstrPGMID

                    If .Fnc買掛繰越(C_1) = True Then

                    Else
                        blnRet = False
                        GoTo Fnc_Exit
                    End If
                End If

            Else
                blnRet = False
                GoTo Fnc_Exit
            End If

        End With

Fnc_Exit:

        Return (blnRet)

    End Function
#End Region

#Region "買掛ＰＤＦ出力処理 "
    ''' <summary>
    ''' Asks for a PDF save path using the CSV dialog settings and reports the status: 0 shows
    ''' message 29, 1 message 21, 2 message 23 and any other value message 20. Returns the status.
    ''' </summary>
    Private Function subPDFFile_Out() As Integer


        Dim intRtn As Integer
        Dim strPath As String

        gobjCommDB.mstrCSV_Write_Title = Replace(gHeaderTitle, "　", "") & "ＰＤＦ書出し"
        gobjCommDB.mstrCSV_Write_Path = gstrIniPDF_PATH
        gobjCommDB.mstrCSV_Write_Name = Replace(gHeaderTitle, "　", "") & "_" & gstrPGMID & ".PDF"

        gobjCommDB.mstrCSV_Write_Filter = "PDFファイル(*.pdf)|*.PDF"
        gobjCommDB.mstrCSV_Write_Filter_Chk = ".PDF"

        gobjCommDB.pfcCSV_Write_Main()
        strPath = gobjCommDB.mstrCSV_Write_File_Name
        intRtn = gobjCommDB.mintCSV_Write_Status

        If intRtn = 0 Then
            If gobjCommDB.FncGET_MSG(29, 29) = True Then
                gFrmプリント範囲.CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1
            End If
            gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

        ElseIf intRtn = 1 Then
            If gobjCommDB.FncGET_MSG(21, 21) = True Then
                gFrmプリント範囲.CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1
            End If
            gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

        ElseIf intRtn = 2 Then
            If gobjCommDB.FncGET_MSG(23, 23) = True Then
                gFrmプリント範囲.CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1
            End If
            gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

        Else
            If gobjCommDB.FncGET_MSG(20, 20) = True Then
                gFrmプリント範囲.CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1
            End If
            gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
        End If

        Return (intRtn)

    End Function

#End Region

#Region "問合せ処理実行"
    ''' <summary>
    ''' Builds gdtbMain in steps shown on a six-step progress bar: add a zero row per supplier,
    ''' clear this store and terminal's work rows and refill them, add the carry-over, add the
    ''' slips, add the invoice tax. The table is then re-sorted by supplier code.
    ''' </summary>
    Private Sub sub問合せ実行処理()
        Dim strSOR1 As String
        Dim intI As Integer

        Dim dtvMain As DataView
        Dim dr As DataRowView
        Dim table_Copy As DataTable

        strSOR1 = " SIIRECD  "
        mintStepCo = 1

        With gFrmプリント範囲
            If gobjCommDB.FncGET_MSG(37, 37) = True Then
                gFrmプリント範囲.CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1
            End If
            gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

            .CntFP.mcntFPintPbar(C_0) = 6
            .CntFP.mcntFPintPbar(C_1) = 1
            .CntFP.cntsubFP_Disp(6)

            .CntFP.Refresh()

            ' Adding a row for every supplier first keeps suppliers with no movement in the
            ' review, showing zeros.
            gdtbMain.Clear()
            For intI = 0 To (gSiire_Max - 1)
                subMain_Insert_New(gSiire_Item(intI).intSiire)
            Next


            gFrm買掛売掛明細.gintIni会社 = gintIni会社
            ' Work rows for this store and terminal are cleared before they are filled again.
            If gFrm買掛売掛明細.FncKAURkan_Delete(gintIni店舗, gintIni端末) = True Then
                .CntFP.mcntFPintPbar(C_1) = 2
                .CntFP.cntsubFP_Disp(6)
                .CntFP.Refresh()

                If FncKAURKAN_Set() = True Then
                    .CntFP.mcntFPintPbar(C_1) = 3
                    .CntFP.cntsubFP_Disp(6)

                    .CntFP.Refresh()

                    If Fnc前繰越取得() = True Then
                        .CntFP.mcntFPintPbar(C_1) = 4
                        .CntFP.cntsubFP_Disp(6)

                        .CntFP.Refresh()

                        If Fnc買掛取得() = True Then
                            .CntFP.mcntFPintPbar(C_1) = 5
                            .CntFP.cntsubFP_Disp(6)

                            .CntFP.Refresh()

                            Call Sub請求単位消費税()

                        Else
                            ' If the carry-over or slip queries fail, the review table is emptied
                            ' and the count is 0, so the review screen does not open.
                            gdtbMain.Clear() ' ＥＲＲ
                            mdecRec_Cnt = 0
                        End If
                    Else
                        gdtbMain.Clear() ' ＥＲＲ
                        mdecRec_Cnt = 0
                    End If
                Else
                    Call subErr_Syori()
                End If
            Else
                Call subErr_Syori()
            End If

            ' Rows are imported in sorted view order into a clone, which keeps the schema and
            ' primary key, and gdtbMain is replaced by that clone. Anything still holding the old
            ' table sees it empty.
            dtvMain = gdtbMain.DefaultView
            table_Copy = gdtbMain.Clone
            dtvMain.Sort = strSOR1   'ソートをかける項目と整列

            For Each dr In dtvMain
                table_Copy.ImportRow(dr.Row)
            Next

            gdtbMain.Clear()
            gdtbMain = table_Copy


            .CntFP.mcntFPintPbar(C_1) = 0
            .CntFP.cntsubFP_Disp(6)
            .CntFP.mcntFPstrMsg = ""
            .CntFP.cntsubFP_Disp(5)


            ' When nothing was read: message 15, and focus goes back to the store box, or to the
            ' date box when the store box is disabled.
            If mdecRec_Cnt = 0 Then
                If gobjCommDB.FncGET_MSG(15, 15) = True Then
                    MsgBox(gobjCommDB.mstrMsg_1)
                End If

                If .txt店舗From.Enabled = True Then
                    .txt店舗From.Focus()
                Else
                    .txt日付From.Focus()
                End If

                .CntFP.mcntFPintPbar(C_1) = 0
                .CntFP.cntsubFP_Disp(6)

            End If

        End With
    End Sub
#End Region
    ''' <summary>
    ''' Inserts work rows for each supplier with the store range and its date range, in one
    ''' transaction that is committed only when every insert succeeded.
    ''' </summary>
    Private Function FncKAURKAN_Set() As Boolean
        Dim blnRet As Boolean
        Dim intI As Integer

        blnRet = True

        With gFrm買掛売掛明細

            .gobjCommDB = gobjCommDB
            ' All suppliers are inserted under one transaction. The first failure stops the loop
            ' and rolls the transaction back.
            .mtrnOracle = mcnnMate.BeginTransaction
            .gintIni会社 = gintIni会社

            For intI = 0 To gSiire_Max - 1

                If .FncKAURKAN_KaInsert(gintIni店舗, gintIni端末, gSiire_Item(intI).intSiire, gintTenpo_S, gintTenpo_E, gSiire_Item(intI).intSime_DateS, gSiire_Item(intI).intSime_DateE) = True Then
                Else
                    blnRet = False
                    .mtrnOracle.Rollback()
                    GoTo Fnc_Exit

                End If
            Next
            If blnRet = True Then
                .mtrnOracle.Commit()
            End If
        End With

Fnc_Exit:

        Return (blnRet)
    End Function
    ''' <summary>
    ''' Gets the first and last dates of one year-month from the date manager, using the fiscal
    ''' start and closing day from the system master.
    ''' </summary>
    Private Sub subDate_get(ByVal intSouYyyyMm As Integer)

        With gobj日付管理
            .mint期首 = gint期首
            .mint締日 = gint締日

            .mintStart年月度 = intSouYyyyMm
            .mintEnd年月度 = intSouYyyyMm
            .Fnc年月範囲取得()
            gdtmS_Date = CDate(Format(.mintStart月日付, "0000/00/00"))  ' 自分で設定
            gdtmE_Date = CDate(Format(.mintEnd月日付, "0000/00/00"))  ' 自分で設定
        End With

    End Sub
#Region "Main_SOURCE"

    ''' <summary>
    ''' Loads the stores in the entered range into gdtbMain through the store object.
    ''' </summary>
    Private Sub subMain_Table_Date_set()

        With gobjTenpo
            .mintKAISYA = gintIni会社
            .Fnc店舗をDataTableへ(gdtbMain, CInt(gFrmプリント範囲.txt店舗From.Text), CInt(gFrmプリント範囲.txt店舗To.Text))
        End With


    End Sub
#End Region

#Region "前残取得処理" '請求単位消費税データー単位
    ''' <summary>
    ''' Runs the carry-over query through the detail form without displaying it: base type, table 1,
    ''' the common store filter, the grouping values and fetch flag C_RBN1_1. ShowDialog performs
    ''' the query. A cancelled run returns False; otherwise each result row is added into gdtbMain.
    ''' </summary>
    Private Function Fnc前繰越取得() As Boolean
        Dim blnRet As Boolean

        blnRet = True
        With gFrm買掛売掛明細

            .subPara_new()

            .gintDataTableNo = C_1
            .gintBaraType = C_基本  ' 基本　日付データーがない
            .gblnFrmDisp = False

            .gParaヒント(7).strHinto = " /* +INDEX(sitzt_idx_1) */ "

            Call sub買掛売掛明細_共通項目作成()

            .gPara基本(2).intGroup = 0

            .gPara基本(3).intGroup = 1

            .gPara取得(C_RBN1_1).blnGetFlag = True

            .gPara明細(C_1).blnGetFlag = True

            .ShowDialog()

            If .gblnCancel = False Then
                sub前残取得処理_1()      '請求単位消費税データー単位
            Else
                blnRet = False
            End If
        End With


        Return (blnRet)

    End Function

    ''' <summary>
    ''' An empty result leaves gdtbMain as it was after the zero rows were added.
    ''' </summary>
    Private Sub sub前残取得処理_1()
        Dim intI As Integer
        Dim intMax As Integer
        Dim ROW As DataRow

        intMax = gFrm買掛売掛明細.gudtOutTable_1.Rows.Count

        With gFrm買掛売掛明細

            If intMax = 0 Then
                Exit Sub
            End If

            For intI = 0 To intMax - 1

                ROW = .gudtOutTable_1.Rows(intI)

                Sub前残データ_Set(ROW)
            Next
        End With

    End Sub
#End Region
#Region "伝票前日までの伝票データー取得処理"
    ''' <summary>
    ''' Runs the slip query the same way with fetch flag C_RBN1_2, reading slip data up to the
    ''' closing date with KUBN 20 rows included and detail columns 2, 3, 4, 6 and 15.
    ''' </summary>
    Private Function Fnc買掛取得() As Boolean
        Dim blnRet As Boolean

        blnRet = True
        With gFrm買掛売掛明細

            .subPara_new()

            .gintDataTableNo = C_1
            .gintBaraType = C_基本  ' 基本　日付データーがない
            .gblnFrmDisp = False
            .gblnKAZanGetEDateIN = True


            .gParaヒント(7).strHinto = " /* +INDEX(sitzt_idx_1) */ "

            Call sub買掛売掛明細_共通項目作成()

            .gblnKAZanGetEDateIN = True
            .gblnKubn20_Out = True
            .gPara基本(2).intGroup = 0
            .gPara基本(3).intGroup = 1

            .gPara取得(C_RBN1_2).blnGetFlag = True

            .gPara明細(C_2).blnGetFlag = True

            .gPara明細(C_3).blnGetFlag = True
            .gPara明細(C_4).blnGetFlag = True

            .gPara明細(C_6).blnGetFlag = True

            .gPara明細(C_15).blnGetFlag = True

            .ShowDialog()

            If .gblnCancel = False Then
                mdecRec_Cnt = 1   ' 1以上なら何でももいい。

                sub伝票前日まで取得_1()      '請求単位消費税データー単位
            Else
                blnRet = False
            End If
        End With

        Return (blnRet)

    End Function
    ''' <summary>
    ''' Same loop as the carry-over step, feeding each row to Sub伝票前日までデータ_Set.
    ''' </summary>
    Private Sub sub伝票前日まで取得_1()
        Dim intI As Integer
        Dim intMax As Integer
        Dim ROW As DataRow

        intMax = gFrm買掛売掛明細.gudtOutTable_1.Rows.Count

        With gFrm買掛売掛明細

            If intMax = 0 Then
                Exit Sub
            End If

            For intI = 0 To intMax - 1

                ROW = .gudtOutTable_1.Rows(intI)

                Sub伝票前日までデータ_Set(ROW)
            Next
        End With

    End Sub
#End Region
    ''' <summary>
    ''' Shared error exit: shows a message, sets the result count to 0 so no review opens, and
    ''' clears the progress bar and message.
    ''' </summary>
    Private Sub subErr_Syori()

        MsgBox("エラーが発生しましたので、処理を中止してください。")
        mdecRec_Cnt = 0
        With gFrmプリント範囲
            .CntFP.mcntFPintPbar(C_1) = 0
            .CntFP.cntsubFP_Disp(6)
            .CntFP.mcntFPstrMsg = ""
            .CntFP.cntsubFP_Disp(5)
        End With

    End Sub
End Class
