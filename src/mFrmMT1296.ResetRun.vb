' Runs the detail-reset process as one Oracle transaction. It reads range bounds from the text
' boxes on gFrmプリント範囲 into global variables and logs them. It then clears the counters and runs
' each category selected in gblnEXEC in order. The progress bar on that form moves through steps
' 0–9. Only if every selected category succeeds does it ask the user to confirm. It then either
' commits and logs each category's counters, or rolls everything back.
#Region "Option/Import"
Option Strict Off
Option Explicit On 
Imports System
Imports System.Drawing

Imports ORACLE = System.Data.OracleClient
Imports NNS = NnsTextBox.cNTB
Imports DBYD = clsCommDB.mclsCommDBYD
#End Region
Partial Public Class mFrmMT1296
    Inherits System.Windows.Forms.Form

#Region "クラス変数定義"
#End Region

#Region "関数定義"
    ''' <summary>
    ''' Returns True only when every selected category succeeds and the user answers Yes; it returns
    ''' False on the first category failure or on cancel.
    ''' </summary>
    Private Function Fncデータ設定実行() As Boolean
        ' Starts as True so the transaction block runs; the function name then serves as the
        ' running status flag.
        Fncデータ設定実行 = True
        Dim Ret As System.Windows.Forms.DialogResult
        Dim i As Integer
        Dim strmsg As String
        Dim strmsg_c As String = ""

        ' This prompt is shown only after all selected categories have succeeded.
        strmsg = "明細再設定処理を確定してもよいですか。？？"

        With gFrmプリント範囲

            '-------------------------------
            '初期処理
            '-------------------------------
            '進捗状況の表示
            .CntFP.mcntFPintPbar(0) = 9
            ' Pbar(0)=9 acts as the step total and Pbar(1) as the current step: 1–8 during the
            ' loop, 9 at confirmation, and back to 0 at the end.
            .CntFP.mcntFPintPbar(1) = 0
            .CntFP.cntsubFP_Disp(6)
            .CntFP.Refresh()


            '-------------------------------
            '対象項目の設定
            '-------------------------------
            gintTENPO_S = CType(.txt店舗From.Text, Integer)
            ' CType on empty or non-numeric text raises InvalidCastException, and nothing here
            ' checks the boxes first.
            gintBUMON_S = CType(.txt部門From.Text, Integer)
            gintSIIRE_S = CType(.txt仕入先From.Text, Integer)
            gintMAKER_S = CType(.txtメーカーFrom.Text, Integer)
            ' Product codes are read as Long because values longer than ten digits overflow
            ' Integer's 2,147,483,647 limit.
            glngJAN_S = CType(.txt商品From.Text, Long)

            gintTENPO_E = CType(.txt店舗To.Text, Integer)
            gintBUMON_E = CType(.txt部門To.Text, Integer)
            gintSIIRE_E = CType(.txt仕入先To.Text, Integer)
            gintMAKER_E = CType(.txtメーカーTo.Text, Integer)
            glngJAN_E = CType(.txt商品To.Text, Long)

            ' Removing the slashes turns yyyy/MM/dd text into an eight-digit yyyyMMdd integer; the
            ' log line below reverses this with the "0000/00/00" format.
            gintS_Date = CType(Replace(.txt日付From.Text, "/", ""), Integer)
            gintE_Date = CType(Replace(.txt日付To.Text, "/", ""), Integer)

            'ログ出力
            gobjCommDB.psbログ出力(gstrPGMID & ",明細データ再設定処理を行います。")
            gobjCommDB.psbログ出力(gstrPGMID & ",基準商品は " & _
                                   ",店舗 : " & Format(gintTENPO_S, "#0") & "～" & Format(gintTENPO_E, "#0") & _
                                   ",部門 : " & Format(gintBUMON_S, "#0") & "～" & Format(gintBUMON_E, "#0") & _
                                   ",仕入先 : " & Format(gintSIIRE_S, "#0") & "～" & Format(gintSIIRE_E, "#0") & _
                                   ",メーカー : " & Format(gintMAKER_S, "#0") & "～" & Format(gintMAKER_E, "#0") & _
                                   ",商品 : " & Format(glngJAN_S, "#0") & "～" & Format(glngJAN_E, "#0") & _
                                   ",担当者 : " & Format(glngIni担当者, "#0"))

            '加算数にゼロを設定
            For i = 1 To 100
                ' Clears counters 1–100. The indices read in the commit log (32–34, 36, 38–41, 57,
                ' 58 and 71) all fall in this range, and index 0 is not cleared.
                gintExec_Co(i) = 0
            Next
            ' The date and time are captured once before any update, as integers; for example
            ' 14:05:09 becomes 140509.
            gintDate = CType(Format(Now(), "yyyyMMdd"), Integer)
            gintTime = CType(Format(Now(), "HHmmss"), Integer)

            'ログ出力
            gobjCommDB.psbログ出力(gstrPGMID & ",対象日付 : ," & Format(gintS_Date, "0000/00/00") & ",～," & Format(gintE_Date, "0000/00/00"))

            '******************************                     
            '* 対象日付作成
            '******************************
            strmsg_c = ",再設定対象は、"
            ' Loops over flags 1–8, but only 1–7 add a category name, so flag 8 never appears in
            ' this log line.
            For i = 1 To 8
                If gblnEXEC(i) = True Then
                    Select Case i
                        Case 1
                            strmsg_c = strmsg_c & ",発注関係 "
                        Case 2
                            strmsg_c = strmsg_c & ",仕入関係 "
                        Case 3
                            strmsg_c = strmsg_c & ",移動関係 "
                        Case 4
                            strmsg_c = strmsg_c & ",売上関係 "
                        Case 5
                            strmsg_c = strmsg_c & ",棚卸関係 "
                        Case 6
                            strmsg_c = strmsg_c & ",在庫関係 "
                        Case 7
                            strmsg_c = strmsg_c & ",取置関係 "
                    End Select
                End If
            Next

            'ログ出力
            gobjCommDB.psbログ出力(gstrPGMID & strmsg_c & ",実行されました。")

            '明細データ再設定処理を実行する
            If Fncデータ設定実行 = True Then
                'トランザクションに設定
                mtrnOracle = mcnnMate.BeginTransaction
                ' Both objects are given the same transaction, so their changes are committed or
                ' rolled back together with the rest of the run.
                gobjSyohn.mtrnOracle = mtrnOracle
                gobjZAITZ.mtrnOracle = mtrnOracle
                For i = 1 To 8
                    'データ設定の実行
                    .CntFP.mcntFPintPbar(1) = i
                    .CntFP.cntsubFP_Disp(6)
                    .CntFP.Refresh()

                    If gblnEXEC(i) = True Then
                        Select Case i
                            Case 1
                                Fncデータ設定実行 = Fnc発注関係()
                            Case 2
                                Fncデータ設定実行 = Fnc仕入関係()
                            Case 3
                                Fncデータ設定実行 = Fnc移動関係()
                            Case 4
                                Fncデータ設定実行 = Fnc売上関係()
                            Case 5
                                Fncデータ設定実行 = Fnc棚卸関係()
                            Case 6
                                Fncデータ設定実行 = Fnc在庫関係()
                            Case 7
                                Fncデータ設定実行 = Fnc取置関係()
                        End Select
                    End If

                    ' Stops at the first failing category, and the later ones are not run. Because
                    ' the result is now False, the confirmation and commit below are skipped.
                    If Fncデータ設定実行 = False Then
                        Exit For
                    End If
                Next
            End If

            If Fncデータ設定実行 = True Then
                'データ処理の実行
                .CntFP.mcntFPintPbar(1) = 9
                .CntFP.cntsubFP_Disp(6)
                .CntFP.Refresh()
                'データ処理の確認
                Ret = MessageBox.Show(strmsg, "確認", System.Windows.Forms.MessageBoxButtons.YesNo)
                If Ret = System.Windows.Forms.DialogResult.Yes Then
                    ' Commit happens before the count logging, so the logged counts describe
                    ' changes that are already saved.
                    mtrnOracle.Commit()

                    'ログ出力
                    gobjCommDB.psbログ出力(gstrPGMID & "確定処理を行いました。")

                    'ログ出力
                    For i = 1 To 8
                        If gblnEXEC(i) = True Then
                            Select Case i
                                Case 1
                                    ' Each category logs fixed counter slots, for example 発注 uses
                                    ' slots 32 and 33. The "00000000" format pads to eight digits,
                                    ' so 125 is logged as 00000125.
                                    gobjCommDB.psbログ出力(gstrPGMID & ",発注関係" & ",発注ＦＬ  (HACFL)  : ," & Format(gintExec_Co(32), "00000000") & " ,明細変更")
                                    gobjCommDB.psbログ出力(gstrPGMID & ",発注関係" & ",発注明細  (HACYU)  : ," & Format(gintExec_Co(33), "00000000") & " ,明細変更")
                                Case 2
                                    gobjCommDB.psbログ出力(gstrPGMID & ",仕入関係" & ",仕入明細  (SITZM)  : ," & Format(gintExec_Co(36), "00000000") & " ,明細変更")
                                    gobjCommDB.psbログ出力(gstrPGMID & ",仕入関係" & ",分配ＦＬ　(BUNPAI) : ," & Format(gintExec_Co(57), "00000000") & " ,明細変更")
                                    gobjCommDB.psbログ出力(gstrPGMID & ",仕入関係" & ",ＴＡＧ明細(TAGTR)  : ," & Format(gintExec_Co(58), "00000000") & " ,明細変更")
                                Case 3
                                    gobjCommDB.psbログ出力(gstrPGMID & ",移動関係" & ",移動明細  (IDOTZ)  : ," & Format(gintExec_Co(38), "00000000") & " ,明細変更")
                                Case 4
                                    gobjCommDB.psbログ出力(gstrPGMID & ",売上関係" & ",売上明細  (URTZM)  : ," & Format(gintExec_Co(34), "00000000") & " ,明細変更")
                                Case 5
                                    gobjCommDB.psbログ出力(gstrPGMID & ",棚卸関係" & ",棚卸明細  (TNATZ)  : ," & Format(gintExec_Co(39), "00000000") & " ,明細変更")
                                Case 6
                                    gobjCommDB.psbログ出力(gstrPGMID & ",在庫関係" & ",在庫部門  (ZAITZ)  : ," & Format(gintExec_Co(40), "00000000") & " ,明細変更")
                                    gobjCommDB.psbログ出力(gstrPGMID & ",在庫関係" & ",在庫他　  (ZAITZ)  : ," & Format(gintExec_Co(41), "00000000") & " ,明細変更")
                                Case 7
                                    gobjCommDB.psbログ出力(gstrPGMID & ",取置関係" & ",取置明細  (TRTZM)  : ," & Format(gintExec_Co(71), "00000000") & " ,明細変更")
                            End Select
                        End If
                    Next
                Else
                    ' Rolling back discards every category's changes from this run, and the
                    ' function then returns False.
                    mtrnOracle.Rollback()
                    'ログ出力
                    gobjCommDB.psbログ出力(gstrPGMID & ",確定処理はユーザーキャンセルされました。")
                    Fncデータ設定実行 = False
                End If

                ' The progress step returns to 0 after both commit and cancel.
                .CntFP.mcntFPintPbar(1) = 0
                .CntFP.cntsubFP_Disp(6)
                .CntFP.Refresh()
            End If

        End With

    End Function
