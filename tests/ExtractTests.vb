Imports Range = Frmプリント範囲.mFrmプリント範囲

''' <summary>F12 抽出, the target suppliers, their balances and the review screen.</summary>
Public Class ExtractTests
    Inherits ProgramTest

    <Fact>
    Public Sub F12_ShowsEachTargetSuppliersBalanceOnTheReviewScreen_AndF1GoesBackWritingNothing()
        ' Suppliers 100 to 300 close on the 15th; 400 closes on the 20th and so gets no row, while
        ' 300, with no slips, still gets a row of zeros.
        Supplier(100, "山田商事", 0, 0, 15, 115)
        Supplier(200, "鈴木物産", 1, 0, 15, 115)
        Supplier(300, "佐藤商店", 0, 0, 15, 115)
        Supplier(400, "田中産業", 0, 0, 20, 115)
        Carried(1, 100, 20261015, 100000)
        Slip(1, 1, 100, 20261020, 50000)
        Slip(2, 1, 100, 20261101, 30000)
        Slip(1, 2, 100, 20261105, 5000)
        Slip(1, 3, 100, 20261110, 80000)
        Slip(1, 1, 200, 20261101, 10000, 1000)
        Dim grid1() As String = Nothing, grid2() As String = Nothing, strHead As String = ""
        RunProgram(New Script().OnRange(Sub(f) Extract(f, "2026/11", "15")).On(Of Frm買掛繰越)(
            Sub(r)
                grid1 = Grid(r)
                ' The review screen's range boxes are expected to carry the full store and
                ' supplier ranges and the closing date built from 2026/11 and day 15.
                strHead = String.Join(" ", {"txt店舗From", "txt店舗To", "txt締日", "txt基準日", "txt仕入From", "txt仕入To"}.Select(Function(n) r.Controls.Find(n, True)(0).Text))
                Press(r, Keys.F1)
            End Sub).OnRange(Sub(f) Press(f, Keys.F12)).On(Of Frm買掛繰越)(
            Sub(r)
                grid2 = Grid(r)
                r.CntFP.Controls.OfType(Of Button).First(Function(b) b.Text.EndsWith("戻る")).PerformClick()
            End Sub).OnRange(Sub(f) Press(f, Keys.F1)))
        ' Supplier 100: purchases 50,000 + 30,000 less the 5,000 return make 75,000, tax 10 % of
        ' that is 7,500, and 100,000 + 75,000 + 7,500 − 80,000 paid gives 102,500; supplier 200
        ' keeps its slip's own 1,000 tax.
        Assert.Equal({"100 山田商事 100,000 75,000 0 80,000 7,500 102,500",
                      "200 鈴木物産 0 10,000 1,000 0 0 11,000",
                      "300 佐藤商店 0 0 0 0 0 0"}, grid1)
        Assert.Equal(grid1, grid2)
        Assert.Equal("0 99999 15 2026/11/15 0 999999", strHead)
        ' Going back must write no KUBN 0 or 20 rows after the last carry-forward and no HARAI
        ' rows.
        Assert.Equal(0, Query("SELECT * FROM SITZT WHERE KUBN IN (0, 20) AND S_DATE > 20261015").Rows.Count + Query("SELECT * FROM HARAI").Rows.Count)
    End Sub

    <Fact>
    Public Sub F12_WithNoTargetSupplier_SaysSoAndLogsIt()
        Supplier(100, "山田商事", 0, 0, 15, 115)
        File.Delete(AppPath & "/LOG/MT0810A.log")
        RunProgram(New Script().OnRange(
            Sub(f)
                ' No supplier lies in 500 to 600, and in the next step none closes on the 10th, so
                ' both extractions must end in the same message with no review screen.
                f.chk1_1.Checked = True
                Enter(f.txt仕入先From, "500")
                Enter(f.txt仕入先To, "600")
                Press(f, Keys.F12)
            End Sub).Answer().OnRange(
            Sub(f)
                f.chk1_1.Checked = False
                Extract(f, "2026/11", "10")
            End Sub).Answer().OnRange(Sub(f) Press(f, Keys.F1)))
        Assert.Equal({"対象仕入先はありませんでした。", "対象仕入先はありませんでした。"}, Messages)
        Assert.Matches("^\d{4}/\d\d/\d\d \d\d:\d\d:\d\d MT0810A, 対象仕入先はありませんでした。\r?$", File.ReadAllLines(AppPath & "/LOG/MT0810A.log").Single())
    End Sub

    <Fact>
    Public Sub F12_WhenTheWorkRowsOrTheQueryFail_SaysThereIsNoDataAndOpensNoReview()
        Supplier(100, "山田商事", 1, 0, 15, 115)
        Supplier(200, "鈴木物産", 1, 0, 20, 115)
        ' The database refuses the work row of supplier 200, and the payables query cannot read SITZT.
        Sql("ALTER TABLE KAURKAN ADD CONSTRAINT REFUSE CHECK (SIIRE <> 200)", "ALTER TABLE SITZT RENAME KIN TO KIN_")
        ' The finally block restores the schema, which would otherwise outlive this run in the
        ' shared test database.
        Try
            ' Day 20 targets only supplier 200, whose work row is refused, giving an error box
            ' then a no-data box; day 15 targets only 100, whose query fails, giving one more
            ' no-data box.
            RunProgram(New Script().OnRange(Sub(f) Extract(f, "2026/11", "20")).Answer().Answer() _
                .OnRange(Sub(f) Extract(f, "2026/11", "15")).Answer().OnRange(Sub(f) Press(f, Keys.F1)))
        Finally
            Sql("ALTER TABLE KAURKAN DROP CONSTRAINT REFUSE", "ALTER TABLE SITZT RENAME KIN_ TO KIN")
        End Try
        Assert.Equal({"エラーが発生しましたので、処理を中止してください。", "印刷対象データはありませんでした。デ－タチェックを行ってください。",
                      "印刷対象データはありませんでした。デ－タチェックを行ってください。"}, Messages)
    End Sub

    <Fact>
    Public Sub Targets_AreTheSuppliersClosingThatDay_WithTheirPaymentDates()
        ' After the tax pair come closing day and site pairs; the expected dates read a site's
        ' hundreds as months ahead and its last two digits as the day, 0 as the closing date
        ' itself and 99 as month end.
        Supplier(100, "A", 1, 0, 15, 202)
        Supplier(200, "B", 1, 0, 10, 100, 15, 131)
        Supplier(300, "C", 1, 0, 15, 0)
        Supplier(400, "D", 1, 0, 10, 115)
        Supplier(500, "E", 1, 0, 99, 199)
        Supplier(600, "F", 1, 0, 15, 129)
        Dim dates As New List(Of String)
        RunProgram(New Script().OnRange(Sub(f) Extract(f, "2026/12", "15")).On(Of Frm買掛繰越)(
            Sub(r)
                dates.AddRange(gSiire_Item.Take(gSiire_Max).Select(Function(s) s.intSiire & ":" & s.intHaraiDate))
                Press(r, Keys.F1)
            End Sub).OnRange(Sub(f) Extract(f, "2027/01", "99")).On(Of Frm買掛繰越)(
            Sub(r)
                dates.AddRange(gSiire_Item.Take(gSiire_Max).Select(Function(s) s.intSiire & ":" & s.intHaraiDate))
                Press(r, Keys.F1)
            End Sub).OnRange(Sub(f) Press(f, Keys.F1)))
        Assert.Equal({"100:20270202", "200:20270131", "300:20261215", "600:20270129", "500:20270228"}, dates)
    End Sub

    <Fact>
    Public Sub InvoiceTax_TakesTheRateOfTheClosingDateAndTheSuppliersRounding()
        ' Moves the switch to the 10 % rate to 2026/11/15, so the October closing takes 8 % and
        ' the November one 10 %.
        Sql("UPDATE TAXMF SET ZDATE = 20261115")
        Supplier(100, "cut", 0, 0, 15, 115)
        Supplier(200, "round", 0, 1, 15, 115)
        Supplier(300, "up", 0, 2, 15, 115)
        For intSiire As Integer = 100 To 300 Step 100
            Slip(1, 1, intSiire, 20261001, 12345)
            Slip(1, 1, intSiire, 20261101, 12336)
        Next
        Dim taxes As New List(Of String)
        Dim addTax As Action(Of Frm買掛繰越) = Sub(r)
                                                  taxes.Add(String.Join(" ", Grid(r).Select(Function(l) l.Split(" "c)(6))))
                                                  Press(r, Keys.F1)
                                              End Sub
        RunProgram(New Script().OnRange(Sub(f) Extract(f, "2026/10", "15")).On(Of Frm買掛繰越)(addTax) _
            .OnRange(Sub(f) Extract(f, "2026/11", "15")).On(Of Frm買掛繰越)(addTax).OnRange(Sub(f) Press(f, Keys.F1)))
        ' With no carry-forward, November takes both slips: 8 % of 12,345 is 987.6, giving 987,
        ' 988, 988 by cut, round and up; 10 % of 24,681 is 2,468.1, giving 2,468, 2,468, 2,469.
        Assert.Equal({"987 988 988", "2,468 2,468 2,469"}, taxes)
    End Sub

    <Fact>
    Public Sub Balance_CarriesOnlyTheLatestCarryForwardAndCountsTheClosingDayItself()
        Supplier(100, "山田商事", 1, 0, 15, 115)
        Carried(1, 100, 20260915, 50000)
        Carried(1, 100, 20261015, 70000)
        Carried(2, 100, 20261015, 0)
        Carried(1, 100, 20261115, 99999)
        Slip(1, 1, 100, 20261010, 1000)
        Slip(1, 1, 100, 20261015, 2000)
        Slip(1, 1, 100, 20261115, 3000)
        Slip(1, 1, 100, 20261116, 4000)
        Dim rows() As String = Nothing
        RunProgram(New Script().OnRange(Sub(f) Extract(f, "2026/11", "15")).On(Of Frm買掛繰越)(
            Sub(r)
                rows = Grid(r)
                Press(r, Keys.F1)
            End Sub).OnRange(Sub(f) Press(f, Keys.F1)))
        ' Only the 2026/10/15 carry-forward counts (70,000 plus store 2's 0), not the one on the
        ' closing day; of the slips only the 3,000 dated after it up to and including 2026/11/15
        ' does.
        Assert.Equal({"100 山田商事 70,000 3,000 0 0 0 73,000"}, rows)
    End Sub

End Class
