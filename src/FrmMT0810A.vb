''' <summary>
''' Sets up the header and function-key bar when the form is shown, then asks for a password and
''' closes the form if it does not match. F1 to F12 key presses go to CntFP, which raises
''' cntFkey_Down back here with the key number, and only F1 (F終了) has an action, which is to close
''' the form.
''' </summary>
Public Class FrmMT0810A_設定

    ''' <summary>
    ''' Filled once in the Shown handler with a copy of entries 1 to 24 of mcntFPintF_FUNC; entry 0
    ''' is not copied.
    ''' </summary>
    Dim Fkey(24) As Boolean      'Fkey設定用

    '機能キーの定数宣言
    Const F終了 As Integer = 1
    Const F中止 As Integer = 3
    Const F実行 As Integer = 12

#Region " Windows フォーム デザイナで生成されたコード "

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '(Sub AddAnyInitialization() の代わりに InitializeComponent() プロシージャ呼び出しの後に
        '新しい任意の初期化を追加することができます。
    End Sub

#End Region

    Private Sub FrmMT0810A_設定_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        'ＵＳＥＲ定義
        CntHP.mcntHP_Init()
        CntFP.mcntFP_Init
        CntHP.mcntHP_NAME(0) = "買掛繰越(締日処理) 設定"
        CntHP.mcntHP_Disp


        'Fkey設定
        CntFP.mcntFPintF_FUNC(0) = True
        CntFP.mcntFPintF_FUNC(F終了) = True
        CntFP.mcntFPstrL_NAME(F終了) = "F1"
        CntFP.mcntFPstrB_NAME(F終了) = "終了"
        CntFP.mcntFPcolBColor(F終了) = Color.LightCoral
        CntFP.mcntFPcolFColor(F終了) = Color.Black
        CntFP.mcntFPintF_FUNC(F中止) = True
        CntFP.mcntFPstrL_NAME(F中止) = "F3"
        CntFP.mcntFPstrB_NAME(F中止) = "中止"
        CntFP.mcntFPcolBColor(F中止) = Color.LightPink
        CntFP.mcntFPcolFColor(F中止) = Color.Red

        CntFP.mcntFPintF_FUNC(F実行) = True
        CntFP.mcntFPstrL_NAME(F実行) = "F12"
        CntFP.mcntFPstrB_NAME(F実行) = "実行"
        CntFP.mcntFPcolBColor(F実行) = Color.WhiteSmoke
        CntFP.mcntFPcolFColor(F実行) = Color.DarkGreen

        'Fkeyを保存
        Dim loopCnt As Integer
        ' Copies the enabled flags only after F1, F3 and F12 have all been set, so the copy
        ' includes them.
        For loopCnt = 1 To 24
            Fkey(loopCnt) = CntFP.mcntFPintF_FUNC(loopCnt)
        Next
        'Fkeyの表示
        CntFP.cntsubFP_Disp(1)
        ' Runs after cntsubFP_Disp, so the password dialog opens over the fully drawn form.
        Call sub処理開始()
    End Sub

    Private Sub FrmMT0810A_設定_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Subtracting 111 turns F1 to F12 (KeyCode 112 to 123) into 1 to 12, the same numbers as the
        ' F終了, F中止 and F実行 constants.
        If Keys.F1 <= e.KeyCode And e.KeyCode <= Keys.F12 Then
            CntFP.cntFkey_Down_Chk(e.KeyCode - 111)
        End If
    End Sub

    ''-------------------------------------------------------------------------------
    '' <メソッド名>   : FrmMT0810A_設定 F系キーが押されたとき
    '' <機能説明>     : F1:画面を閉じる。
    ''-------------------------------------------------------------------------------
    Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down
        Select Case e
            Case F終了
                Me.Close()
            Case F中止
            Case F実行
        End Select
    End Sub


    Private Sub sub処理開始()


        ' ShowDialog is modal, so the check below waits until the dialog closes.
        gobjPassWord.ShowDialog()

        ' Any value other than gintIniSuperPassWord closes the form, and an equal value leaves it
        ' open.
        If gobjPassWord.mintPassWord <> gintIniSuperPassWord Then
            MsgBox("パスワードが違います。処理を終了します。")
            Me.Close()
        End If

    End Sub

End Class
