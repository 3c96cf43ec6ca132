' Drives the print-range re-set screen held in gFrmプリント範囲 from the owning form. It fills the
' screen's dates and checkbox colours, keeps the second checkbox group's visibility in step with
' the first, and dispatches function-key numbers. The re-set path runs through gFrmプリント範囲_Out case
' 12, which calls fnc実行条件チェック; that in turn calls FncSELECT_Check and then FncExec_Check, which
' fill the shared gblnSELECT and gblnEXEC arrays. After a Yes confirmation it calls Fncデータ設定実行.
' Row 1 of gudtチェックボックス項目Data decides which chk1_ boxes count and row 2 does the same for the
' chk2_ boxes.
Option Strict Off
Option Explicit On 

Imports System.Data.OracleClient
Imports cls共通処理
Imports Frmプリント範囲

Partial Public Class mFrmMT1296
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prepares the screen for a new display. The placeholder date range set first is replaced by
    ''' real dates near the end, after both colour loops have run.
    ''' </summary>
    Public Sub gFrmプリント範囲_Disp_New_Go()

        Dim i As Integer
        With gFrmプリント範囲
            .txt日付From.Text = "0000/00/00"
            .txt日付To.Text = "9999/99/99"

            ' Passing every index 1–8 through both colour handlers paints each box to match its
            ' current state. Index 8 also shows or hides chk2_1–4, 7 and 8 according to chk1_8 and
            ' the row-2 flags.
            For i = 1 To 8
                Call gFrmプリント範囲_Chk1Chg(i)
            Next i
            For i = 1 To 8
                Call gFrmプリント範囲_Chk2Chg(i)
            Next i

            ' When gintSyohnTenpoLock is 1, the store code is fixed at "0" and every store input
            ' and label is hidden, so the user cannot pick a store.
            If gintSyohnTenpoLock = 1 Then
                .txt店舗From.Text = "0"
                .lbl店舗.Visible = False
                .txt店舗From.Visible = False
                .lbl店舗NmFrom.Visible = False
                .cbo店舗From.Visible = False
            End If
            ' Any value other than 99999 changes the group box caption. Case 12 of gFrmプリント範囲_Out
            ' puts that caption into the confirmation message, so the user sees it before
            ' confirming.
            If gintIni処理店舗 <> 99999 Then
                .gbox_chk_2.Text = "再設定対象(自店舗のみ)"
            End If
            .txt日付From.Text = Format(Now, "yyyy/MM/dd")
            ' gintE_Date is formatted with the numeric mask "0000/00/00", which splits the digits
            ' rather than parsing a date: 12345678 becomes "1234/56/78".
            .txt日付To.Text = Format(gintE_Date, "0000/00/00")

            ' chk2_8 is unchecked and hidden after the loops, so FncExec_Check leaves gblnEXEC(8)
            ' False unless something checks the box again.
            .chk2_8.Checked = False
            .chk2_8.Visible = False

            ' The Fkey flags only reach the form when subFkey_Function runs, so it is called after
            ' all three are set.
            .Fkey(3) = False
            .Fkey(11) = False
            .Fkey(12) = True

            Call .subFkey_Function()

            .txt日付From.Focus()
            .txt日付From.SelectAll()

        End With

    End Sub

    Sub gFrmプリント範囲_TxtChg(ByVal e As Integer)

        With gFrmプリント範囲
            Select Case (e)
                Case 1
            End Select
        End With
    End Sub

    ''' <summary>
    ''' The form reference is tested for Nothing before use. mblnChk_Cancel is reset on every pass
    ''' after that test, so a cancel request suppresses only the one lost-focus pass that follows
    ''' it.
    ''' </summary>
    Sub gFrmプリント範囲_Lost(ByVal e As Integer)


        'ｶｽﾀﾑ用

        If gFrmプリント範囲 Is Nothing Then Exit Sub
        With gFrmプリント範囲

            If .mblnChk_Cancel = True Then

            Else
                Select Case (e)
                    Case 1
                End Select
            End If
            .mblnChk_Cancel = False

        End With
    End Sub

    Sub gFrmプリント範囲_Rbn1Chg(ByVal e As Integer)

        Select Case (e)
            Case 1
            Case 2
            Case 3
            Case 4

            Case 5
        End Select

    End Sub

    Sub gFrmプリント範囲_Rbn2Chg(ByVal e As Integer)

        Select Case (e)
            Case 1

            Case 2

            Case 3

            Case 4

            Case 5
        End Select

    End Sub

    Sub gFrmプリント範囲_Rbn3Chg(ByVal e As Integer)

        Select Case (e)
            Case 1

            Case 2

            Case 3

            Case 4

            Case 5
        End Select

    End Sub


    ''' <summary>
    ''' Colours a first-group box blue when checked and silver otherwise. Index 2 and index 8 also
    ''' change the second group. An index outside 1–8 matches no case and does nothing.
    ''' </summary>
    Sub gFrmプリント範囲_Chk1Chg(ByVal e As Integer)

        Dim colチェック As Color

        colチェック = Color.Blue

        With gFrmプリント範囲
            Select Case (e)

                Case 1
                    If .chk1_1.Checked = True Then
                        .chk1_1.ForeColor = colチェック
                    Else
                        .chk1_1.ForeColor = Color.Silver
                    End If

                Case 2
                    If .chk1_2.Checked = True Then
                        .chk1_2.ForeColor = colチェック
                        ' chk2_2 is unchecked in both branches, so toggling chk1_2 always resets
                        ' its counterpart. When chk1_2 is cleared, chk2_2 reappears only if row-2
                        ' flag 2 is set.
                        .chk2_2.Checked = False
                        .chk2_2.Visible = False
                    Else
                        .chk1_2.ForeColor = Color.Silver
                        .chk2_2.Checked = False
                        If gudtチェックボックス項目Data(2).mblnchkNm2Flag = True Then
                            .chk2_2.Visible = True
                        End If
                    End If

                Case 3
                    If .chk1_3.Checked = True Then
                        .chk1_3.ForeColor = colチェック
                    Else
                        .chk1_3.ForeColor = Color.Silver
                    End If

                Case 4
                    If .chk1_4.Checked = True Then
                        .chk1_4.ForeColor = colチェック
                    Else
                        .chk1_4.ForeColor = Color.Silver
                    End If

                Case 5
                    If .chk1_5.Checked = True Then
                        .chk1_5.ForeColor = colチェック
                    Else
                        .chk1_5.ForeColor = Color.Silver
                    End If

                Case 6
                    If .chk1_6.Checked = True Then
                        .chk1_6.ForeColor = colチェック
                    Else
                        .chk1_6.ForeColor = Color.Silver
                    End If

                Case 7
                    If .chk1_7.Checked = True Then
                        .chk1_7.ForeColor = colチェック
                    Else
                        .chk1_7.ForeColor = Color.Silver
                    End If

                Case 8
                    If .chk1_8.Checked = True Then

                        ' Checking chk1_8 clears and hides chk2_1–4, chk2_7 and chk2_8. chk2_5 and
                        ' chk2_6 keep their state and visibility.
                        .chk2_1.Checked = False
                        .chk2_2.Checked = False
                        .chk2_3.Checked = False
                        .chk2_4.Checked = False
                        .chk2_7.Checked = False
                        .chk2_8.Checked = False
                        .chk2_1.Visible = False
                        .chk2_2.Visible = False
                        .chk2_3.Visible = False
                        .chk2_4.Visible = False
                        .chk2_7.Visible = False
                        .chk2_8.Visible = False
                        .chk1_8.ForeColor = colチェック

                    Else
                        ' Unchecking chk1_8 shows chk2_1–4 again, each only if its row-2 flag is
                        ' set. chk2_7 and chk2_8 are unchecked here but stay hidden.
                        If gudtチェックボックス項目Data(2).mblnchkNm1Flag = True Then
                            .chk2_1.Visible = True
                        End If
                        If gudtチェックボックス項目Data(2).mblnchkNm2Flag = True Then
                            .chk2_2.Visible = True
                        End If
                        If gudtチェックボックス項目Data(2).mblnchkNm3Flag = True Then
                            .chk2_3.Visible = True
                        End If
                        If gudtチェックボックス項目Data(2).mblnchkNm4Flag = True Then
                            .chk2_4.Visible = True
                        End If

                        .chk2_7.Checked = False
                        .chk2_8.Checked = False
                        .chk1_8.ForeColor = Color.Silver
                    End If

            End Select
        End With

    End Sub

    ''' <summary>
    ''' Colours a second-group box green when checked and silver otherwise. Unlike the first group,
    ''' it has no effect on other boxes.
    ''' </summary>
    Sub gFrmプリント範囲_Chk2Chg(ByVal e As Integer)

        With gFrmプリント範囲
            Select Case (e)

                Case 1
                    If .chk2_1.Checked = True Then
                        .chk2_1.ForeColor = Color.Green
                    Else
                        .chk2_1.ForeColor = Color.Silver
                    End If

                Case 2
                    If .chk2_2.Checked = True Then
                        .chk2_2.ForeColor = Color.Green
                    Else
                        .chk2_2.ForeColor = Color.Silver
                    End If

                Case 3
                    If .chk2_3.Checked = True Then
                        .chk2_3.ForeColor = Color.Green
                    Else
                        .chk2_3.ForeColor = Color.Silver
                    End If

                Case 4
                    If .chk2_4.Checked = True Then
                        .chk2_4.ForeColor = Color.Green
                    Else
                        .chk2_4.ForeColor = Color.Silver
                    End If

                Case 5
                    If .chk2_5.Checked = True Then
                        .chk2_5.ForeColor = Color.Green
                    Else
                        .chk2_5.ForeColor = Color.Silver
                    End If

                Case 6
                    If .chk2_6.Checked = True Then
                        .chk2_6.ForeColor = Color.Green
                    Else
                        .chk2_6.ForeColor = Color.Silver
                    End If

                Case 7
                    If .chk2_7.Checked = True Then
                        .chk2_7.ForeColor = Color.Green
                    Else
                        .chk2_7.ForeColor = Color.Silver
                    End If

                Case 8
                    If .chk2_8.Checked = True Then
                        .chk2_8.ForeColor = Color.Green
                    Else
                        .chk2_8.ForeColor = Color.Silver
                    End If


            End Select
        End With

    End Sub


    ''' <summary>
    ''' mintBakGot_e keeps the last field number that received focus. Repeated focus events for the
    ''' same number are skipped until a different number arrives.
    ''' </summary>
    Sub gFrmプリント範囲_Got(ByVal e As Integer)

        'ｶｽﾀﾑ用

        If mintBakGot_e <> e Then
            mintBakGot_e = e
            With gFrmプリント範囲
                Select Case (e)
                    Case 1
                End Select
            End With

        End If

    End Sub

    ''' <summary>
    ''' Handles a function-key number e. Key 17 opens the settings dialog, 1 exits both forms, 3
    ''' turns F12 off and 12 runs the re-set. The progress display is reset before the dispatch, so
    ''' every key starts from the same display state.
    ''' </summary>
    Private Sub gFrmプリント範囲_Out(ByVal e As Integer)

        Dim Msg As String
        Dim Msg2 As String
        Dim mRtn As DialogResult


        Dim frmMT1296_Seting As FrmMT1296_設定

        Dim mFrm As mFrmプリント範囲

        Msg = "＊＊警告＊＊" & vbNewLine & vbNewLine
        Msg2 = "実行すると元に戻せなくなります。" & vbNewLine & vbNewLine _
             & "再設定処理を実行してもよいですか。？？"

        mFrm = gFrmプリント範囲

        ' Progress values 20 and 0 are stored before cntsubFP_Disp(6). The message is then blanked
        ' before cntsubFP_Disp(5), so no earlier text carries over.
        mFrm.CntFP.mcntFPintPbar(0) = 20
        mFrm.CntFP.mcntFPintPbar(1) = 0

        Call mFrm.CntFP.cntsubFP_Disp(6)
        mFrm.CntFP.mcntFPstrMsg = "" '通常初期は空白
        Call mFrm.CntFP.cntsubFP_Disp(5)

        Select Case (e)

            Case 17
                ' The settings dialog is modal, so this method waits until it closes. It is then
                ' disposed and the reference cleared before cntsubFP_Disp(1) runs.
                frmMT1296_Seting = New FrmMT1296_設定
                frmMT1296_Seting.ShowDialog()
                frmMT1296_Seting.Dispose()

                frmMT1296_Seting = Nothing
                Call mFrm.CntFP.cntsubFP_Disp(1)

            Case 1
                '------------------------------------
                'EXIT
                '------------------------------------

                glngIni担当者 = mFrm.glngIni担当者
                ' The staff value has already been copied back into the global before either form
                ' closes. The sub-form closes first, then this form.
                mFrm.Close()
                Me.Close()

            Case 3
                '------------------------------------
                '戻る
                '------------------------------------
                mFrm.Fkey(12) = False
                ' Clearing Fkey(12) has no visible effect until subFkey_Function applies it.
                Call mFrm.subFkey_Function()

            Case 11

            Case 12

                '-データ再設定実行-

                If fnc実行条件チェック() = True Then

                    ' The default button is No (Button2), so pressing Enter does not start the
                    ' irreversible re-set. The group box caption appears between the warning line
                    ' and the question.
                    mRtn = MessageBox.Show(Msg & gFrmプリント範囲.gbox_chk_2.Text & vbNewLine & vbNewLine & Msg2,
                                              "確認", MessageBoxButtons.YesNo,
                                              MessageBoxIcon.Exclamation,
                                              MessageBoxDefaultButton.Button2)

                    If mRtn = DialogResult.Yes Then
                        ' This runs only when both selection checks pass and the user answers Yes.
                        ' Failure shows a message, and success shows nothing further here.
                        If Fncデータ設定実行() = True Then
                        Else
                            MsgBox("再設定処理は完了できませんでした。")
                        End If
                    End If

                End If

        End Select

        ' Because e is passed ByVal, setting it to 0 changes only the local copy and not the
        ' caller's value.
        mFrm = Nothing
        e = 0

    End Sub

    ''' <summary>
    ''' The checks run in order and stop at the first failure, each showing its own message. If
    ''' FncSELECT_Check fails, FncExec_Check never runs, so gblnEXEC keeps whatever it held before.
    ''' </summary>
    Private Function fnc実行条件チェック() As Boolean

        Dim mblnChk As Boolean = True

        If FncSELECT_Check() = False Then
            MsgBox("対象項目が選択されていません。  実行を中止します。")
            mblnChk = False
            GoTo fnc実行条件チェック_Exit
        End If

        If FncExec_Check() = False Then
            MsgBox("再設定対象明細が選択されていません。  実行を中止します。")
            mblnChk = False
            GoTo fnc実行条件チェック_Exit
        End If