#End Region

    ''' <summary>
    ''' Groups string values under named fields; a new instance holds Nothing in every field until
    ''' each one is assigned.
    ''' </summary>
    Public Structure XmlData
        Dim Xml名称 As String
        Dim Xmlタイトル As String
        Dim Xml店舗 As String
        Dim Xml年月 As String
        Dim Xml日付 As String
        Dim Xml大分類 As String
        Dim Xml分類 As String
        Dim Xml部門 As String
        Dim Xml仕入先 As String
        Dim Xmlメーカー As String
        Dim Xml商品 As String
        Dim Xml得意先 As String
        Dim Xml担当者 As String
        Dim Xmlクラス As String
        Dim Xml委託 As String

        Dim Xmlレポート As String
        Dim Xmlレジ As String
        Dim Xml品番 As String
        Dim Xmlカラー As String
        Dim Xmlサイズ As String

        Dim Xml季節 As String

        Dim Xml年月日 As String
        Dim Xml年月日２ As String
        Dim Xml年月日３ As String
        Dim Xml年月日４ As String
        Dim Xml年月日５ As String

        Dim Xmlカラー名称 As String
        Dim Xmlサイズ名称 As String

        Dim Xmlチェック1 As String
        Dim Xmlチェック2 As String

        Dim Xmlラジオ1 As String
        Dim Xmlラジオ2 As String
        Dim Xmlラジオ3 As String

        Dim Xml帳票ヘッダーA As String
        Dim Xml帳票ヘッダーB As String
        Dim Xml帳票ヘッダーC As String
        Dim Xml帳票ヘッダーD As String

        Dim Xmlプリンター As String
    End Structure


End Class
