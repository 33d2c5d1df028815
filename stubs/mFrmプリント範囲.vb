' Stand-in for the maker's range entry screen (Frmプリント範囲), which the program links and which
' cannot be had. It lays itself out from the item definitions it is handed (the items in use, the
' check group 1), raises the events the calling program handles, and acts on the function keys
' F1-F12 and Shift+F1-F12 (13-24) that Fkey() enables.
Namespace Frmプリント範囲

    ''' <summary>One item of the screen definition.</summary>
    Public Structure 項目Data
        Public mstrName As String
        Public mintFlag As Integer
        Public mintKey As Integer
        Public mintPosX As Integer
        Public mintPosY As Integer
        Public mintIndex As Integer
        Public mintTabStop As Integer
        Public mintHome As Integer
        Public mintOrder As Integer
        Public mintNoteFlag As Integer
        Public mstrNoteContents As String
        Public mintToTxtFlag As Integer
        Public mlngInitFrom As Long
        Public mlngInitTo As Long
        Public mintNnsMaxByte As Integer
        Public mintCopyFlag As Integer
        Public mstrMemo1 As String
        Public mstrMemo2 As String
    End Structure

    ''' <summary>One check-box or radio-button group of the screen definition.</summary>
    Public Structure ボックス項目Data
        Public mintFlag As Integer
        Public mstrGbxNm As String
        Public mintLocationX As Integer
        Public mintLocationY As Integer
        Public mintSizeWidth As Integer
        Public mintSizeHeight As Integer
        Public mblnchkNm1Flag As Boolean
        Public mintchkNm1_X As Integer
        Public mintchkNm1_Y As Integer
        Public mstrchkNm1 As String
        Public mblnchkNm1_Chk As Boolean
        Public mblnchkNm2Flag As Boolean
        Public mintchkNm2_X As Integer
        Public mintchkNm2_Y As Integer
        Public mstrchkNm2 As String
        Public mblnchkNm2_Chk As Boolean
        Public mblnchkNm3Flag As Boolean
        Public mintchkNm3_X As Integer
        Public mintchkNm3_Y As Integer
        Public mstrchkNm3 As String
        Public mblnchkNm3_Chk As Boolean
        Public mblnchkNm4Flag As Boolean
        Public mintchkNm4_X As Integer
        Public mintchkNm4_Y As Integer
        Public mstrchkNm4 As String
        Public mblnchkNm4_Chk As Boolean
        Public mblnchkNm5Flag As Boolean
        Public mintchkNm5_X As Integer
        Public mintchkNm5_Y As Integer
        Public mstrchkNm5 As String
        Public mblnchkNm5_Chk As Boolean
        Public mblnchkNm6Flag As Boolean
        Public mintchkNm6_X As Integer
        Public mintchkNm6_Y As Integer
        Public mstrchkNm6 As String
        Public mblnchkNm6_Chk As Boolean
    End Structure

    Public Structure CommandData
        Public mstrConnand As String
    End Structure

    Public Class mFrmプリント範囲
        Inherits Form

        Public Event Frmプリント範囲_ShownGo()
        Public Event Frmプリント範囲_Disp_New_Go()
        Public Event Frmプリント範囲_Out(ByVal e As Integer)
        Public Event Frmプリント範囲_TxtIn(ByVal e As Integer)
        Public Event Frmプリント範囲_Txtchg(ByVal e As Integer)
        Public Event Frmプリント範囲_Rbn1Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Rbn2Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Rbn3Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Chk1Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Chk2chg(ByVal e As Integer)

        Public Fkey(24) As Boolean
        Public mblnChk_Cancel As Boolean
        Public glngIni担当者 As Long
        Public mcnnMate As NpgsqlConnection
        Public gobjCommDB As clsCommDB.clsCommDB
        Public mstr画面定義_File As String
        Public gudtCommandData() As CommandData
        Public gudt項目Data() As 項目Data
        Public gudtチェックボックス項目Data() As ボックス項目Data
        Public gudtラジオボックス項目Data() As ボックス項目Data

        Public WithEvents CntFP As New cntFkeyPanel.cntFkeyPanel
        Public CntHP As New cntHaedPanel.cntHeadPanel
        Public lbl店舗 As New Label, lbl店舗NmFrom As New Label, lbl店舗NmTo As New Label
        Public txt店舗From As New NnsTextBox.NnsTextBox, txt店舗To As New NnsTextBox.NnsTextBox
        Public WithEvents cbo店舗From As New ComboBox, cbo店舗To As New ComboBox
        Public txt年月From As New NnsTextBox.NnsTextBox
        Public lbl日付 As New Label
        Public txt日付From As New NnsTextBox.NnsTextBox, txt日付To As New NnsTextBox.NnsTextBox
        Public cbo日付From As New ComboBox, cbo日付To As New ComboBox
        Public lblレポート As New Label
        Public txtレポートFrom As New NnsTextBox.NnsTextBox
        Public lbl仕入先 As New Label, lbl仕入先NmFrom As New Label, lbl仕入先NmTo As New Label
        Public txt仕入先From As New NnsTextBox.NnsTextBox, txt仕入先To As New NnsTextBox.NnsTextBox
        Public WithEvents chk1_1 As New CheckBox

        Private Const C_店舗 As Integer = 1
        Private Const C_年月 As Integer = 2
        Private Const C_日付 As Integer = 3
        Private Const C_仕入先 As Integer = 7
        Private Const C_レポート As Integer = 14

        Private mlbl年月 As New Label
        Private mgbx1 As New GroupBox
        ''' <summary>The boxes of one item: its number, label, From and To boxes with their name labels.</summary>
        Private Class ItemRow
            Public intItem As Integer
            Public lbl As Label
            Public txt() As TextBox
            Public lblNm() As Label
        End Class
        Private mrows As New List(Of ItemRow)
        ' The text each box had when it was entered.
        Private mstrEntered As New Dictionary(Of Object, String)

        Public Sub New()
            Text = "Frmプリント範囲"
            ClientSize = New Size(1012, 694)
            StartPosition = FormStartPosition.CenterScreen
            KeyPreview = True
            CntHP.SetBounds(0, 0, 1012, 96)
            CntFP.SetBounds(0, 596, 1012, 100)
            Controls.AddRange(New Control() {CntHP, CntFP, mgbx1})
            mgbx1.Controls.Add(chk1_1)
            subRow_Add(C_店舗, lbl店舗, txt店舗From, lbl店舗NmFrom, txt店舗To, lbl店舗NmTo)
            subRow_Add(C_年月, mlbl年月, txt年月From, Nothing, Nothing, Nothing)
            subRow_Add(C_日付, lbl日付, txt日付From, Nothing, txt日付To, Nothing)
            subRow_Add(C_仕入先, lbl仕入先, txt仕入先From, lbl仕入先NmFrom, txt仕入先To, lbl仕入先NmTo)
            subRow_Add(C_レポート, lblレポート, txtレポートFrom, Nothing, Nothing, Nothing)
            For Each cbo As ComboBox In New ComboBox() {cbo店舗From, cbo店舗To, cbo日付From, cbo日付To}
                cbo.DropDownStyle = ComboBoxStyle.DropDownList
                cbo.DropDownWidth = 200
                cbo.Visible = False
                Controls.Add(cbo)
            Next
            AddHandler cbo店舗To.SelectedIndexChanged, AddressOf cbo店舗From_SelectedIndexChanged
        End Sub

        Private Sub subRow_Add(ByVal intItem As Integer, ByVal lbl As Label, ByVal txtFrom As TextBox, ByVal lblNmFrom As Label, ByVal txtTo As TextBox, ByVal lblNmTo As Label)
            Dim row As New ItemRow With {.intItem = intItem, .lbl = lbl, .txt = {txtFrom, txtTo}, .lblNm = {lblNmFrom, lblNmTo}}
            mrows.Add(row)
            For Each ctl As Control In New Control() {lbl, txtFrom, lblNmFrom, txtTo, lblNmTo}
                If ctl IsNot Nothing Then Controls.Add(ctl)
            Next
            For Each txt As TextBox In row.txt
                If txt IsNot Nothing Then
                    CType(txt, NnsTextBox.NnsTextBox).NnsNextFocus = True
                    AddHandler txt.Enter, AddressOf subBox_Enter
                    AddHandler txt.Validated, AddressOf subBox_Validated
                End If
            Next
        End Sub

        ''' <summary>The row of a box and the box's position: 0 From, 1 To.</summary>
        Private Function fncRow(ByVal txt As Object, ByRef intTo As Integer) As ItemRow
            For Each row As ItemRow In mrows
                intTo = Array.IndexOf(row.txt, txt)
                If intTo >= 0 Then Return row
            Next
            Return Nothing
        End Function

        Protected Overrides Sub OnShown(ByVal e As EventArgs)
            MyBase.OnShown(e)
            glngIni担当者 = CLng(Val(CntHP.mcntHP_NAME(8)))
            subLayout()
            subDefault_Set()
            RaiseEvent Frmプリント範囲_ShownGo()
            RaiseEvent Frmプリント範囲_Disp_New_Go()
        End Sub

        ''' <summary>
        ''' Under Mono, when the caller's main form closes while this screen is modal, the quit goes to
        ''' the destroyed main window and the outer message loop waits for ever: once this screen's
        ''' own loop is over, the main form is taken off Mono's thread context and the quit is posted again.
        ''' </summary>
        Public Shadows Function ShowDialog() As DialogResult
            Dim typThread As Type = GetType(Application).GetNestedType("MWFThread", Reflection.BindingFlags.NonPublic)
            ShowDialog = MyBase.ShowDialog()
            If typThread IsNot Nothing Then
                Dim objThread As Object = typThread.GetProperty("Current").GetValue(Nothing, Nothing)
                Dim ctx As ApplicationContext = CType(typThread.GetProperty("Context").GetValue(objThread, Nothing), ApplicationContext)
                If ctx IsNot Nothing AndAlso ctx.MainForm IsNot Nothing AndAlso ctx.MainForm.IsDisposed Then
                    ctx.MainForm = Nothing
                    Application.ExitThread()
                End If
            End If
        End Function

        ''' <summary>Places the items in use (mintFlag 1) and the check group 1.</summary>
        Private Sub subLayout()
            Dim intI As Integer
            For Each row As ItemRow In mrows
                With gudt項目Data(row.intItem)
                    row.lbl.Visible = .mintFlag = 1
                    row.lbl.Text = .mstrName
                    row.lbl.TextAlign = ContentAlignment.MiddleRight
                    row.lbl.SetBounds(.mintPosX - 136, .mintPosY, 130, 22)
                    For intI = 0 To 1
                        If row.txt(intI) IsNot Nothing Then
                            row.txt(intI).Visible = .mintFlag = 1 And (intI = 0 Or .mintToTxtFlag = 1)
                            row.txt(intI).SetBounds(.mintPosX + intI * 280, .mintPosY, Math.Max(.mintNnsMaxByte * 11 + 8, 40), 22)
                            row.txt(intI).MaxLength = .mintNnsMaxByte
                            row.txt(intI).TabIndex = .mintPosY * 2 + intI
                        End If
                        If row.lblNm(intI) IsNot Nothing Then
                            row.lblNm(intI).Visible = row.txt(intI).Visible
                            row.lblNm(intI).SetBounds(row.txt(intI).Right + 4, .mintPosY, 150, 22)
                        End If
                    Next
                End With
            Next
            cbo店舗From.SetBounds(lbl店舗NmFrom.Right + 2, lbl店舗NmFrom.Top, 20, 22)
            cbo店舗To.SetBounds(lbl店舗NmTo.Right + 2, lbl店舗NmTo.Top, 20, 22)
            With gudtチェックボックス項目Data(1)
                mgbx1.Visible = .mintFlag = 1
                mgbx1.Text = .mstrGbxNm
                mgbx1.SetBounds(.mintLocationX, .mintLocationY, .mintSizeWidth, .mintSizeHeight)
                chk1_1.Visible = .mblnchkNm1Flag
                chk1_1.Text = .mstrchkNm1
                chk1_1.SetBounds(.mintchkNm1_X, .mintchkNm1_Y, 200, 24)
            End With
        End Sub

        ''' <summary>Every entry back to its default; the base month is this month.</summary>
        Private Sub subDefault_Set()
            Dim intI As Integer
            For Each row As ItemRow In mrows
                With gudt項目Data(row.intItem)
                    For intI = 0 To 1
                        If row.txt(intI) IsNot Nothing Then
                            row.txt(intI).Text = CStr(If(intI = 0, .mlngInitFrom, .mlngInitTo))
                            subName_Set(row, intI)
                        End If
                    Next
                End With
            Next
            txt年月From.Text = Format(Now, "yyyy/MM")
            chk1_1.Checked = False
            subTenpo_List()
        End Sub

        ''' <summary>The name beside a store or supplier box.</summary>
        Private Sub subName_Set(ByVal row As ItemRow, ByVal intTo As Integer)
            If row.lblNm(intTo) Is Nothing Then Exit Sub
            If row.intItem = C_店舗 Then
                row.lblNm(intTo).Text = fncTenpo_Nm_Get(CInt(Val(row.txt(intTo).Text)))
            Else
                row.lblNm(intTo).Text = fncName_Get("SIIRE", CInt(Val(row.txt(intTo).Text)))
            End If
        End Sub

        Private Function fncName_Get(ByVal strTable As String, ByVal intCD As Integer) As String
            Dim dtb As DataTable = clsCommDB.fncTable(mcnnMate, "SELECT NAME FROM " & strTable & " WHERE KAISYA = @p0 AND CD = @p1", CInt(Val(gobjCommDB.Xml初期設定.Xml会社)), intCD)
            If dtb.Rows.Count = 0 Then Return ""
            Return CStr(dtb.Rows(0)("NAME"))
        End Function

        Public Function fncTenpo_Nm_Get(ByVal intCD As Integer) As String
            Return fncName_Get("TENPO", intCD)
        End Function

        ''' <summary>The company's stores, for the store lists.</summary>
        Private Sub subTenpo_List()
            Dim dtb As DataTable = clsCommDB.fncTable(mcnnMate, "SELECT CD, NAME FROM TENPO WHERE KAISYA = @p0 ORDER BY CD", CInt(Val(gobjCommDB.Xml初期設定.Xml会社)))
            For Each cbo As ComboBox In New ComboBox() {cbo店舗From, cbo店舗To}
                cbo.Items.Clear()
                For Each dr As DataRow In dtb.Rows
                    cbo.Items.Add(Format(dr("CD"), "0") & " " & CStr(dr("NAME")))
                Next
            Next
        End Sub

        Private Sub cbo店舗From_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbo店舗From.SelectedIndexChanged
            If CType(sender, ComboBox).SelectedIndex < 0 Then Exit Sub
            Dim intTo As Integer = If(sender Is cbo店舗To, 1, 0)
            Dim txt As TextBox = If(intTo = 1, txt店舗To, txt店舗From)
            txt.Text = Split(CStr(CType(sender, ComboBox).SelectedItem), " ")(0)
            subName_Set(mrows(0), intTo)
            RaiseEvent Frmプリント範囲_Txtchg(C_店舗 * 2 - 1 + intTo)
        End Sub

        ''' <summary>An entered box shows its item's Memo1 in the message line.</summary>
        Private Sub subBox_Enter(ByVal sender As Object, ByVal e As EventArgs)
            Dim intTo As Integer
            Dim row As ItemRow = fncRow(sender, intTo)
            mstrEntered(sender) = CType(sender, TextBox).Text
            CntFP.mcntFPstrMsg = gudt項目Data(row.intItem).mstrMemo1
            CntFP.cntsubFP_Disp(5)
            RaiseEvent Frmプリント範囲_TxtIn(row.intItem * 2 - 1 + intTo)
        End Sub

        ''' <summary>A box left with another text than it had is a confirmed change.</summary>
        Private Sub subBox_Validated(ByVal sender As Object, ByVal e As EventArgs)
            Dim intTo As Integer
            Dim row As ItemRow = fncRow(sender, intTo)
            If Not mstrEntered.ContainsKey(sender) OrElse CType(sender, TextBox).Text = mstrEntered(sender) Then Exit Sub
            mstrEntered(sender) = CType(sender, TextBox).Text
            subName_Set(row, intTo)
            RaiseEvent Frmプリント範囲_Txtchg(row.intItem * 2 - 1 + intTo)
        End Sub

        Private Sub chk1_1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk1_1.CheckedChanged
            RaiseEvent Frmプリント範囲_Chk1Chg(1)
        End Sub

        ''' <summary>Enables the keys of Fkey() on the panel.</summary>
        Public Sub subFkey_Function()
            Dim intI As Integer
            For intI = 1 To 24
                CntFP.mcntFPintF_FUNC(intI) = Fkey(intI)
            Next
            CntFP.cntsubFP_Disp(1)
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.KeyCode >= Keys.F1 And e.KeyCode <= Keys.F12 Then
                CntFP.cntFkey_Down_Chk(e.KeyCode - Keys.F1 + 1 + If(e.Shift, 12, 0))
                e.Handled = True
            End If
        End Sub

        ''' <summary>
        ''' F3 puts every entry back, Shift+F1 asks for the staff number; every other key goes to
        ''' the caller, which clears mblnChk_Cancel when done.
        ''' </summary>
        Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down
            If mblnChk_Cancel Or Not Fkey(e) Then Exit Sub
            mblnChk_Cancel = True
            Select Case e
                Case 3
                    subDefault_Set()
                    RaiseEvent Frmプリント範囲_Disp_New_Go()
                    mblnChk_Cancel = False
                Case 13
                    Using frm As New FrmPassWord.FrmPassWord
                        frm.Text = "担当者"
                        If frm.ShowDialog(Me) = DialogResult.OK Then
                            glngIni担当者 = frm.mintPassWord
                            CntHP.mcntHP_NAME(8) = Format(glngIni担当者, "00000")
                            CntHP.mcntHP_Disp()
                        End If
                    End Using
                    mblnChk_Cancel = False
                Case Else
                    RaiseEvent Frmプリント範囲_Out(e)
            End Select
        End Sub

    End Class

End Namespace
