Imports System.Reflection
Imports Npgsql

''' <summary>
''' Starts the program as its Sub Main does, with the settings pointing at the test database, and
''' plays a script of steps on the screens while it runs: each step waits for its condition, then acts.
''' </summary>
Public Module Harness

    Public ReadOnly AppPath As String = Path.GetDirectoryName(GetType(Harness).Assembly.Location)
    Public ReadOnly Port As String = If(Environment.GetEnvironmentVariable("PGPORT"), "54329")
    Public ReadOnly ConnStr As String = "Host=127.0.0.1;Port=" & Port & ";Database=mt0810a;Username=postgres"
    ''' <summary>The texts of the message boxes the script answered, in order.</summary>
    Public Messages As New List(Of String)

    ''' <summary>Runs the program as a child process that answers every message box with OK and prints it.</summary>
    Public Function Main() As Integer
        Dim script As New Script
        script.AnswerAlways()
        mFrmMT0810A.Main()
        Return 0
    End Function

    Public Sub Sql(ByVal ParamArray statements() As String)
        Using cnn As New NpgsqlConnection(ConnStr)
            cnn.Open()
            For Each s As String In statements
                Using cmd As New NpgsqlCommand(s, cnn)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    Public Function Query(ByVal strSQL As String) As DataTable
        Dim dtb As New DataTable
        Using cnn As New NpgsqlConnection(ConnStr)
            cnn.Open()
            Using cmd As New NpgsqlCommand(strSQL, cnn), rdr As NpgsqlDataReader = cmd.ExecuteReader()
                dtb.Load(rdr)
            End Using
        End Using
        Return dtb
    End Function

    ''' <summary>Empties the tables and puts back the company's masters: stores 1 and 2, system, tax 8 % then 10 % from 2019/10/01.</summary>
    Public Sub ResetDb(Optional ByVal intStoreMode As Integer = 2)
        Sql("TRUNCATE TENPO, SIIRE, SYSTM, SNAME, TAXMF, SITZT, HARAI, KAURKAN",
            "INSERT INTO TENPO VALUES (1, 1, '本店'), (1, 2, '駅前店')",
            "INSERT INTO SYSTM VALUES (1, 4, 99)",
            "INSERT INTO SNAME VALUES (1, 999, 248, " & intStoreMode & ")",
            "INSERT INTO TAXMF VALUES (1, 1, 20191001, 8, 10)")
    End Sub

    ''' <summary>Writes the settings file the program reads at start.</summary>
    Public Sub WriteSettings(Optional ByVal strPort As String = Nothing, Optional ByVal strStore As String = "99999")
        Dim ini As New clsCommDB.XmlInit With {
            .Xml会社 = "1", .Xml店舗 = "1", .Xml名称 = "本店", .Xml端末 = "1", .Xml端末名称 = "事務所", .Xml担当者 = "00007",
            .Xml複数起動 = "0", .Xmlオラクル = "Host=127.0.0.1;Port=" & If(strPort, Port) & ";Database=mt0810a;Username=postgres",
            .XmlCSV_READ_PATH = "", .XmlCSV_READ_PATHLast = "", .XmlCSV_READ_Last = "0", .XmlCSV_WRITE_PATH = "",
            .XmlCSV_WRITE_PATHLast = "", .XmlCSV_WRITE_Last = "0", .XmlEXCEL_PATH = "", .XmlPDF_PATH = "",
            .XmlLOG_PATH = "LOG", .XmlLOG = "MT0810A.log", .Xml端末Level = "1", .Xml担当Level = "3", .XmlメンテMode = "0",
            .Xml実行チェック = "False", .XmlSuperPassWord = "1234", .XmlPrintNo = "1", .Xml検索 = "0",
            .Xml処理店舗 = strStore, .Xmlプリンター = "", .Xml週開始曜日 = "0"}
        Directory.CreateDirectory(AppPath & "/INI")
        Using wri As New StreamWriter(AppPath & "/INI/初期設定.xml", False, System.Text.Encoding.GetEncoding("Shift_JIS"))
            Dim ser As New Xml.Serialization.XmlSerializer(GetType(clsCommDB.XmlInit))
            ser.Serialize(wri, ini)
        End Using
    End Sub

    ''' <summary>Runs the program in this process until it ends, playing the script.</summary>
    Public Sub RunProgram(ByVal script As Script)
        gobjCommDB = New clsCommDB.clsCommDB
        gobjTenpo = New clsMaster.clsTenpo
        gobjBumon = New clsMaster.clsBumon
        gobjSiire = New clsMaster.clsSiire
        gobjSyohn = New clsMaster.clsSyohn
        gobjSname = New clsMaster.clsSname
        gobjTaxMF = New clsMaster.clsTaxMF
        gobjSystm = New clsMaster.clsSystm
        gobjSITZ = New clsKaikake.clsSITZ
        gobjHARAI = New clsKaikake.clsHARAI
        gobjPassWord = New FrmPassWord.FrmPassWord
        gFrmMs_Get = New clsMaster.mFrmMs_Get
        gFrm買掛売掛明細 = New Frm買掛売掛明細.mFrm買掛売掛明細
        gFrmプリント範囲 = New Frmプリント範囲.mFrmプリント範囲
        gFrm買掛繰越 = New Frm買掛繰越
        mcnnMate = New NpgsqlConnection
        gdtbMain = New DataTable
        Messages.Clear()
        Console.WriteLine("RUN " & New Diagnostics.StackTrace().GetFrame(1).GetMethod().Name)
        script.Start()
        mFrmMT0810A.Main()
        script.Finish()
    End Sub

    ''' <summary>Raises a key on a form as the keyboard does: its KeyDown handlers run.</summary>
    Public Sub Press(ByVal frm As Control, ByVal keyData As Keys)
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, New Object() {New KeyEventArgs(keyData)})
    End Sub

    ''' <summary>The open message box, if any (Mono's own form class).</summary>
    Public Function MsgBoxForm() As Form
        Return Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
    End Function

End Module

''' <summary>The program run as a child process (for the starts that end it with End): its printed message boxes and exit.</summary>
Public Module Child

    Public Function RunChild() As String
        Dim psi As New Diagnostics.ProcessStartInfo("mono", """" & GetType(Child).Assembly.Location & """") With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .WorkingDirectory = AppPath}
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Using p As Diagnostics.Process = Diagnostics.Process.Start(psi)
            Dim output As Threading.Tasks.Task(Of String) = p.StandardOutput.ReadToEndAsync()
            If Not p.WaitForExit(60000) Then p.Kill()
            Assert.True(p.HasExited AndAlso p.ExitCode = 0, "the program did not end by itself")
            Return output.Result
        End Using
    End Function

End Module

Public Module Screens

    ''' <summary>Types a value into a box and confirms it with Enter, as a user does.</summary>
    Public Sub Enter(ByVal txt As TextBox, ByVal strValue As String)
        txt.FindForm().ActiveControl = txt
        txt.Text = strValue
        Press(txt, Keys.Enter)
    End Sub

    ''' <summary>Answers the password (or staff number) dialog.</summary>
    Public Sub AnswerNumber(ByVal frm As FrmPassWord.FrmPassWord, ByVal strValue As String)
        frm.Controls.OfType(Of TextBox).First().Text = strValue
        frm.DialogResult = DialogResult.OK
    End Sub

End Module

''' <summary>Test data: suppliers, slips and carry-forward rows of company 1.</summary>
Public Module Data

    ''' <summary>A supplier with closing days and sites (pairs: day, site) and its tax kind and rounding.</summary>
    Public Sub Supplier(ByVal intCD As Integer, ByVal strName As String, ByVal intTaxKubn As Integer, ByVal intTaxComp As Integer, ByVal ParamArray intDaySite() As Integer)
        Dim strCols As String = "", strVals As String = ""
        For i As Integer = 0 To intDaySite.Length \ 2 - 1
            strCols &= ", SIME" & (i + 1) & ", SITE" & (i + 1)
            strVals &= ", " & intDaySite(2 * i) & ", " & intDaySite(2 * i + 1)
        Next
        Sql("INSERT INTO SIIRE (KAISYA, CD, NAME, TAXKUBN, TAXCOMP" & strCols & ") VALUES (1, " & intCD & ", '" & strName & "', " & intTaxKubn & ", " & intTaxComp & strVals & ")")
    End Sub

    ''' <summary>A slip: KUBN 1 purchase, 2 return, 3 payment.</summary>
    Public Sub Slip(ByVal intStore As Integer, ByVal intKubn As Integer, ByVal intSiire As Integer, ByVal intDate As Integer, ByVal decKin As Decimal, Optional ByVal decTax As Decimal = 0)
        Sql(String.Format("INSERT INTO SITZT (KAISYA, S_DATE, TENPO, KUBN, SIIRE, DDATE, KIN, TAX) VALUES (1, {3}, {0}, {1}, {2}, {3}, {4}, {5})", intStore, intKubn, intSiire, intDate, decKin, decTax))
    End Sub

    ''' <summary>A balance carried forward (KUBN 0) at a closing date.</summary>
    Public Sub Carried(ByVal intStore As Integer, ByVal intSiire As Integer, ByVal intDate As Integer, ByVal decZan As Decimal)
        Sql(String.Format("INSERT INTO SITZT (KAISYA, S_DATE, TENPO, KUBN, SIIRE, DDATE, ZAN) VALUES (1, {2}, {0}, 0, {1}, {2}, {3})", intStore, intSiire, intDate, decZan))
    End Sub

    ''' <summary>The review screen's grid, a line a row: supplier, name, then the amounts.</summary>
    Public Function Grid(ByVal frm As Frm買掛繰越) As String()
        Dim dgv As DataGridView = frm.Controls.OfType(Of DataGridView).First()
        Return dgv.Rows.Cast(Of DataGridViewRow).Select(
            Function(r) String.Join(" ", r.Cells.Cast(Of DataGridViewCell).Where(Function(c) c.Visible).Select(Function(c) Convert.ToString(c.FormattedValue)))).ToArray()
    End Function

    ''' <summary>Sets the base month and closing day on the range screen and presses F12 抽出.</summary>
    Public Sub Extract(ByVal f As Frmプリント範囲.mFrmプリント範囲, ByVal strMonth As String, ByVal strDay As String)
        Enter(f.txt年月From, strMonth)
        Enter(f.txtレポートFrom, strDay)
        Press(f, Keys.F12)
    End Sub

End Module

''' <summary>Each test starts from the settings, the masters and the default screen definition.</summary>
Public MustInherit Class ProgramTest
    Protected Sub New()
        WriteSettings()
        ResetDb()
        File.Delete(AppPath & "/INI/MT0810A_買掛繰越.xml")
    End Sub
End Class
