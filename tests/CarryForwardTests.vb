''' <summary>The carry-forward run from the review screen, its cancel, and the log.</summary>
Public Class CarryForwardTests
    Inherits ProgramTest

    Private ReadOnly mstrLog As String = AppPath & "/LOG/MT0810A.log"

    Public Sub New()
        ' Deleting the log first means the line counts and the Last() checks below see only what
        ' the test's own runs wrote.
        File.Delete(mstrLog)
        Supplier(100, "山田商事", 0, 0, 15, 115)
        Supplier(200, "鈴木物産", 1, 0, 15, 115)
        Carried(1, 100, 20261015, 100000)
        Carried(2, 100, 20261015, 0)
        Slip(1, 1, 100, 20261020, 50000)
        Slip(2, 1, 100, 20261101, 30000)
        Slip(1, 2, 100, 20261105, 5000)
        Slip(1, 3, 100, 20261110, 80000)
        Slip(1, 1, 200, 20261101, 1000, 100)
        Slip(1, 3, 200, 20261110, 5000)
    End Sub

    Private Function Written() As String()
        ' Every value goes through CDec and "0" so that rows compare as plain strings. The SITZT
        ' rows come first, ordered by supplier, KUBN and store, followed by the HARAI rows, each
        ' prefixed with "HARAI".
        Return Query("SELECT TENPO, KUBN, SIIRE, ZAN, TAXKIN FROM SITZT WHERE KUBN IN (0, 20) AND S_DATE = 20261115 ORDER BY SIIRE, KUBN, TENPO").Rows.Cast(Of DataRow) _
            .Select(Function(r) String.Join(" ", r.ItemArray.Select(Function(v) CDec(v).ToString("0")))) _
            .Concat(Query("SELECT SIIRE, SDATE, HDATE, TENPO, ZENZAN, SDKEI, TAX, HARAI, ADDTAX, ZAN FROM HARAI ORDER BY SIIRE").Rows.Cast(Of DataRow) _
            .Select(Function(r) "HARAI " & String.Join(" ", r.ItemArray.Select(Function(v) CDec(v).ToString("0"))))).ToArray()
    End Function

    <Fact>
    Public Sub Run_WritesTheCarryForwardAndSchedules_ThenNextMonthStartsFromIt_AndARerunReplaces()
        Dim first() As String = Nothing, nextMonth() As String = Nothing
        RunProgram(New Script().OnRange(Sub(f) Extract(f, "2026/11", "15")).On(Of Frm買掛繰越)(Sub(r) Press(r, Keys.F12)).Answer() _
            .OnRange(
                Sub(f)
                    first = Written()
                    Extract(f, "2026/12", "15")
                End Sub).On(Of Frm買掛繰越)(
                Sub(r)
                    nextMonth = Grid(r)
                    Press(r, Keys.F1)
                End Sub) _
            .OnRange(Sub(f) Extract(f, "2026/11", "15")).On(Of Frm買掛繰越)(Sub(r) Press(r, Keys.F12)).Answer() _
            .OnRange(Sub(f) Press(f, Keys.F1)))
        ' For supplier 100 the HARAI row reads 100000 brought forward, plus 75000 net purchases
        ' (50000 + 30000 − 5000), plus 7500 tax, minus 80000 paid, which gives 102500. Supplier
        ' 200 gives 0 + 1000 + 100 − 5000 = −3900. Only supplier 100 gets a KUBN 20 row, and it
        ' holds the 7500 in TAXKIN.
        Assert.Equal({"1 0 100 102500 0", "2 0 100 0 0", "1 20 100 0 7500", "1 0 200 -3900 0", "2 0 200 0 0",
                      "HARAI 100 20261115 20261215 1 100000 75000 0 80000 7500 102500"}, first)
        ' The December screen opens from the November balances. It shows zeros in between because
        ' every slip in the constructor is dated on or before 2026/11/10.
        Assert.Equal({"100 山田商事 102,500 0 0 0 0 102,500", "200 鈴木物産 -3,900 0 0 0 0 -3,900"}, nextMonth)
        ' The second November run leaves exactly the rows the first run wrote, so a rerun replaces
        ' them rather than adding to them.
        Assert.Equal(first, Written())
        Assert.Equal({"買掛繰越は正常終了しました。", "買掛繰越は正常終了しました。"}, Messages)
        Dim lines() As String = File.ReadAllLines(mstrLog)
        ' There are two runs and two log lines. The December pass closes its screen with F1 and
        ' writes nothing to the log.
        Assert.Equal(2, lines.Length)
        Assert.Matches("^\d{4}/\d\d/\d\d \d\d:\d\d:\d\d MT0810A, 買掛繰越実行 ,店舗範囲 : 0 ～ 99999 ,対象締日 : 15 ,締日 : 2026/11/15 ,仕入先範囲 : 0 ～ 999999 ,担当者 : 7\r?$", lines(0))
    End Sub

    <Fact>
    Public Sub Schedule_TakesTheBalanceAlreadyDueOnItsPaymentDate()
        Supplier(300, "佐藤商店", 1, 0, 10, 115, 20, 115)
        Slip(1, 1, 300, 20261105, 2000)
        Slip(1, 1, 300, 20261115, 3000)
        RunProgram(New Script().OnRange(Sub(f) Extract(f, "2026/11", "10")).On(Of Frm買掛繰越)(Sub(r) Press(r, Keys.F12)).Answer() _
            .OnRange(Sub(f) Extract(f, "2026/11", "20")).On(Of Frm買掛繰越)(Sub(r) Press(r, Keys.F12)).Answer() _
            .OnRange(Sub(f) Press(f, Keys.F1)))
        ' Both closings, on the 10th and the 20th, fall due on 2026/12/15. The second row shows
        ' the 2000 of the first closing as ZENHARAI and adds the 3000 slip to reach a ZAN of 5000.
        Assert.Equal({"20261110 20261215 0 2000", "20261120 20261215 2000 5000"},
                     Query("SELECT SDATE, HDATE, ZENHARAI, ZAN FROM HARAI WHERE SIIRE = 300 ORDER BY SDATE").Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray.Select(Function(v) CDec(v).ToString("0")))))
    End Sub

    <Fact>
    Public Sub RunAndCancel_ThatFail_ChangeNothingAndLeaveTheNextStepWorking()
        Dim failed() As String = Nothing, back() As String = Nothing
        ' The database refuses to delete payment schedules.
        Sql("CREATE RULE REFUSE AS ON DELETE TO HARAI DO INSTEAD SELECT 1 / 0")
        ' The rule is dropped in Finally so that the refusal cannot outlive this test, even when
        ' an assertion or the run throws.
        Try
            RunProgram(New Script().OnRange(Sub(f) Extract(f, "2026/11", "15")).On(Of Frm買掛繰越)(Sub(r) Press(r, Keys.F12)).Answer() _
                .OnRange(
                    Sub(f)
                        failed = Written()
                        ' Shift+F9 is the cancel, confirmed with Yes below. It runs after a failed
                        ' run that left nothing to undo.
                        Press(f, Keys.F9 Or Keys.Shift)
                    End Sub).Answer(DialogResult.Yes) _
                .OnRange(Sub(f) Press(f, Keys.F12)).On(Of Frm買掛繰越)(
                    Sub(r)
                        back = Grid(r)
                        Press(r, Keys.F1)
                    End Sub).OnRange(Sub(f) Press(f, Keys.F1)))
        Finally
            Sql("DROP RULE REFUSE ON HARAI")
        End Try
        ' An empty result means the failed run left no SITZT carry-forward rows and no HARAI rows
        ' behind.
        Assert.Empty(failed)
        ' These are the figures before any carry-forward: 100000 + 75000 + 7500 − 80000 = 102500,
        ' and 0 + 1000 + 100 − 5000 = −3900. The query still works after the failure.
        Assert.Equal({"100 山田商事 100,000 75,000 0 80,000 7,500 102,500", "200 鈴木物産 0 1,000 100 5,000 0 -3,900"}, back)
        Assert.Equal({"買掛繰越は失敗しました。", "上記条件以降の「買掛繰越」を取消していいですか。？？？"}, Messages)
    End Sub

    <Fact>
    Public Sub Cancel_AsksFirst_ThenDeletesWhatTheRunWroteAndLeavesTheSlips()
        Dim afterNo() As String = Nothing, afterYes() As String = Nothing, boxes As String = "", back() As String = Nothing
        RunProgram(New Script().OnRange(
                Sub(f)
                    Enter(f.txt店舗From, "1")
                    Enter(f.txt店舗To, "2")
                    Extract(f, "2026/11", "15")
                End Sub).On(Of Frm買掛繰越)(Sub(r) Press(r, Keys.F12)).Answer() _
            .OnRange(Sub(f) Press(f, Keys.F9 Or Keys.Shift)).Answer(DialogResult.No) _
            .OnRange(
                Sub(f)
                    afterNo = Written()
                    Press(f, Keys.F9 Or Keys.Shift)
                End Sub).Answer(DialogResult.Yes) _
            .OnRange(
                Sub(f)
                    afterYes = Written()
                    boxes = String.Join(" ", f.txt店舗From.Text, f.lbl店舗NmFrom.Text, f.txt店舗To.Text, f.lbl店舗NmTo.Text)
                    Press(f, Keys.F12)
                End Sub).On(Of Frm買掛繰越)(
                Sub(r)
                    back = Grid(r)
                    Press(r, Keys.F1)
                End Sub).OnRange(Sub(f) Press(f, Keys.F1)))
        ' Six lines are the five SITZT rows plus the one HARAI row of a successful run, so
        ' answering No deleted nothing.
        Assert.Equal(6, afterNo.Length)
        Assert.Empty(afterYes)
        ' The store range entered before the run, with its names, is still in the boxes after the
        ' cancel.
        Assert.Equal("1 本店 2 駅前店", boxes)
        Assert.Equal({"100 山田商事 100,000 75,000 0 80,000 7,500 102,500", "200 鈴木物産 0 1,000 100 5,000 0 -3,900"}, back)
        ' Eight is the number of Carried and Slip calls in the constructor. The cancel removes
        ' only what the run wrote.
        Assert.Equal(8, Query("SELECT * FROM SITZT").Rows.Count)
        Assert.Equal({"買掛繰越は正常終了しました。", "上記条件以降の「買掛繰越」を取消していいですか。？？？", "上記条件以降の「買掛繰越」を取消していいですか。？？？"}, Messages)
        Assert.Matches("MT0810A, 買掛繰越取消処理 ,店舗範囲 : 0 ～ 99999 ,対象締日 : 15 ,締日以降 : 2026/11/15 ,仕入先範囲 : 0 ～ 999999 ,担当者 : 7\r?$", File.ReadAllLines(mstrLog).Last())
    End Sub

End Class
