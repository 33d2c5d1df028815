''' <summary>
''' When shown, the form copies the store, closing-date, base-date and supplier ranges from the
''' shared form gFrmプリント範囲 into its own fields, then hands keys to the function panel. KeyDown
''' passes only F1 and F12 to CntFP. Its cntFkey_Down event comes back here: 1 closes the form and
''' 12 raises Frm買掛繰越_Out(1) for the caller.
''' </summary>
Public Class Frm買掛繰越

    '終了
    Public Event Frm買掛繰越_Out(ByVal e As Integer)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     キーダウンイベント(F1～F12)</summary>
    ''' <param name="sender">このイベントを発生させた Control</param>
    ''' <param name="e">このイベントのデータを格納している KeyEventArgs</param>
    ''' <remarks></remarks>
    ''' -----------------------------------------------------------------------------
    Private Sub Frm買掛繰越_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        '各フォームでのファンクションキー制限

        'F1～F12
        If e.KeyCode = Keys.F1 Or _
           e.KeyCode = Keys.F12 Then

            'ファンクションキーイベント発生
            CntFP.cntFkey_Down_Chk(e.KeyCode - 111)

        End If

    End Sub

    '  ''
    '  '　cntFP.Fkey_Down
    '  ''
    Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down

        ' Numbers arrive as key code minus 111, so F1 (112) gives 1 and F12 (123) gives 12; any
        ' other value does nothing.
        Select Case e

            Case 1  'Fkey1　終了
                Me.Close()

            Case 12  'Fkey12　実行
                ' The form stays open; the work is left to whoever handles this event.
                RaiseEvent Frm買掛繰越_Out(1)

        End Select

        'イベント消費
        e = 0

    End Sub

    Private Sub Frm買掛繰越_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        With gFrmプリント範囲

            ' If the source form hides its upper store bound, the whole To group for stores is
            ' hidden here too.
            If Not .txt店舗To.Visible Then
                Me.lbl店舗から.Visible = False
                Me.txt店舗To.Visible = False
                Me.lbl店舗NmTo.Visible = False
            End If

            ' Asterisks in the source captions are swapped for spaces, which keeps the caption
            ' length.
            Me.lbl店舗.Text = Replace(.lbl店舗.Text, "*", " ")
            Me.txt店舗From.Text = .txt店舗From.Text
            Me.lbl店舗NmFrom.Text = .lbl店舗NmFrom.Text
            Me.txt店舗To.Text = .txt店舗To.Text
            Me.lbl店舗NmTo.Text = .lbl店舗NmTo.Text

            Me.lbl締日.Text = .lblレポート.Text
            Me.txt締日.Text = .txtレポートFrom.Text

            Me.lbl基準日.Text = Replace(.lbl日付.Text, "*", " ")
            Me.txt基準日.Text = .txt日付From.Text

            Me.lbl仕入.Text = Replace(.lbl仕入先.Text, "*", " ")
            Me.txt仕入From.Text = .txt仕入先From.Text
            Me.lbl仕入from.Text = .lbl仕入先NmFrom.Text
            Me.txt仕入To.Text = .txt仕入先To.Text
            Me.lbl仕入To.Text = .lbl仕入先NmTo.Text

        End With

        ' Grid width switches between 988 and 1004 at a gSiire_Max of 17.
        If gSiire_Max < 17 Then
            Me.dgv1.Width = 988
        Else
            Me.dgv1.Width = 1004
        End If
        'カーソル表示
        CntFP.mcntFPintPbar(0) = 0
        CntFP.mcntFPintPbar(1) = 0

        'ファンクションキーのパネル表示
        CntFP.cntsubFP_Disp(6)

        ' Focus goes to the grid last, after the function panel is drawn.
        Me.dgv1.Focus()

    End Sub

End Class
