''' <summary>Start, screen definition, a start that cannot go on, and F1 終了.</summary>
Public Class StartTests
    Inherits ProgramTest

    ''' <summary>
    ''' The screen definition file; each ProgramTest deletes it first, so every run starts from the
    ''' default definition.
    ''' </summary>
    Private ReadOnly mstrDefinition As String = AppPath & "/INI/MT0810A_買掛繰越.xml"

    <Fact>
    Public Sub Start_OpensTheRangeScreenWithTitleHeaderAndKeys()
        Dim strText As String = "", strHead() As String = Nothing, blnKey() As Boolean = Nothing, strKey() As String = Nothing
        RunProgram(New Script().OnRange(
            Sub(f)
                strText = f.Text
                ' Cloned so the values asserted after the run are the ones shown on the range
                ' screen.
                strHead = CType(f.CntHP.mcntHP_NAME.Clone(), String())
                blnKey = CType(f.CntFP.mcntFPintF_FUNC.Clone(), Boolean())
                strKey = CType(f.CntFP.mcntFPstrB_NAME.Clone(), String())
                Press(f, Keys.F1)
            End Sub))
        Assert.Equal("MT0810A買掛繰越(締日処理)", strText)
        ' Entry 2 holds the version, checked apart by its prefix; entries past 8 are not compared.
        Assert.Equal({"買掛繰越(締日処理)", "本店", "店舗番号:", "1", "端末番号:", "1", "担当者:", "00007"}, strHead.Where(Function(s, i) i <> 2 And i <= 8))
        Assert.StartsWith("Ver ", strHead(2))
        Assert.Equal({"終了", "中止", "抽出", "担当者", "設定", "繰越取消"}, {1, 3, 12, 13, 17, 21}.Select(Function(i) strKey(i)))
        ' Exactly keys 1, 3, 12, 13, 17 and 21 are enabled; 13 is Shift+F1 and 17 Shift+F5 as the
        ' range screen tests use them.
        Assert.Equal({1, 3, 12, 13, 17, 21}, Enumerable.Range(1, 24).Where(Function(i) blnKey(i)))
    End Sub

    <Fact>
    Public Sub ScreenDefinition_IsWrittenWhenMissingAndReadWhenPresent()
        Dim strLabel As String = ""
        File.Delete(mstrDefinition)
        RunProgram(New Script().OnRange(Sub(f) Press(f, Keys.F1)))
        Dim strXml As String = File.ReadAllText(mstrDefinition, Text.Encoding.GetEncoding("Shift_JIS"))
        Assert.Contains("店舗コード*:", strXml)

        ' Rewriting a label in the saved definition must show up on the next start, with the
        ' label's padding space kept.
        File.WriteAllText(mstrDefinition, strXml.Replace("店舗コード*:", "店コード*:"), Text.Encoding.GetEncoding("Shift_JIS"))
        RunProgram(New Script().OnRange(
            Sub(f)
                strLabel = f.lbl店舗.Text
                Press(f, Keys.F1)
            End Sub))
        File.Delete(mstrDefinition)
        Assert.Equal("店コード*: ", strLabel)
    End Sub

    <Fact>
    Public Sub ScreenDefinition_Unreadable_ShowsMessage90AndCloses()
        ' Truncated XML; the script only answers the message box, since the program is expected to
        ' end without showing the range screen.
        File.WriteAllText(mstrDefinition, "<XmlData><Xml名称>")
        Try
            RunProgram(New Script().Answer())
        Finally
            File.Delete(mstrDefinition)
        End Try
        Assert.Equal({"画面定義ファイルが読み込めませんでした。"}, Messages)
    End Sub

    <Fact>
    Public Sub Start_WithoutDatabaseOrSettings_SaysSoAndEnds()
        WriteSettings(strPort:="1")
        ' These starts end the program itself, so they run in a child process whose printed
        ' message boxes are searched; port 1 leaves the database unreachable.
        Assert.Contains("MSG データベースに接続できませんでした。強制終了いたします。", RunChild())
        File.Delete(AppPath & "/INI/初期設定.xml")
        ' ProgramTest writes the settings again before each test, so deleting them here affects
        ' only this run.
        Assert.Contains("MSG プログラム開始できませんでした。強制終了いたします。", RunChild())
    End Sub

    <Fact>
    Public Sub F1_EndsAndWritesTheSettingsBackAndClosesTheConnection()
        Dim ini As clsCommDB.clsCommDB = Nothing
        RunProgram(New Script().OnRange(
            Sub(f)
                ini = gobjCommDB
                ' These values set during the run must be written back to the settings, the staff
                ' number zero-padded to five digits.
                gintIni担当Level = 5
                gstrIniCSV_WRITE_PATHLast = "/tmp/csv"
                f.glngIni担当者 = 42
                Press(f, Keys.F1)
            End Sub))
        Dim strIni As String = File.ReadAllText(AppPath & "/INI/初期設定.xml", Text.Encoding.GetEncoding("Shift_JIS"))
        Assert.Contains("<Xml担当者>00042</Xml担当者>", strIni)
        Assert.Contains("<Xml担当Level>5</Xml担当Level>", strIni)
        Assert.Contains("<XmlCSV_WRITE_PATHLast>/tmp/csv</XmlCSV_WRITE_PATHLast>", strIni)
        Assert.Equal(ConnectionState.Closed, ini.mcnnMate.State)
    End Sub

End Class