fnc実行条件チェック_Exit:
        fnc実行条件チェック = mblnChk

    End Function

    ''' <summary>
    ''' Clears gblnSELECT(1..8) and then sets entry N only when row-1 flag N is enabled and chk1_N
    ''' is checked. For example, if flags 1 and 3 are enabled and chk1_2 and chk1_3 are checked,
    ''' only gblnSELECT(3) becomes True and the result is True. A checked box whose flag is off is
    ''' ignored.
    ''' </summary>
    Private Function FncSELECT_Check() As Boolean

        Dim mintDataCnt As Integer
        Dim i As Integer

        FncSELECT_Check = False

        For mintDataCnt = 1 To 8
            gblnSELECT(mintDataCnt) = False
        Next

        i = 1

        If gudtチェックボックス項目Data(i).mblnchkNm1Flag = True AndAlso gFrmプリント範囲.chk1_1.Checked = True Then
            gblnSELECT(1) = True
        End If
        If gudtチェックボックス項目Data(i).mblnchkNm2Flag = True AndAlso gFrmプリント範囲.chk1_2.Checked = True Then
            gblnSELECT(2) = True
        End If
        If gudtチェックボックス項目Data(i).mblnchkNm3Flag = True AndAlso gFrmプリント範囲.chk1_3.Checked = True Then
            gblnSELECT(3) = True
        End If
        If gudtチェックボックス項目Data(i).mblnchkNm4Flag = True AndAlso gFrmプリント範囲.chk1_4.Checked = True Then
            gblnSELECT(4) = True
        End If

        If gudtチェックボックス項目Data(i).mblnchkNm5Flag = True AndAlso gFrmプリント範囲.chk1_5.Checked = True Then
            gblnSELECT(5) = True
        End If

        If gudtチェックボックス項目Data(i).mblnchkNm6Flag = True AndAlso gFrmプリント範囲.chk1_6.Checked = True Then
            gblnSELECT(6) = True
        End If
        If gudtチェックボックス項目Data(i).mblnchkNm7Flag = True AndAlso gFrmプリント範囲.chk1_7.Checked = True Then
            gblnSELECT(7) = True
        End If
        If gudtチェックボックス項目Data(i).mblnchkNm8Flag = True AndAlso gFrmプリント範囲.chk1_8.Checked = True Then
            gblnSELECT(8) = True
        End If


        ' Stops at the first True entry. If all eight entries are False, the function keeps the
        ' False set at the start.
        For mintDataCnt = 1 To 8

            If gblnSELECT(mintDataCnt) = True Then
                FncSELECT_Check = True
                Exit For
            End If

        Next

    End Function

    ''' <summary>
    ''' Follows the same pattern as FncSELECT_Check, but fills gblnEXEC from the row-2 flags and the
    ''' chk2_ boxes. It returns True when at least one pair matches.
    ''' </summary>
    Private Function FncExec_Check() As Boolean

        Dim mintDataCnt As Integer
        Dim i As Integer


        FncExec_Check = False

        For mintDataCnt = 1 To 8
            gblnEXEC(mintDataCnt) = False
        Next


        ' Index 2 selects the row that gates the second group.
        i = 2

        If gudtチェックボックス項目Data(i).mblnchkNm1Flag = True AndAlso gFrmプリント範囲.chk2_1.Checked = True Then
            gblnEXEC(1) = True
        End If

        If gudtチェックボックス項目Data(i).mblnchkNm2Flag = True AndAlso gFrmプリント範囲.chk2_2.Checked = True Then
            gblnEXEC(2) = True
        End If

        If gudtチェックボックス項目Data(i).mblnchkNm3Flag = True AndAlso gFrmプリント範囲.chk2_3.Checked = True Then
            gblnEXEC(3) = True
        End If

        If gudtチェックボックス項目Data(i).mblnchkNm4Flag = True AndAlso gFrmプリント範囲.chk2_4.Checked = True Then
            gblnEXEC(4) = True
        End If

        If gudtチェックボックス項目Data(i).mblnchkNm5Flag = True AndAlso gFrmプリント範囲.chk2_5.Checked = True Then
            gblnEXEC(5) = True
        End If

        If gudtチェックボックス項目Data(i).mblnchkNm6Flag = True AndAlso gFrmプリント範囲.chk2_6.Checked = True Then
            gblnEXEC(6) = True
        End If

        If gudtチェックボックス項目Data(i).mblnchkNm7Flag = True AndAlso gFrmプリント範囲.chk2_7.Checked = True Then
            gblnEXEC(7) = True
        End If

        If gudtチェックボックス項目Data(i).mblnchkNm8Flag = True AndAlso gFrmプリント範囲.chk2_8.Checked = True Then
            gblnEXEC(8) = True
        End If

        For mintDataCnt = 1 To 8

            If gblnEXEC(mintDataCnt) = True Then
                FncExec_Check = True
                Exit For
            End If

        Next

    End Function

    ''' <summary>
    ''' Resets every code field to "0" and every name or free-text field to "". The dates go back to
    ''' the widest placeholder range. The form's own checkbox _Chk flags for rows 1–2 are then
    ''' reloaded from the report header data.
    ''' </summary>
    Private Sub Sub初期設定()
        Dim i As Integer
        With gFrmプリント範囲
            .txt商品From.Text = "0"
            .lbl商品NmFrom.Text = ""
            .txt部門From.Text = "0"
            .lbl部門NmFrom.Text = ""
            .txt仕入先From.Text = "0"
            .lbl仕入先NmFrom.Text = ""
            .txtメーカーFrom.Text = "0"                'メーカーコード 
            .lblメーカーNmFrom.Text = ""               'メーカー名
            .txt品番From.Text = ""                     '品番
            .lbl品番NmFrom.Text = ""                    '品番
            .txtカラーFrom.Text = "0"                  'カラー
            .lblカラーNmFrom.Text = ""               'カラー名
            .txtサイズFrom.Text = "0"                  'サイズ
            .lblサイズNmFrom.Text = ""               'サイズ名
            .txt季節From.Text = "0"                    '季節
            .lbl季節NmFrom.Text = ""                   '季節
            .txtカラー名称From.Text = ""                'カラー名称
            .txtサイズ名称From.Text = ""                'サイズ名称
            .txt日付From.Text = "0000/00/00"            '日付
            .txt日付To.Text = "9999/99/99"              '日付

            ' This clearing pass is fully overwritten by the next loop, which assigns all eight
            ' flags of both rows.
            For i = 1 To 2
                .gudtチェックボックス項目Data(i).mblnchkNm1_Chk = False
                .gudtチェックボックス項目Data(i).mblnchkNm2_Chk = False
                .gudtチェックボックス項目Data(i).mblnchkNm3_Chk = False
                .gudtチェックボックス項目Data(i).mblnchkNm4_Chk = False
                .gudtチェックボックス項目Data(i).mblnchkNm5_Chk = False
                .gudtチェックボックス項目Data(i).mblnchkNm6_Chk = False
                .gudtチェックボックス項目Data(i).mblnchkNm7_Chk = False
                .gudtチェックボックス項目Data(i).mblnchkNm8_Chk = False
            Next i

            ' Row i reads header row i+2, so checkbox row 1 comes from header row 3 and row 2 from
            ' header row 4. CBool accepts "True", "False" or numeric strings; any other text
            ' raises InvalidCastException.
            For i = 1 To 2
                .gudtチェックボックス項目Data(i).mblnchkNm1_Chk = CBool(gudt帳票ヘッダー項目Data(i + 2).mstrHeaderNm1)
                .gudtチェックボックス項目Data(i).mblnchkNm2_Chk = CBool(gudt帳票ヘッダー項目Data(i + 2).mstrHeaderNm2)
                .gudtチェックボックス項目Data(i).mblnchkNm3_Chk = CBool(gudt帳票ヘッダー項目Data(i + 2).mstrHeaderNm3)
                .gudtチェックボックス項目Data(i).mblnchkNm4_Chk = CBool(gudt帳票ヘッダー項目Data(i + 2).mstrHeaderNm4)
                .gudtチェックボックス項目Data(i).mblnchkNm5_Chk = CBool(gudt帳票ヘッダー項目Data(i + 2).mstrHeaderNm5)
                .gudtチェックボックス項目Data(i).mblnchkNm6_Chk = CBool(gudt帳票ヘッダー項目Data(i + 2).mstrHeaderNm6)
                .gudtチェックボックス項目Data(i).mblnchkNm7_Chk = CBool(gudt帳票ヘッダー項目Data(i + 2).mstrHeaderNm7)
                .gudtチェックボックス項目Data(i).mblnchkNm8_Chk = CBool(gudt帳票ヘッダー項目Data(i + 2).mstrHeaderNm8)
            Next i

            ' F12 is turned off and the change is applied, so the re-set key stays unavailable
            ' until something sets Fkey(12) again.
            .Fkey(12) = False
            Call .subFkey_Function()
        End With
    End Sub

End Class
