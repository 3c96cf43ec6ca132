' Sets up the password-protected settings screen. When the form is first shown, it initialises the
' header and function-key panels, sets the title, and enables F1, F3 and F12 with their labels and
' colours. It then copies the enabled flags into Fkey, draws the panel and runs the password
' check. Pressed F1–F12 keys are turned into numbers 1–12 and handed to CntFP. CntFP raises
' cntFkey_Down back into this form, where F1 closes the screen.
Imports System.Drawing
Imports System.Windows.Forms

Public Class FrmMT1296_設定
#Region "宣言部"
    '特殊ボタン配列（デザイン時に使用しない）
    Private Fkey(24) As Boolean

    ''' <summary>
    ''' These numbers index the CntFP arrays and are also the values cntFkey_Down reports back, so
    ''' F1 maps to 1, F3 to 3 and F12 to 12.
    ''' </summary>
    Private Const F終了 As Integer = 1
    Private Const F中止 As Integer = 3
    Private Const F実行 As Integer = 12

#End Region
#Region "--- コントロール設定 ---"
    Private Sub FrmMT1296_設定_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Dim i As Integer

        '初期化
        CntHP.mcntHP_Init()
        CntFP.mcntFP_Init()

        'タイトル設定
        CntHP.mcntHP_NAME(0) = "商品範囲明細再設定 設定"
        CntHP.mcntHP_Disp()

        'ボタンの設定
        CntFP.mcntFPintF_FUNC(0) = True

        CntFP.mcntFPintF_FUNC(F終了) = True
        CntFP.mcntFPstrL_NAME(F終了) = "F1"                                        'ラベル名称
        CntFP.mcntFPstrB_NAME(F終了) = "終了"                                      'ボタンの名称
        CntFP.mcntFPcolBColor(F終了) = Color.LightCoral 'ボタンの背景色
        CntFP.mcntFPcolFColor(F終了) = Color.Black 'ボタンの文字色

        CntFP.mcntFPintF_FUNC(F中止) = True
        CntFP.mcntFPstrL_NAME(F中止) = "F3"                                        'ラベル名称
        CntFP.mcntFPstrB_NAME(F中止) = "中止"                                      'ボタンの名称
        CntFP.mcntFPcolBColor(F中止) = Color.LightPink 'ボタンの背景色
        CntFP.mcntFPcolFColor(F中止) = Color.Red 'ボタンの文字色

        CntFP.mcntFPintF_FUNC(F実行) = True
        CntFP.mcntFPstrL_NAME(F実行) = "F12"                                       'ラベル名称
        CntFP.mcntFPstrB_NAME(F実行) = "実行"                                     'ボタンの名称
        CntFP.mcntFPcolBColor(F実行) = Color.WhiteSmoke 'ボタンの背景色
        CntFP.mcntFPcolFColor(F実行) = Color.DarkGreen 'ボタンの文字色

        ' Copies the enabled flags for slots 1–24 into Fkey; slot 0 is set to True on CntFP but is
        ' not copied.
        For i = 1 To 24
            Fkey(i) = CntFP.mcntFPintF_FUNC(i)
        Next
        ' The panel is drawn only after every slot's label, name and colours are set.
        CntFP.cntsubFP_Disp(1)

        ' The password check runs last, so the title and function keys are already on screen
        ' behind the password dialog.
        Call sub処理開始()
    End Sub

    '*******************************************************************************
    '処理概要：ボタン処理の制御
    '*******************************************************************************
    Private Sub FrmMT1296_設定_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        'ファンクションキーの制御
        If e.KeyCode >= Keys.F1 And e.KeyCode <= Keys.F12 Then
            ' Keys.F1 through Keys.F12 are consecutive enum values, so subtracting Keys.F1 and
            ' adding 1 gives 1 for F1, 3 for F3 and 12 for F12, matching the constants above.
            CntFP.cntFkey_Down_Chk(e.KeyCode - Keys.F1 + 1)
        End If
    End Sub

    '*******************************************************************************
    '処理概要：クリックイベント処理
    '*******************************************************************************
    Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down
        ' The value here is the slot number passed to cntFkey_Down_Chk, so it is compared with the
        ' same constants used to set up the panel.
        Select Case e
            Case F終了
                Me.Close()
            Case F中止
            Case F実行

        End Select
    End Sub

#End Region
#Region "メイン処理"
    '*******************************************************************************
    '処理概要：パスワードを確認し、違う場合は画面を閉じる
    '*******************************************************************************
    Private Sub sub処理開始()

        'パスワード入力画面表示
        gobjPassWord.ShowDialog()
        ' Any value other than gintIniSuperPassWord, including one left by cancelling the dialog,
        ' shows the message and closes the form.
        If gobjPassWord.mintPassWord <> gintIniSuperPassWord Then
            MsgBox("パスワードが違います。処理を終了します。")
            Me.Close()
        End If

    End Sub
#End Region
End Class
