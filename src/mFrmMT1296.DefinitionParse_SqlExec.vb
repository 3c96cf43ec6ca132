' Turns comma-separated screen-definition strings into shared arrays of item, checkbox,
' radio-button, report-header and command settings, and provides an SQL execution helper and two
' hooks for the print-range form. subXml_to_項目Data drives the parse: it splits each string of
' mXml画面定義 (and mstrCommand) on commas and hands the pieces, with a target slot, to one converter
' per kind of definition. Every converter except the command one reads fields from index 1 upward
' and never reads element 0. mXml画面定義 and mstrCommand must be filled before the parse runs, and
' mtrnOracle must already be an open transaction on mcnnMate before FncSQL_write_Exec_No is
' called.
Option Strict Off
Option Explicit On
Imports System.Data.OracleClient
Partial Public Class mFrmMT1296
    Inherits System.Windows.Forms.Form
#Region "フォーム引数"

#End Region


    ''' <summary>
    ''' Fills gudt項目Data slots 0 to 26, checkbox slots 1 and 2, radio slots 1 to 3, header slots 1
    ''' to 4, the printer name and the command slots, in that fixed order. There is no error
    ''' handling here, so a short or non-numeric field in any definition raises an exception out of
    ''' this method and leaves the later slots unfilled.
    ''' </summary>
    Private Sub subXml_to_項目Data()

        Dim strWORK() As String


        gudt項目Data(0).mintHome = 14


        '=========
        'タイトル
        '=========
        strWORK = Split(mXml画面定義.Xmlタイトル, ",")
        ' The slot number passed to each call is the only link between a definition string and its
        ' gudt項目Data entry. The title goes to slot 0, and the converter also overwrites the
        ' mintHome value set just above with field 8 of this string.
        sub各項目定義変換処理(strWORK, 0)

        '======
        '店舗
        '======
        strWORK = Split(mXml画面定義.Xml店舗, ",")
        sub各項目定義変換処理(strWORK, 1)

        '==========
        '年月
        '==========
        strWORK = Split(mXml画面定義.Xml年月, ",")
        sub各項目定義変換処理(strWORK, 2)

        '==========
        '日付
        '==========
        strWORK = Split(mXml画面定義.Xml日付, ",")
        sub各項目定義変換処理(strWORK, 3)


        '==========
        '大分類
        '==========
        strWORK = Split(mXml画面定義.Xml大分類, ",")
        sub各項目定義変換処理(strWORK, 4)

        '==========
        '分類
        '==========
        strWORK = Split(mXml画面定義.Xml分類, ",")
        sub各項目定義変換処理(strWORK, 5)

        '==========
        '部門
        '==========
        strWORK = Split(mXml画面定義.Xml部門, ",")
        sub各項目定義変換処理(strWORK, 6)

        '==========
        '仕入先
        '==========
        strWORK = Split(mXml画面定義.Xml仕入先, ",")
        sub各項目定義変換処理(strWORK, 7)

        '==========
        'メーカー
        '==========
        strWORK = Split(mXml画面定義.Xmlメーカー, ",")
        sub各項目定義変換処理(strWORK, 8)

        '====
        '商品
        '====
        strWORK = Split(mXml画面定義.Xml商品, ",")
        sub各項目定義変換処理(strWORK, 9)

        '======
        '得意先
        '======
        strWORK = Split(mXml画面定義.Xml得意先, ",")
        sub各項目定義変換処理(strWORK, 10)

        '============
        '担当者
        '============
        strWORK = Split(mXml画面定義.Xml担当者, ",")
        sub各項目定義変換処理(strWORK, 11)

        '============
        'クラス
        '============
        strWORK = Split(mXml画面定義.Xmlクラス, ",")
        sub各項目定義変換処理(strWORK, 12)

        '============
        '委託
        '============
        strWORK = Split(mXml画面定義.Xml委託, ",")
        sub各項目定義変換処理(strWORK, 13)

        '============
        'レポート
        '============
        strWORK = Split(mXml画面定義.Xmlレポート, ",")
        sub各項目定義変換処理(strWORK, 14)

        '============
        'レジ
        '============
        strWORK = Split(mXml画面定義.Xmlレジ, ",")
        sub各項目定義変換処理(strWORK, 15)

        '============
        '品番
        '============
        strWORK = Split(mXml画面定義.Xml品番, ",")
        sub各項目定義変換処理(strWORK, 16)

        '============
        'カラー
        '============
        strWORK = Split(mXml画面定義.Xmlカラー, ",")
        sub各項目定義変換処理(strWORK, 17)

        '============
        'サイズ
        '============
        strWORK = Split(mXml画面定義.Xmlサイズ, ",")
        sub各項目定義変換処理(strWORK, 18)

        '============
        '季節
        '============
        strWORK = Split(mXml画面定義.Xml季節, ",")
        sub各項目定義変換処理(strWORK, 19)

        '============
        '年月日
        '============
        strWORK = Split(mXml画面定義.Xml年月日, ",")
        sub各項目定義変換処理(strWORK, 20)

        '============
        '年月日２
        '============
        strWORK = Split(mXml画面定義.Xml年月日２, ",")
        sub各項目定義変換処理(strWORK, 21)

        '============
        '年月日３
        '============
        strWORK = Split(mXml画面定義.Xml年月日３, ",")
        sub各項目定義変換処理(strWORK, 22)

        '============
        '年月日４
        '============
        strWORK = Split(mXml画面定義.Xml年月日４, ",")
        sub各項目定義変換処理(strWORK, 23)

        '============
        '年月日５
        '============
        strWORK = Split(mXml画面定義.Xml年月日５, ",")
        sub各項目定義変換処理(strWORK, 24)

        '============
        'カラー名称
        '============
        strWORK = Split(mXml画面定義.Xmlカラー名称, ",")
        sub各項目定義変換処理(strWORK, 25)

        '============
        'サイズ名称
        '============
        strWORK = Split(mXml画面定義.Xmlサイズ名称, ",")
        sub各項目定義変換処理(strWORK, 26)


        '==================
        'チェックボックス1
        '==================
        strWORK = Split(mXml画面定義.Xmlチェック1, ",")
        ' Checkbox, radio and header definitions start at slot 1, so slot 0 of those arrays is
        ' never written by this parse.
        subチェックボックス定義変換処理(strWORK, 1)

        '==================
        'チェックボックス2
        '==================
        strWORK = Split(mXml画面定義.Xmlチェック2, ",")
        subチェックボックス定義変換処理(strWORK, 2)

        '==================
        'ラジオボックス1
        '==================
        strWORK = Split(mXml画面定義.Xmlラジオ1, ",")
        subラジオボックス定義変換処理(strWORK, 1)

        '==================
        'ラジオボックス2
        '==================
        strWORK = Split(mXml画面定義.Xmlラジオ2, ",")
        subラジオボックス定義変換処理(strWORK, 2)

        '==================
        'ラジオボックス3
        '==================
        strWORK = Split(mXml画面定義.Xmlラジオ3, ",")
        subラジオボックス定義変換処理(strWORK, 3)


        '==================
        '帳票ヘッダーA
        '==================
        strWORK = Split(mXml画面定義.Xml帳票ヘッダーA, ",")
        sub帳票ヘッダー項目定義変換処理(strWORK, 1)

        '==================
        '帳票ヘッダーB
        '==================
        strWORK = Split(mXml画面定義.Xml帳票ヘッダーB, ",")
        sub帳票ヘッダー項目定義変換処理(strWORK, 2)

        '==================
        '帳票ヘッダーC
        '==================
        strWORK = Split(mXml画面定義.Xml帳票ヘッダーC, ",")
        sub帳票ヘッダー項目定義変換処理(strWORK, 3)

        '==================
        '帳票ヘッダーD
        '==================
        strWORK = Split(mXml画面定義.Xml帳票ヘッダーD, ",")
        sub帳票ヘッダー項目定義変換処理(strWORK, 4)

        'プリンター名の保持
        gstrPrinterNm = mXml画面定義.Xmlプリンター

        '====================================
        '　Ｃｏｍｍａｎｄの保持
        '====================================
        strWORK = Split(mstrCommand, ",")
        ' Unlike the other strings, the command string is a plain list with no leading element to
        ' skip; every value is used.
        subＣｏｍｍａｎｄ項目定義変換処理(strWORK)

    End Sub

    ''' <summary>
    ''' Field layout: 1 flag, 2 group box name, 3 and 4 location, 5 and 6 size, then eight blocks of
    ''' four fields (enabled flag, X, Y, label), each starting at 7. Block n starts at 7 + 4 × (n −
    ''' 1). For block 8 that gives 35, with its label at 38, so the string needs at least 39 fields.
    ''' CBool accepts "True"/"False" or numeric text, where "0" gives False and any other number
    ''' gives True.
    ''' </summary>
    Private Sub subチェックボックス定義変換処理(ByVal strData() As String, ByVal intI As Integer)
        With gudtチェックボックス項目Data(intI)
            .mintFlag = CInt(strData(1))
            .mstrGbxNm = strData(2)
            .mintLocationX = CInt(strData(3))
            .mintLocationY = CInt(strData(4))
            .mintSizeWidth = CInt(strData(5))
            .mintSizeHeight = CInt(strData(6))
            .mblnchkNm1Flag = CBool(strData(7))
            .mintchkNm1_X = CInt(strData(8))
            .mintchkNm1_Y = CInt(strData(9))
            ' Only the labels are trimmed; the group box name in field 2 is stored exactly as
            ' split.
            .mstrchkNm1 = strData(10).Trim

            .mblnchkNm2Flag = CBool(strData(11))
            .mintchkNm2_X = CInt(strData(12))
            .mintchkNm2_Y = CInt(strData(13))
            .mstrchkNm2 = strData(14).Trim

            .mblnchkNm3Flag = CBool(strData(15))
            .mintchkNm3_X = CInt(strData(16))
            .mintchkNm3_Y = CInt(strData(17))
            .mstrchkNm3 = strData(18).Trim

            .mblnchkNm4Flag = CBool(strData(19))
            .mintchkNm4_X = CInt(strData(20))
            .mintchkNm4_Y = CInt(strData(21))
            .mstrchkNm4 = strData(22).Trim

            .mblnchkNm5Flag = CBool(strData(23))
            .mintchkNm5_X = CInt(strData(24))
            .mintchkNm5_Y = CInt(strData(25))
            .mstrchkNm5 = strData(26).Trim

            .mblnchkNm6Flag = CBool(strData(27))
            .mintchkNm6_X = CInt(strData(28))
            .mintchkNm6_Y = CInt(strData(29))
            .mstrchkNm6 = strData(30).Trim

            .mblnchkNm7Flag = CBool(strData(31))
            .mintchkNm7_X = CInt(strData(32))
            .mintchkNm7_Y = CInt(strData(33))
            .mstrchkNm7 = strData(34).Trim

            .mblnchkNm8Flag = CBool(strData(35))
            .mintchkNm8_X = CInt(strData(36))
            .mintchkNm8_Y = CInt(strData(37))
            .mstrchkNm8 = strData(38).Trim

        End With
    End Sub

    ''' <summary>
    ''' Same field layout and length requirement as the checkbox converter (39 fields, label of
    ''' block n at 10 + 4 × (n − 1)), but it writes into gudtラジオボックス項目Data.
    ''' </summary>
    Private Sub subラジオボックス定義変換処理(ByVal strData() As String, ByVal intI As Integer)

        With gudtラジオボックス項目Data(intI)
            .mintFlag = CInt(strData(1))
            .mstrGbxNm = strData(2)
            .mintLocationX = CInt(strData(3))
            .mintLocationY = CInt(strData(4))
            .mintSizeWidth = CInt(strData(5))
            .mintSizeHeight = CInt(strData(6))
            .mblnchkNm1Flag = CBool(strData(7))
            .mintchkNm1_X = CInt(strData(8))
            .mintchkNm1_Y = CInt(strData(9))
            .mstrchkNm1 = strData(10).Trim

            .mblnchkNm2Flag = CBool(strData(11))
            .mintchkNm2_X = CInt(strData(12))
            .mintchkNm2_Y = CInt(strData(13))
            .mstrchkNm2 = strData(14).Trim

            .mblnchkNm3Flag = CBool(strData(15))
            .mintchkNm3_X = CInt(strData(16))
            .mintchkNm3_Y = CInt(strData(17))
            .mstrchkNm3 = strData(18).Trim

            .mblnchkNm4Flag = CBool(strData(19))
            .mintchkNm4_X = CInt(strData(20))
            .mintchkNm4_Y = CInt(strData(21))
            .mstrchkNm4 = strData(22).Trim

            .mblnchkNm5Flag = CBool(strData(23))
            .mintchkNm5_X = CInt(strData(24))
            .mintchkNm5_Y = CInt(strData(25))
            .mstrchkNm5 = strData(26).Trim

            .mblnchkNm6Flag = CBool(strData(27))
            .mintchkNm6_X = CInt(strData(28))
            .mintchkNm6_Y = CInt(strData(29))
            .mstrchkNm6 = strData(30).Trim

            .mblnchkNm7Flag = CBool(strData(31))
            .mintchkNm7_X = CInt(strData(32))
            .mintchkNm7_Y = CInt(strData(33))
            .mstrchkNm7 = strData(34).Trim

            .mblnchkNm8Flag = CBool(strData(35))
            .mintchkNm8_X = CInt(strData(36))
            .mintchkNm8_Y = CInt(strData(37))
            .mstrchkNm8 = strData(38).Trim

        End With
    End Sub

    ''' <summary>
    ''' Needs at least 19 fields, since field 18 is read unconditionally. Numeric fields go through
    ''' CInt/CLng, so empty or non-numeric text in any of them throws InvalidCastException.
    ''' </summary>
    Private Sub sub各項目定義変換処理(ByVal strData() As String, ByVal intI As Integer)

        With gudt項目Data(intI)
            .mstrName = strData(1).Trim
            .mintFlag = CInt(strData(2))
            .mintKey = CInt(strData(3))
            .mintPosX = CInt(strData(4))
            .mintPosY = CInt(strData(5))
            .mintIndex = CInt(strData(6))
            .mintTabStop = CInt(strData(7))
            .mintHome = CInt(strData(8))
            .mintOrder = CInt(strData(9))
            .mintNoteFlag = CInt(strData(10))
            .mstrNoteContents = strData(11)
            ' Field 12 is only parsed when the flag is 1. For any other flag it is ignored and
            ' mintToTxtFlag is forced to 0, so field 12 may then hold any text.
            If .mintFlag = 1 Then
                .mintToTxtFlag = CInt(strData(12))
            Else
                .mintToTxtFlag = 0
            End If
            ' Slots 16 (品番), 25 and 26 keep their initial range as text, and only the To value is
            ' trimmed. Every other slot converts fields 13 and 14 to Long, so "001" in slot 3
            ' becomes 1, while the same text in slot 16 stays "001".
            Select Case intI
                Case 16, 25, 26
                    .mstrInitFrom = strData(13)
                    .mstrInitTo = strData(14).Trim
                Case Else
                    .mlngInitFrom = CLng(strData(13))
                    .mlngInitTo = CLng(strData(14))
            End Select
            .mintNnsMaxByte = CInt(strData(15))
            .mintCopyFlag = CInt(strData(16))
            .mstrMemo1 = strData(17)
            .mstrMemo2 = strData(18)

        End With

    End Sub


    '=====================================
    '　Ｃｏｍｍａｎｄの内部配列に格納
    '=====================================
    Private Sub subＣｏｍｍａｎｄ項目定義変換処理(ByVal strData() As String)
        Dim intLoopCnt As Integer
        ' Element i goes into gudtCommandData(i + 1), for i from 0 to 4. Elements beyond the fifth
        ' are ignored, and fewer elements leave the remaining slots unchanged. An empty command
        ' string splits into one empty element, so only slot 1 is set, to an empty string.
        For intLoopCnt = 0 To strData.GetUpperBound(0)
            Select Case intLoopCnt
                Case 0
                    gudtCommandData(1).mstrConnand = strData(0)
                Case 1
                    gudtCommandData(2).mstrConnand = strData(1)
                Case 2
                    gudtCommandData(3).mstrConnand = strData(2)
                Case 3
                    gudtCommandData(4).mstrConnand = strData(3)
                Case 4
                    gudtCommandData(5).mstrConnand = strData(4)
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Copies fields 1 to 30 verbatim, without trimming, into header names 1 to 30. The string
    ''' therefore needs at least 31 fields or the copy stops with IndexOutOfRangeException.
    ''' </summary>
    Private Sub sub帳票ヘッダー項目定義変換処理(ByVal strData() As String, ByVal intI As Integer)

        With gudt帳票ヘッダー項目Data(intI)
            .mstrHeaderNm1 = strData(1)
            .mstrHeaderNm2 = strData(2)
            .mstrHeaderNm3 = strData(3)
            .mstrHeaderNm4 = strData(4)
            .mstrHeaderNm5 = strData(5)
            .mstrHeaderNm6 = strData(6)
            .mstrHeaderNm7 = strData(7)
            .mstrHeaderNm8 = strData(8)
            .mstrHeaderNm9 = strData(9)
            .mstrHeaderNm10 = strData(10)
            .mstrHeaderNm11 = strData(11)
            .mstrHeaderNm12 = strData(12)
            .mstrHeaderNm13 = strData(13)
            .mstrHeaderNm14 = strData(14)
            .mstrHeaderNm15 = strData(15)
            .mstrHeaderNm16 = strData(16)
            .mstrHeaderNm17 = strData(17)
            .mstrHeaderNm18 = strData(18)
            .mstrHeaderNm19 = strData(19)
            .mstrHeaderNm20 = strData(20)
            .mstrHeaderNm21 = strData(21)
            .mstrHeaderNm22 = strData(22)
            .mstrHeaderNm23 = strData(23)
            .mstrHeaderNm24 = strData(24)
            .mstrHeaderNm25 = strData(25)
            .mstrHeaderNm26 = strData(26)
            .mstrHeaderNm27 = strData(27)
            .mstrHeaderNm28 = strData(28)
            .mstrHeaderNm29 = strData(29)
            .mstrHeaderNm30 = strData(30)
        End With
    End Sub

    ''' <summary>
    ''' SQL文実行
    ''' </summary>
    ''' <param name="strSQL">実行するSQL文</param>
    ''' <returns>実行したレコード数。例外発生時、-1</returns>
    Private Function FncSQL_write_Exec_No(ByVal strSQL As String) As Integer
        ' The same command object is reused for every call, so text, connection and transaction
        ' are reassigned each time. Nothing here commits; committing is left to the caller that
        ' owns mtrnOracle.
        Try
            ' テキストとデータベース接続設定
            With mcmdMate
                .CommandType = CommandType.Text
                .CommandText = strSQL
                .Connection = mcnnMate
            End With

            ' トランザクションの設定
            mcmdMate.Transaction = mtrnOracle

            ' SQL文実行
            Return mcmdMate.ExecuteNonQuery()
        Catch ex As Exception
            ' Any failure rolls back the whole shared transaction, including statements run
            ' earlier through this method, before the SQL text is logged. Once rolled back, the
            ' transaction object cannot be used again.
            mtrnOracle.Rollback()
            gobjCommDB.psbログ出力ERR(gstrPGMID, strSQL, Nothing)
            ' -1 is the failure signal, so callers must check for it before going on with further
            ' statements or a commit.
            FncSQL_write_Exec_No = -1
            Exit Function
        End Try
    End Function

    Public Sub gFrmプリント範囲_TxtIn(ByVal e As Integer)
        Select Case e
        End Select
    End Sub

    ''' <summary>
    ''' The title must be stored in name slot 0 before mcntHP_Disp runs, so that the redraw shows
    ''' it. Focus is then moved to the store From box.
    ''' </summary>
    Public Sub gFrmプリント範囲_ShownGo()
        With gFrmプリント範囲
            .CntHP.mcntHP_NAME(0) = gHeaderTitle
            .CntHP.mcntHP_Disp()
            .txt店舗From.Focus()
        End With
    End Sub

End Class
