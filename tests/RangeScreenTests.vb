Imports Range = Frmプリント範囲.mFrmプリント範囲

''' <summary>The range entry screen as mFrmMT0810A configures it and handles its events.</summary>
Public Class RangeScreenTests
    Inherits ProgramTest

    ''' <summary>
    ''' Today's day, or 99 from the 29th on, mirrors the closing-day default the range screen is
    ''' expected to show, so the assertions hold on any date.
    ''' </summary>
    Private ReadOnly mintDay As Integer = If(Now.Day > 28, 99, Now.Day)

    <Fact>
    Public Sub Layout_PlacesTheItemsInUseWithTheirDefaults()
        Dim strMonth As String = Format(Now, "yyyy/MM")
        ' 99 stands for month end, so the expected closing date uses the month's last day.
        Dim strDate As String = Format(If(mintDay = 99, Date.DaysInMonth(Now.Year, Now.Month), mintDay), "00")
        RunProgram(New Script().OnRange(
            Sub(f)
                ' Label texts keep their trailing padding, so they are compared as they stand.
                Assert.Equal({"店舗コード*: ", "基準年月*:   ", "締め日付*:   ", "対象締日 :   ", "仕入先*:     "},
                             {f.lbl店舗.Text, f.Controls.OfType(Of Label).First(Function(l) l.Text.StartsWith("基準")).Text, f.lbl日付.Text, f.lblレポート.Text, f.lbl仕入先.Text})
                Assert.Equal(New Drawing.Point(220, 124), f.txt店舗From.Location)
                Assert.Equal(New Drawing.Point(220, 365), f.txt仕入先From.Location)
                Assert.True(f.txt店舗To.Visible And f.txt仕入先To.Visible And f.txt日付To.Visible And f.chk1_1.Visible)
                Assert.Equal({"0", "99999", strMonth, CStr(mintDay), strMonth & "/" & strDate, "0", "999999", "指定する  "},
                             {f.txt店舗From.Text, f.txt店舗To.Text, f.txt年月From.Text, f.txtレポートFrom.Text, f.txt日付To.Text, f.txt仕入先From.Text, f.txt仕入先To.Text, f.chk1_1.Text})
                Assert.Equal({5, 6, 2}, {f.txt店舗From.MaxLength, f.txt仕入先To.MaxLength, f.txtレポートFrom.MaxLength})
                ' The supplier boxes stay disabled until chk1_1 is checked.
                Assert.False(f.txt仕入先From.Enabled)
                ' ResetDb names store 2 駅前店, so entering 2 must fill that name beside the box.
                Enter(f.txt店舗From, "2")
                Assert.Equal("駅前店", f.lbl店舗NmFrom.Text)
                ' Focusing the To box must put its prompt in the footer message.
                f.txt店舗To.Focus()
                Assert.StartsWith("店舗を設定してください。", f.CntFP.mcntFPstrMsg)
                Press(f, Keys.F1)
            End Sub))
    End Sub

    <Fact>
    Public Sub ClosingDayAndBaseMonth_SetTheClosingDate()
        Dim strAfter30 As String = "", blnFocus As Boolean
        ' The day entered must differ from today's default, or the change would not show.
        Dim strDay As String = If(mintDay = 14, "15", "14")
        RunProgram(New Script().OnRange(
            Sub(f)
                Enter(f.txt年月From, "2024/02")
                ' Changing the month keeps the closing day: 99 gives 29 in leap 2024 and 28 in
                ' 2023 below.
                Assert.Equal("2024/02/" & If(mintDay = 99, "29", Format(mintDay, "00")), f.txt日付To.Text)
                f.chk1_1.Checked = True
                Enter(f.txtレポートFrom, strDay)
                Assert.Equal("2024/02/" & strDay, f.txt日付To.Text)
                ' Entering a closing day must uncheck the supplier range.
                Assert.False(f.chk1_1.Checked)
                Enter(f.txtレポートFrom, "99")
                Assert.Equal("2024/02/29", f.txt日付To.Text)
                Enter(f.txt年月From, "2023/02")
                Assert.Equal("2023/02/28", f.txt日付To.Text)
                ' 30 is outside 1–28 and 99: after the message box is answered, the date must stay
                ' 2023/02/28 and focus return to the day box.
                Enter(f.txtレポートFrom, "30")
            End Sub).Answer().OnRange(
            Sub(f)
                strAfter30 = f.txt日付To.Text
                blnFocus = f.ActiveControl Is f.txtレポートFrom
                Press(f, Keys.F1)
            End Sub))
        Assert.Equal({"締日は、１－２８＆９９(月末)で指定してください。"}, Messages)
        Assert.Equal("2023/02/28", strAfter30)
        Assert.True(blnFocus)
    End Sub

    <Fact>
    Public Sub SupplierCheck_EnablesTheSupplierRangeAndClearsItBack()
        RunProgram(New Script().OnRange(
            Sub(f)
                f.chk1_1.Checked = True
                Assert.True(f.txt仕入先From.Enabled And f.txt仕入先To.Enabled)
                Enter(f.txt仕入先From, "100")
                Enter(f.txt仕入先To, "200")
                ' Unchecking must put the full range 0–999999 back and disable both boxes.
                f.chk1_1.Checked = False
                Assert.Equal({"0", "999999"}, {f.txt仕入先From.Text, f.txt仕入先To.Text})
                Assert.False(f.txt仕入先From.Enabled Or f.txt仕入先To.Enabled)
                Press(f, Keys.F1)
            End Sub))
    End Sub

    <Fact>
    Public Sub StoreMode_LocksFixesOrFreesTheStoreBoxes()
        Dim seen As New List(Of String)
        For intMode As Integer = 0 To 2
            ' The last SNAME value is the store mode: 0 locks the boxes on the full range, 1 fixes
            ' both to 1, and 2 leaves them free with the store lists shown.
            ResetDb(intMode)
            RunProgram(New Script().OnRange(
                Sub(f)
                    seen.Add(String.Join(" ", f.txt店舗From.Text, f.txt店舗To.Text, f.txt店舗From.Enabled, f.cbo店舗From.Visible))
                    If f.cbo店舗To.Visible Then
                        ' Choosing the first entry of the To list must fill store 1 and its name.
                        f.cbo店舗To.SelectedIndex = 0
                        seen.Add(f.txt店舗To.Text & " " & f.lbl店舗NmTo.Text)
                    End If
                    Press(f, Keys.F1)
                End Sub))
        Next
        Assert.Equal({"0 99999 False False", "1 1 False False", "0 99999 True True", "1 本店"}, seen)
    End Sub

    <Fact>
    Public Sub Keys_F3ResetsShiftF1AsksTheStaffAndRefusedKeysDoNothing()
        Dim outs As New List(Of Integer)
        Dim strStaff As String = "", lngStaff As Long
        RunProgram(New Script().OnRange(
            Sub(f)
                ' The Out event is expected to fire once, with 1, over the whole run.
                AddHandler f.Frmプリント範囲_Out, Sub(e) outs.Add(e)
                Enter(f.txt店舗From, "2")
                Enter(f.txtレポートFrom, "10")
                Press(f, Keys.F3)
                Assert.Equal({"0", CStr(mintDay)}, {f.txt店舗From.Text, f.txtレポートFrom.Text})
                ' F6 is not among the keys in use, and Shift+F5 is pressed while mblnChk_Cancel is
                ' set; both are expected to do nothing.
                Press(f, Keys.F6)
                f.mblnChk_Cancel = True
                Press(f, Keys.F5 Or Keys.Shift)
                ' OnRange steps wait while mblnChk_Cancel is set, so it is cleared before Shift+F1
                ' asks for the staff number.
                f.mblnChk_Cancel = False
                Press(f, Keys.F1 Or Keys.Shift)
            End Sub).On(Of FrmPassWord.FrmPassWord)(Sub(p) AnswerNumber(p, "42")).OnRange(
            Sub(f)
                strStaff = f.CntHP.mcntHP_NAME(8)
                lngStaff = f.glngIni担当者
                f.CntFP.Controls.OfType(Of Button).First(Function(b) b.Text.EndsWith("終了")).PerformClick()
            End Sub))
        Assert.Equal({1}, outs)
        ' The staff number 42 must show zero-padded in the header and be kept as the number
        ' itself.
        Assert.Equal("00042", strStaff)
        Assert.Equal(42, lngStaff)
    End Sub

    <Fact>
    Public Sub ShiftF5_OpensTheSettingsScreenBehindTheSupervisorPassword()
        Dim strTitle As String = ""
        ' A wrong password must end in a message and return to the range screen; 1234, the
        ' settings' supervisor password, opens the settings screen.
        RunProgram(New Script().OnRange(Sub(f) Press(f, Keys.F5 Or Keys.Shift)) _
            .On(Of FrmPassWord.FrmPassWord)(Sub(p) AnswerNumber(p, "999")).Answer() _
            .OnRange(Sub(f) Press(f, Keys.F5 Or Keys.Shift)) _
            .On(Of FrmPassWord.FrmPassWord)(Sub(p) AnswerNumber(p, "1234")) _
            .On(Of FrmMT0810A_設定)(
                Sub(s)
                    strTitle = s.Controls.OfType(Of cntHaedPanel.cntHeadPanel).First().mcntHP_NAME(0)
                    Press(s, Keys.F1)
                End Sub) _
            .OnRange(Sub(f) Press(f, Keys.F1)))
        Assert.Equal({"パスワードが違います。処理を終了します。"}, Messages)
        Assert.Equal("買掛繰越(締日処理) 設定", strTitle)
    End Sub

End Class
