' Copies product attributes from the SYOHN master into IDOTZ rows, and loads the form's
' screen-definition XML, writing a default file first when none exists. The two update functions
' follow one pattern. The flags gblnSELECT(1) to (7) choose which attribute columns are copied,
' the range and store globals build the WHERE clause, FncSQL_write_Exec_No runs the text, and the
' affected row count goes into gintExec_Co(38). The TENPO variant assigns that counter and the
' ATEN variant adds to it, so calling TENPO first and ATEN second leaves the total of both. The
' read routine stores the resolved path in mstrXml画面定義_File, which subXML_NoFile reuses as the
' file it creates; both successful branches end by handing mXml画面定義 to subXml_to_項目Data.
Option Strict Off
Option Explicit On

Imports System.Xml.Serialization
Imports System.IO
Imports System.Text

Partial Public Class mFrmMT1296
	Inherits System.Windows.Forms.Form
    'Xmlデータファイル名称
    'Xmlデータファイル名称
    'エンコード(Shift JIS)

    '========================================================================================
    '   機能      : データ更新（IDOTZ) スーパー（ TENPO/KEIKAN )
    '   返り値    : True  - 終了  False - エラー終了
    '   機能説明  : 引数の権限により、対象レコードを更新する。
    '========================================================================================
    Private Function FncIDOTZ_UpDate_TENPO() As Boolean

        ' Holds the count returned by FncSQL_write_Exec_No, where -1 is the failure signal tested
        ' after execution and any other value is the number of IDOTZ rows changed.
        Dim intSQLCnt As Integer
        ' The whole statement is built as one string with every value embedded as a literal, so
        ' nothing is passed to the executor as a parameter and each number appears exactly as the
        ' global converts to text.
        Dim strSQLstr As String
        Dim blnRet As Boolean

        ' Starts as success and becomes False only when the executor reports -1, so an update that
        ' matches no rows still returns True.
        blnRet = True

        '----------------------------------------------------------------------------
        ' SQLの生成
        '----------------------------------------------------------------------------
        strSQLstr = ""
        ' Uses the multi-column form SET (list) = (SELECT list), so the target list built here and
        ' the select list built after it must have the same number of items in the same order, or
        ' the statement is rejected.
        strSQLstr = strSQLstr & " UPDATE  IDOTZ A SET " & vbNewLine
        ' These five audit columns are updated on every run and pair with the first five values of
        ' the select list: the date twice, the time, the terminal and the program id.
        strSQLstr = strSQLstr & " ( HENDATE , KOSDATE , KOSTIME , TNMTNO  ,PGMID " & vbNewLine

        ' Each flag adds its target columns here and its source columns again in the select block,
        ' tested in the same order so both lists stay aligned. Example: with flags 1 and 5 set and
        ' gintCOLOR = 0, the targets are HENDATE, KOSDATE, KOSTIME, TNMTNO, PGMID, A.BUMON,
        ' A.ABUMON and A.COLONO, which is eight, matched by eight values ending B.BUMON, B.BUMON,
        ' B.COLONO.
        If gblnSELECT(1) = True Then
            ' Flag 1 is the only flag that adds two target columns, and both of them receive the
            ' master's BUMON value in the select list.
            strSQLstr = strSQLstr & " , A.BUMON , A.ABUMON "
        End If
        ' Flags 2, 3, 4 and 7 each add one column with the same name on both sides, so the value
        ' is copied straight from the master column of that name.
        If gblnSELECT(2) = True Then
            strSQLstr = strSQLstr & " , A.SIIRE "
        End If
        If gblnSELECT(3) = True Then
            strSQLstr = strSQLstr & " , A.MAKER "
        End If
        If gblnSELECT(4) = True Then
            strSQLstr = strSQLstr & " , A.HINBAN "
        End If
        ' Flag 5 adds exactly one colour column, and which one depends on gintCOLOR.
        If gblnSELECT(5) = True Then
            ' A gintCOLOR of 0 selects COLONO and any other value selects COLOR. The select block
            ' tests the same value, so the target and source names match as long as gintCOLOR does
            ' not change between the two tests.
            If gintCOLOR = 0 Then
                strSQLstr = strSQLstr & " , A.COLONO "
            Else
                strSQLstr = strSQLstr & " , A.COLOR "
            End If
        End If
        ' Flag 6 adds exactly one size column, and which one depends on gintSIZE.
        If gblnSELECT(6) = True Then
            ' A gintSIZE of 0 selects SIZENO and any other value selects SSIZE, mirrored by the
            ' same test in the select block.
            If gintSIZE = 0 Then
                strSQLstr = strSQLstr & " , A.SIZENO "
            Else
                strSQLstr = strSQLstr & " , A.SSIZE "
            End If
        End If
        If gblnSELECT(7) = True Then
            strSQLstr = strSQLstr & " , A.KISETU "
        End If

        ' Closes the target list; the parenthesised subquery that follows must supply one value
        ' per target column.
        strSQLstr = strSQLstr & " )  = " & vbNewLine
        ' The fixed values are the same for every updated row. gintDate fills both HENDATE and
        ' KOSDATE, followed by the time, the terminal and the program id. Only the program id is
        ' wrapped in quotes; the other four go in as bare numbers.
        strSQLstr = strSQLstr & " ( SELECT " & gintDate & "," & gintDate & "," & gintTime & "," & gintIni端末 & ",'" & gstrPGMID & "'" & vbNewLine

        ' This block must mirror the flag tests of the target list one for one. Adding a column to
        ' one block without the other makes the column and value counts differ, and the statement
        ' fails with -1.
        If gblnSELECT(1) = True Then
            strSQLstr = strSQLstr & " , B.BUMON , B.BUMON "
        End If
        ' Source values come from the master alias B, each one the counterpart of the target
        ' column its flag added above.
        If gblnSELECT(2) = True Then
            strSQLstr = strSQLstr & " , B.SIIRE "
        End If
        If gblnSELECT(3) = True Then
            strSQLstr = strSQLstr & " , B.MAKER "
        End If
        If gblnSELECT(4) = True Then
            strSQLstr = strSQLstr & " , B.HINBAN "
        End If
        If gblnSELECT(5) = True Then
            If gintCOLOR = 0 Then
                strSQLstr = strSQLstr & " , B.COLONO "
            Else
                strSQLstr = strSQLstr & " , B.COLOR "
            End If
        End If
        ' The size choice reads gintSIZE again, so the source column is SIZENO or SSIZE exactly as
        ' in the target list.
        If gblnSELECT(6) = True Then
            If gintSIZE = 0 Then
                strSQLstr = strSQLstr & " , B.SIZENO "
            Else
                strSQLstr = strSQLstr & " , B.SSIZE "
            End If
        End If
        If gblnSELECT(7) = True Then
            strSQLstr = strSQLstr & " , B.KISETU "
        End If

        ' Ends the select list so that FROM starts on its own line.
        strSQLstr = strSQLstr & vbNewLine

        ' The subquery is correlated to each IDOTZ row and reads the SYOHN row of the same
        ' company, store and product code.
        strSQLstr = strSQLstr & " FROM SYOHN B " & vbNewLine
        ' Company equality ties the master row to the target row's own company.
        strSQLstr = strSQLstr & " WHERE A.KAISYA = B.KAISYA " & vbNewLine
        ' Store key: the master row must belong to the store held in the IDOTZ row's TENPO column.
        strSQLstr = strSQLstr & "   AND A.TENPO = B.TENPO " & vbNewLine
        ' IDOTZ keeps the product code in JAN while SYOHN keeps it in CD, so these two columns are
        ' joined.
        strSQLstr = strSQLstr & "   AND A.JAN   = B.CD " & vbNewLine
        ' A correlated subquery used in SET must give exactly one row per target row. The EXISTS
        ' test below guarantees at least one, but two SYOHN rows with the same company, store and
        ' code would make the statement fail.
        strSQLstr = strSQLstr & " ) " & vbNewLine

        ' The outer WHERE decides which IDOTZ rows are updated at all; the subquery above only
        ' supplies their new values.
        strSQLstr = strSQLstr & "  WHERE "
        ' The company comes from gintIni会社. The EXISTS test compares C.KAISYA to the same literal,
        ' which equals A.KAISYA for every row this clause admits.
        strSQLstr = strSQLstr & "        A.KAISYA = " & gintIni会社 & vbNewLine

        ' BETWEEN includes both ends, so rows dated exactly gintS_Date or gintE_Date are updated.
        ' If the start is later than the end, no row matches and the count is zero, which still
        ' returns True.
        strSQLstr = strSQLstr & "    AND A.S_DATE  BETWEEN " & gintS_Date & " AND " & gintE_Date & vbNewLine

        ' The JAN bounds are inserted unquoted, so the codes are compared as numbers, inclusive at
        ' both ends.
        strSQLstr = strSQLstr & "    AND A.JAN    BETWEEN " & glngJAN_S & " AND " & glngJAN_E & vbNewLine

        ' A value of 99999 in gintIni処理店舗 means no single store is fixed, so the TENPO_S to
        ' TENPO_E range applies. Any other value limits the update to that one store and the range
        ' fields are ignored. Example: a value of 12 produces "A.TENPO = 12" whatever the range
        ' holds.
        If gintIni処理店舗 = 99999 Then
            ' Both range ends are inclusive, so TENPO_S = TENPO_E selects a single store.
            strSQLstr = strSQLstr & "    AND A.TENPO  BETWEEN " & gintTENPO_S & " AND " & gintTENPO_E & vbNewLine
        Else
            strSQLstr = strSQLstr & "    AND A.TENPO = " & gintIni処理店舗 & vbNewLine
        End If
        ' Only rows whose DELDATE is 0 or 99999999 are touched; a row with any other DELDATE is
        ' left unchanged.
        strSQLstr = strSQLstr & "    AND A.DELDATE IN ( 0 , 99999999 ) " & vbNewLine
        ' EXISTS limits the update to products that SYOHN lists for the same store and code with
        ' BUMON and SIIRE inside the chosen ranges. Without it, every IDOTZ row in the ranges
        ' above would be updated, and a row with no master match would receive NULLs from the
        ' subquery.
        strSQLstr = strSQLstr & " AND EXISTS ( SELECT 1 FROM SYOHN C " & vbNewLine
        strSQLstr = strSQLstr & "               WHERE C.KAISYA = " & gintIni会社 & vbNewLine
        strSQLstr = strSQLstr & "                 AND A.TENPO = C.TENPO " & vbNewLine
        ' The department and supplier ranges are tested against the master's current values in C,
        ' not against the values the IDOTZ row holds before this update.
        strSQLstr = strSQLstr & "                 AND C.BUMON  BETWEEN " & gintBUMON_S & " AND " & gintBUMON_E & vbNewLine
        strSQLstr = strSQLstr & "                 AND C.SIIRE  BETWEEN " & gintSIIRE_S & " AND " & gintSIIRE_E & vbNewLine
        ' Ties the master row in C to the target row's product code, completing the same company,
        ' store and code key that the SET subquery uses.
        strSQLstr = strSQLstr & "                 AND A.JAN   = C.CD " & vbNewLine
        strSQLstr = strSQLstr & "            ) "

        ' Runs the finished text; the result is the number of affected rows, or -1 when execution
        ' failed.
        intSQLCnt = FncSQL_write_Exec_No(strSQLstr)

        ' Only -1 is treated as an error, and on that path the counter slot is not touched.
        If intSQLCnt = -1 Then
            blnRet = False
        Else
            ' Slot 38 is assigned, not added to, so this call discards any earlier value; the ATEN
            ' variant then adds its own count on top.
            gintExec_Co(38) = intSQLCnt
        End If

        ' Returns False only for the -1 result; zero updated rows still return True.
        FncIDOTZ_UpDate_TENPO = blnRet

    End Function

    '========================================================================================
    '   機能      : データ更新（IDOTZ) スーパー（ ATEN/KEIKAN )
    '   返り値    : True  - 終了  False - エラー終了
    '   機能説明  : 引数の権限により、対象レコードを更新する。
    '========================================================================================
    Private Function FncIDOTZ_UpDate_ATEN() As Boolean

        ' Same use as in the TENPO variant: -1 marks a failure and any other value is added to the
        ' shared counter.
        Dim intSQLCnt As Integer
        Dim strSQLstr As String
        Dim blnRet As Boolean

        ' As before, only an execution failure turns the result to False.
        blnRet = True

        '----------------------------------------------------------------------------
        ' SQLの生成
        '----------------------------------------------------------------------------
        strSQLstr = ""
        ' Builds the same statement as FncIDOTZ_UpDate_TENPO, except that the store used for the
        ' master lookup, the store filter and the EXISTS test is IDOTZ.ATEN instead of
        ' IDOTZ.TENPO.
        strSQLstr = strSQLstr & " UPDATE  IDOTZ A SET " & vbNewLine
        ' The audit columns and the flag-driven column pairs are identical to the TENPO variant,
        ' so a column added there has to be added here too.
        strSQLstr = strSQLstr & " ( HENDATE , KOSDATE , KOSTIME , TNMTNO  ,PGMID " & vbNewLine

        ' The flag tests must stay in the same order as the select block further down, so the
        ' target and value counts match.
        If gblnSELECT(1) = True Then
            strSQLstr = strSQLstr & " , A.BUMON , A.ABUMON "
        End If
        If gblnSELECT(2) = True Then
            strSQLstr = strSQLstr & " , A.SIIRE "
        End If
        If gblnSELECT(3) = True Then
            strSQLstr = strSQLstr & " , A.MAKER "
        End If
        If gblnSELECT(4) = True Then
            strSQLstr = strSQLstr & " , A.HINBAN "
        End If
        If gblnSELECT(5) = True Then
            ' The gintCOLOR and gintSIZE choices work as in the TENPO variant, and both are tested
            ' again in the select block.
            If gintCOLOR = 0 Then
                strSQLstr = strSQLstr & " , A.COLONO "
            Else
                strSQLstr = strSQLstr & " , A.COLOR "
            End If
        End If
        If gblnSELECT(6) = True Then
            If gintSIZE = 0 Then
                strSQLstr = strSQLstr & " , A.SIZENO "
            Else
                strSQLstr = strSQLstr & " , A.SSIZE "
            End If
        End If
        If gblnSELECT(7) = True Then
            strSQLstr = strSQLstr & " , A.KISETU "
        End If

        ' Closes the target list; the subquery must return exactly as many values as the columns
        ' named above.
        strSQLstr = strSQLstr & " )  = " & vbNewLine
        ' gintDate stamps both date columns, and the program id is the only quoted value.
        strSQLstr = strSQLstr & " ( SELECT " & gintDate & "," & gintDate & "," & gintTime & "," & gintIni端末 & ",'" & gstrPGMID & "'" & vbNewLine

        ' Source columns mirror the target list flag by flag, with BUMON again written into both
        ' department columns.
        If gblnSELECT(1) = True Then
            strSQLstr = strSQLstr & " , B.BUMON , B.BUMON "
        End If
        If gblnSELECT(2) = True Then
            strSQLstr = strSQLstr & " , B.SIIRE "
        End If
        If gblnSELECT(3) = True Then
            strSQLstr = strSQLstr & " , B.MAKER "
        End If
        If gblnSELECT(4) = True Then
            strSQLstr = strSQLstr & " , B.HINBAN "
        End If
        If gblnSELECT(5) = True Then
            If gintCOLOR = 0 Then
                strSQLstr = strSQLstr & " , B.COLONO "
            Else
                strSQLstr = strSQLstr & " , B.COLOR "
            End If
        End If
        If gblnSELECT(6) = True Then
            If gintSIZE = 0 Then
                strSQLstr = strSQLstr & " , B.SIZENO "
            Else
                strSQLstr = strSQLstr & " , B.SSIZE "
            End If
        End If
        If gblnSELECT(7) = True Then
            strSQLstr = strSQLstr & " , B.KISETU "
        End If

        strSQLstr = strSQLstr & vbNewLine

        ' The correlated subquery again reads one SYOHN row per target row.
        strSQLstr = strSQLstr & " FROM SYOHN B " & vbNewLine
        strSQLstr = strSQLstr & " WHERE A.KAISYA = B.KAISYA " & vbNewLine
        ' The master row is looked up by the store held in A.ATEN, so the copied attributes come
        ' from that store's SYOHN record, which can differ from the record of the row's TENPO
        ' store.
        strSQLstr = strSQLstr & "   AND A.ATEN = B.TENPO " & vbNewLine
        ' As in the TENPO variant, JAN in IDOTZ is matched to CD in SYOHN.
        strSQLstr = strSQLstr & "   AND A.JAN   = B.CD " & vbNewLine
        strSQLstr = strSQLstr & " ) " & vbNewLine

        strSQLstr = strSQLstr & "  WHERE "
        ' The company literal is shared by the outer filter and the EXISTS test, so both refer to
        ' the same company.
        strSQLstr = strSQLstr & "        A.KAISYA = " & gintIni会社 & vbNewLine

        ' The same inclusive date range as the TENPO variant, so both calls select rows from the
        ' same period.
        strSQLstr = strSQLstr & "    AND A.S_DATE  BETWEEN " & gintS_Date & " AND " & gintE_Date & vbNewLine

        ' The same inclusive numeric JAN range as the TENPO variant.
        strSQLstr = strSQLstr & "    AND A.JAN    BETWEEN " & glngJAN_S & " AND " & glngJAN_E & vbNewLine

        ' A value of 99999 again means the store range applies, but here it is tested against
        ' ATEN; any other value restricts ATEN to that one store.
        If gintIni処理店舗 = 99999 Then
            strSQLstr = strSQLstr & "    AND A.ATEN  BETWEEN " & gintTENPO_S & " AND " & gintTENPO_E & vbNewLine
        Else
            strSQLstr = strSQLstr & "    AND A.ATEN = " & gintIni処理店舗 & vbNewLine
        End If
        ' The same DELDATE rule: only 0 or 99999999 qualifies.
        strSQLstr = strSQLstr & "    AND A.DELDATE IN ( 0 , 99999999 ) " & vbNewLine
        ' The EXISTS test is keyed on ATEN like the subquery above, so the master row it finds is
        ' the one the SET reads.
        strSQLstr = strSQLstr & " AND EXISTS ( SELECT 1 FROM SYOHN C " & vbNewLine
        strSQLstr = strSQLstr & "               WHERE C.KAISYA = " & gintIni会社 & vbNewLine
        strSQLstr = strSQLstr & "                 AND A.ATEN = C.TENPO " & vbNewLine
        ' The department and supplier ranges are tested on the master row of the ATEN store.
        strSQLstr = strSQLstr & "                 AND C.BUMON  BETWEEN " & gintBUMON_S & " AND " & gintBUMON_E & vbNewLine
        strSQLstr = strSQLstr & "                 AND C.SIIRE  BETWEEN " & gintSIIRE_S & " AND " & gintSIIRE_E & vbNewLine
        strSQLstr = strSQLstr & "                 AND A.JAN   = C.CD " & vbNewLine
        strSQLstr = strSQLstr & "            ) "

        ' Same executor as the TENPO variant, returning -1 on failure.
        intSQLCnt = FncSQL_write_Exec_No(strSQLstr)

        If intSQLCnt = -1 Then
            blnRet = False
        Else
            ' Adds to slot 38 instead of assigning, so after the TENPO update and then this one,
            ' the slot holds the sum. Example: 120 rows from TENPO and 30 here leave 150. Called
            ' on its own, it adds to whatever the slot already held.
            gintExec_Co(38) += intSQLCnt
        End If

        ' False only when execution returned -1, and in that case the counter keeps its previous
        ' value.
        FncIDOTZ_UpDate_ATEN = blnRet

    End Function

    '**********************************************************************<<Foot>>
    '　機能：プリント用XMLデータファイル読込
    '
    '　　　　ファイルがない場合は初期データを作成する
    '********************************************************************************
    Private Sub subXml_画面定義_Read()
        ' Opened only in the file-exists branch and closed both on the normal path and in the
        ' Catch.
        Dim objStreamReader As StreamReader
        ' The Catch clause binds the exception to this local, and nothing reads it afterwards.
        Dim XmlErr As Exception  ' XMLエラーログ用

        '------------------------------------------------------------------------
        ' 帳票定義XMLファイルでのシステム種別対応（Ver4.0.0.0-0)
        '------------------------------------------------------------------------
        If gobjCommDB.gintSYS_TYPE = 1 Then
            ' システム種別=オフィス用の場合
            mstrXml画面定義_File = gobjCommDB.mstrSYSTEM_DIR & mstr画面定義_File
            ' For system type 1 a copy in the system directory takes priority. If it is absent,
            ' the path falls back to the application folder, so a default file created later goes
            ' into the application folder, not the system directory.
            If File.Exists(mstrXml画面定義_File) = False Then
                mstrXml画面定義_File = gstrAPL_PATH & mstr画面定義_File
            End If
        Else
            '上記以外
            mstrXml画面定義_File = gstrAPL_PATH & mstr画面定義_File
        End If

        ' When the resolved file exists it is loaded. Otherwise defaults are built and written
        ' first, then used. Both successful paths end with subXml_to_項目Data, so that call sees a
        ' filled mXml画面定義.
        If File.Exists(mstrXml画面定義_File) Then

            ' Reads with the same Shift_JIS encoding that subXML_NoFile writes with, so the
            ' Japanese labels survive a round trip.
            objStreamReader = New StreamReader(mstrXml画面定義_File, Shift_JIS)
            Try
                ' Deserializes the whole file into a new XmlData object that replaces mXml画面定義. A
                ' malformed file, or a root element that does not match, throws and lands in the
                ' Catch.
                mXml画面定義 = CType(serializer.Deserialize(objStreamReader), XmlData)
                ' Closed before the transfer so the file is not held open while subXml_to_項目Data
                ' runs.
                objStreamReader.Close()

                'Inputレコードをプロパティにセットする
                subXml_to_項目Data()

            Catch XmlErr
                '処理区分追加(2016/07/5 )
                With gobjCommDB
                    ' Any exception in the Try ends up here, including one raised by
                    ' subXml_to_項目Data. Message 90/90 is shown only when FncGET_MSG returns True;
                    ' otherwise the form closes without any message.
                    If .FncGET_MSG(90, 90) = True Then
                        ' Shows the text that FncGET_MSG left in mstrMsg_1 after a successful
                        ' lookup.
                        MsgBox(.mstrMsg_1)
                    End If
                End With

                ' Needed because a throw from Deserialize skips the Close in the Try. If the
                ' reader was already closed, closing it again has no effect.
                objStreamReader.Close()
                ' Closes the form instead of continuing without a loaded definition; control still
                ' returns normally from this sub afterwards.
                Me.Close()
            End Try

        Else
            ' Fills mXml画面定義 with built-in defaults and writes them to mstrXml画面定義_File, so the
            ' next start takes the file branch.
            Call subXML_NoFile()

            'Inputレコードをプロパティにセットする
            subXml_to_項目Data()
        End If
    End Sub

    '********************************************************************************
    '　機能：プリント用XmlデータファイルがNothingのとき、初期値をユーザーコントロールに設定する場合の処理
    '　引数：I/O  Information - 入力情報を返す
    '********************************************************************************
    Private Sub subXML_NoFile()
        '------------------------------------------------------------------------
        mXml画面定義.Xml名称 = _
                     "Dummy" & "," & _
                     "Name              " & "," & _
                     "Flag" & "," & _
                     "Key" & "," & _
                     "PosX" & "," & _
                     "PosY" & "," & _
                     "Inde" & "," & _
                     "Tabs" & "," & _
                     "Home" & "," & _
                     "Order" & "," & _
                     "Note" & "," & _
                     "NoteContents          " & "," & _
                     "ToTxtFlag" & "," & _
                     "InitFrom" & "," & _
                     "     InitTo       " & "," & _
                     "NnsMaxByte" & "," & _
                     "CopyFlag" & "," & _
                     "Memo1                                                      " & "," & _
                     "Meno2             " & ","

        '------------------------------------------------------------------------
        mXml画面定義.Xmlタイトル = _
                     "Dummy" & "," & _
                     "              " & "," & _
                     "0001" & "," & _
                     "000" & "," & _
                     "0000" & "," & _
                     "0000" & "," & _
                     "0000" & "," & _
                     "0000" & "," & _
                     "0999" & "," & _
                     "00000" & "," & _
                     "0000" & "," & _
                     "                      " & "," & _
                     "000000000" & "," & _
                     "0000000000000" & "," & _
                     "0000000000000" & "," & _
                     "0000000000" & "," & _
                     "00000000" & "," & _
                     "商品範囲明細再設定                                   " & "," & _
                     "                  " & ","

        '------------------------------------------------------------------------
        mXml画面定義.Xml店舗 = _
                     "Dummy" & "," & _
                     "店舗コード*:      " & "," & _
                     "0001" & "," & _
                     "000" & "," & _
                     "0220" & "," & _
                     "0100" & "," & _
                     "0001" & "," & _
                     "0001" & "," & _
                     "0003" & "," & _
                     "00001" & "," & _
                     "0000" & "," & _
                     "店舗                  " & "," & _
                     "000000001" & "," & _
                     "0000000000000" & "," & _
                     "0000000099999" & "," & _
                     "0000000005" & "," & _
                     "00000001" & "," & _
                     "店舗を設定してください。　０－９９９９９                   " & "," & _
                     "                  " & ","

        '------------------------------------------------------------------------
        mXml画面定義.Xml年月 = _
                     "Dummy" & "," & _
                     "基準年月*:        " & "," & _
                     "0000" & "," & _
                     "000" & "," & _
                     "0220" & "," & _
                     "0180" & "," & _
                     "0000" & "," & _
                     "0000" & "," & _
                     "0900" & "," & _
                     "00000" & "," & _
                     "0002" & "," & _
                     "年月                  " & "," & _
                     "000000001" & "," & _
                     "0000000000000" & "," & _
                     "0000000999999" & "," & _
                     "0000000008" & "," & _
                     "00000000" & "," & _
                     "年月を設定してください。                                   " & "," & _
                     "                  " & ","

        '------------------------------------------------------------------------
        mXml画面定義.Xml日付 = _
                     "Dummy" & "," & _
                     "対象日付*:        " & "," & _
                     "0001" & "," & _
                     "000" & "," & _
                     "0220" & "," & _
                     "0460" & "," & _
                     "0005" & "," & _
                     "0001" & "," & _
                     "0900" & "," & _
                     "00000" & "," & _
                     "0002" & "," & _
                     "日付                  " & "," & _
                     "000000001" & "," & _
                     "0000000000000" & "," & _
                     "0000088888888" & "," & _
                     "0000000010" & "," & _
                     "00000000" & "," & _
                     "範囲日付を設定してください。                                   " & "," & _
                     "                  " & ","

        '------------------------------------------------------------------------
        mXml画面定義.Xml大分類 = _
                     "Dummy" & "," & _
                     "大分類*:        " & "," & _
                     "0000" & "," & _
                     "000" & "," & _
                     "0220" & "," & _
                     "0215" & "," & _
                     "0000" & "," & _
                     "0000" & "," & _
                     "0007" & "," & _
                     "00000" & "," & _
                     "0000" & "," & _
                     "大分類                " & "," & _
                     "000000001" & "," & _
                     "0000000000000" & "," & _
                     "0000000009999" & "," & _
                     "0000000004" & "," & _
                     "00000001" & "," & _
                     "大分類を設定してください。　０－９９９９                   " & "," & _
                     "                  " & ","

        '------------------------------------------------------------------------
        mXml画面定義.Xml分類 = _
                     "Dummy" & "," & _
                     "分類*:            " & "," & _
                     "0000" & "," & _
                     "000" & "," & _
                     "0220" & "," & _
                     "0200" & "," & _
                     "0000" & "," & _
                     "0000" & "," & _
                     "0006" & "," & _
                     "00000" & "," & _
                     "0000" & "," & _
                     "分類                  " & "," & _
                     "000000001" & "," & _
                     "0000000000000" & "," & _
                     "0000000009999" & "," & _
                     "0000000004" & "," & _
                     "00000001" & "," & _
                     "分類を設定してください。　０－９９９９                     " & "," & _
                     "                  " & ","

        '------------------------------------------------------------------------
        mXml画面定義.Xml部門 = _
                     "Dummy" & "," & _
                     "部門*:      　    " & "," & _
                     "0001" & "," & _
                     "000" & "," & _
                     "0220" & "," & _
                     "0150" & "," & _
                     "0002" & "," & _
                     "0001" & "," & _
                     "0005" & "," & _
                     "00001" & "," & _
                     "0000" & "," & _
                     "部門                  " & "," & _
                     "000000001" & "," & _
                     "0000000000000" & "," & _
                     "0000000009999" & "," & _
                     "0000000004" & "," & _
                     "00000001" & "," & _
                     "部門を設定してください。　０－９９９９                     " & "," & _
                     "                  " & ","

        '------------------------------------------------------------------------
        mXml画面定義.Xml仕入先 = _
                     "Dummy" & "," & _
                     "仕入先*:        " & "," & _
                     "0001" & "," & _
                     "000" & "," & _
                     "0220" & "," & _
                     "0200" & "," & _
                     "0003" & "," & _
                     "0001" & "," & _
                     "0008" & "," & _
                     "00001" & "," & _
                     "0000" & "," & _
                     "仕入先                " & "," & _
                     "000000001" & "," & _
                     "0000000000000" & "," & _
                     "0000000999999" & "," & _
                     "0000000006" & "," & _
                     "00000001" & "," & _
                     "仕入先を設定してください。　０－９９９９９９               " & "," & _
                     "                  " & ","

        '------------------------------------------------------------------------
        mXml画面定義.Xmlメーカー = _
                     "Dummy" & "," & _
                     "メーカー*:    " & "," & _
                     "0000" & "," & _
                     "000" & "," & _
                     "0220" & "," & _
                     "0250" & "," & _
                     "0000" & "," & _
                     "0000" & "," & _
                     "0009" & "," & _
                     "00001" & "," & _
                     "0000" & "," & _
                     "メーカー              " & "," & _
                     "000000001" & "," & _
                     "0000000000000" & "," & _
                     "0000999999999" & "," & _
                     "0000000009" & "," & _
                     "00000001" & "," & _
                     "メーカーを設定してください。　０－９９９９９９９９９       " & "," & _
                     "                  " & ","

        '------------------------------------------------------------------------
        mXml画面定義.Xml商品 = _
                     "Dummy" & "," & _
                     "商品*:            " & "," & _
                     "0001" & "," & _
                     "000" & "," & _
                     "0220" & "," & _
                     "0250" & "," & _
                     "0004" & "," & _
                     "0001" & "," & _
                     "0101" & "," & _
                     "00001" & "," & _
                     "0000" & "," & _
                     "商品　　              " & "," & _
                     "000000001" & "," & _
                     "0000000000000" & "," & _
                     "9999999999999" & "," & _
                     "0000000013" & "," & _
                     "00000001" & "," & _
                     "商品を設定してください。　０－９９９９９９９９９           " & "," & _
                     "                  " & ","

        '------------------------------------------------------------------------
        mXml画面定義.Xml得意先 = _
                     "Dummy" & "," & _
                     "顧客*:          " & "," & _
                     "0000" & "," & _
                     "000" & "," & _
                     "0220" & "," & _
                     "0300" & "," & _
                     "0000" & "," & _
                     "0000" & "," & _
                     "0022" & "," & _
                     "00001" & "," & _
                     "0000" & "," & _
                     "得意先　              " & "," & _
                     "000000001" & "," & _
                     "0000000000001" & "," & _
                     "9999999999999" & "," & _
                     "0000000005" & "," & _
                     "00000001" & "," & _
                     "得意先を設定してください。　０－９９９９９９９９９         " & "," & _
                     "                  " & ","

        '------------------------------------------------------------------------
        mXml画面定義.Xml担当者 = _
                     "Dummy" & "," & _
                     "担当者*:   　   " & "," & _
                     "0000" & "," & _
                     "000" & "," & _
                     "0220" & "," & _
                     "0234" & "," & _
                     "0000" & "," & _
                     "0000" & "," & _
                     "0014" & "," & _
                     "00001" & "," & _
                     "0000" & "," & _
                     "担当者　　            " & "," & _
                     "000000001" & "," & _
                     "0000000000000" & "," & _
                     "0000000099999" & "," & _
                     "0000000005" & "," & _
                     "00000001" & "," & _
                     "担当者を設定してください。　０－９９９９９９９９９         " & "," & _
                     "                  " & ","

        '------------------------------------------------------------------------
        mXml画面定義.Xmlクラス = _
                     "Dummy" & "," & _
                     "クラス*:   　   " & "," & _
                     "0000" & "," & _
                     "000" & "," & _
                     "0220" & "," & _
                     "0498" & "," & _
                     "0000" & "," & _
                     "0000" & "," & _
                     "0023" & "," & _
                     "00001" & "," & _
                     "0000" & "," & _
                     "クラス　　            " & "," & _
                     "000000001" & "," & _
                     "0000000000000" & "," & _
                     "0000000009999" & "," & _
                     "0000000004" & "," & _
                     "00000001" & "," & _
                     "クラスを設定してください。　０－９９９９                   " & "," & _
                     "                  " & ","

        '***************************************************************************************
        '                       ユーザー設定領域
        '＊外部ユーザーはセットしなくても良いが、下記コード雛型を使用して設定可能です
        '***************************************************************************************
        '------------------------------------------------------------------------
        'サンプル 委託
        mXml画面定義.Xml委託 = _
                     "Dummy" & "," & _
                     "ランク設定 :      " & "," & _
                     "0000" & "," & _
                     "000" & "," & _
                     "0220" & "," & _
                     "0480" & "," & _
                     "0000" & "," & _
                     "0000" & "," & _
                     "0999" & "," & _
                     "00001" & "," & _
                     "0001" & "," & _
                     "　　                  " & "," & _
                     "000000001" & "," & _
                     "0000000000070" & "," & _
                     "0000000000090" & "," & _
                     "0000000002" & "," & _
                     "00000000" & "," & _
                     "ＡＢランクの累積構成比を設定してください。　             　　　" & "," & _
                     "                  " & ","

        '------------------------------------------------------------------------
        'サンプル レポート
        mXml画面定義.Xmlレポート = _
                     "Dummy" & "," & _
                     "対象在庫 :    " & "," & _
                     "0000" & "," & _
                     "000" & "," & _
                     "0220" & "," & _
                     "0400" & "," & _
                     "0000" & "," & _
                     "0000" & "," & _
                     "0999" & "," & _
                     "00001" & "," & _
                     "0000" & "," & _
                     "対象在庫　　          " & "," & _
                     "000000001" & "," & _
                     "         -100" & "," & _
                     "0000000099999" & "," & _
                     "0000000005" & "," & _
                     "00000000" & "," & _
                     "対象在庫数を設定してください。　０－９９９９  　　       " & "," & _
                     "                  " & ","

        'サンプル レジ番号
        mXml画面定義.Xmlレジ = _
                     "Dummy" & "," & _
                     "レジ番号 :        " & "," & _
                     "0000" & "," & _
                     "000" & "," & _
                     "0220" & "," & _
                     "0430" & "," & _
                     "0000" & "," & _
                     "0000" & "," & _
                     "0999" & "," & _
                     "00001" & "," & _
                     "0000" & "," & _
                     "レジ番号　            " & "," & _
                     "000000001" & "," & _
                     "0000000000000" & "," & _
                     "0000000009999" & "," & _
                     "0000000004" & "," & _
                     "00000001" & "," & _
                     "レジ番号を設定してください。　０－９９９９  　　      　　 " & "," & _
                     "                  " & ","

        'サンプル 品番
        mXml画面定義.Xml品番 = _
                     "Dummy" & "," & _
                     "品番*: 　　　　   " & "," & _
                     "0000" & "," & _
                     "000" & "," & _
                     "0270" & "," & _
                     "0253" & "," & _
                     "0000" & "," & _
                     "0000" & "," & _
                     "0030" & "," & _
                     "00001" & "," & _
                     "0000" & "," & _
                     "品番番号　            " & "," & _
                     "000000000" & "," & _
                     "" & "," & _
                     "zzzzzzzzzzzzzzz" & "," & _
                     "0000000015" & "," & _
                     "00000001" & "," & _
                     "品番を設定してください。　　　　　　　　　　　　     　　  " & "," & _
                     "                  " & ","

        '------------------------------------------------------------------------
        'サンプル 色コード
        mXml画面定義.Xmlカラー = _
                     "Dummy" & "," & _
                     "カラー*: 　　   " & "," & _
                     "0000" & "," & _
                     "021" & "," & _
                     "0270" & "," & _
                     "0278" & "," & _
                     "0000" & "," & _
                     "0000" & "," & _
                     "1308" & "," & _
                     "00001" & "," & _
                     "0000" & "," & _
                     "カラー　　            " & "," & _
                     "000000000" & "," & _
                     "0000000000000" & "," & _
                     "0000000009999" & "," & _
                     "0000000003" & "," & _
                     "00000001" & "," & _
                     "カラー番号を設定してください。　　　　　　　　　　　　     " & "," & _
                     "                  " & ","

        '------------------------------------------------------------------------
        'サンプル サイズコード
        mXml画面定義.Xmlサイズ = _
                     "Dummy" & "," & _
                     "サイズ*:   　   " & "," & _
                     "0000" & "," & _
                     "021" & "," & _
                     "0270" & "," & _
                     "0303" & "," & _
                     "0000" & "," & _
                     "0000" & "," & _
                     "1306" & "," & _
                     "00001" & "," & _
                     "0000" & "," & _
                     "サイズ                " & "," & _
                     "000000000" & "," & _
                     "0000000000000" & "," & _
                     "0000000009999" & "," & _
                     "0000000003" & "," & _
                     "00000001" & "," & _
                     "サイズ番号を設定してください。　　　　　　　　　　　　     " & "," & _
                     "                  " & ","

        '------------------------------------------------------------------------
        'サンプル　季節
        mXml画面定義.Xml季節 = _
                     "Dummy" & "," & _
                     "季節*:     　　   " & "," & _
                     "0000" & "," & _
                     "021" & "," & _
                     "0270" & "," & _
                     "0328" & "," & _
                     "0000" & "," & _
                     "0000" & "," & _
                     "1303" & "," & _
                     "00001" & "," & _
                     "0000" & "," & _
                     "季節　　              " & "," & _
                     "000000000" & "," & _
                     "0000000000000" & "," & _
                     "0000000009999" & "," & _
                     "0000000001" & "," & _
                     "00000001" & "," & _
                     "季節番号を設定してください。　　　　　　　　　　　　   " & "," & _
                     "                  " & ","

        '------------------------------------------------------------------------
        'サンプル　年月日
        mXml画面定義.Xml年月日 = _
                     "Dummy" & "," & _
                     "  仕入期間*:    " & "," & _
                     "0000" & "," & _
                     "001" & "," & _
                     "0220" & "," & _
                     "0215" & "," & _
                     "0000" & "," & _
                     "0000" & "," & _
                     "0900" & "," & _
                     "00001" & "," & _
                     "0002" & "," & _
                     "年月日                " & "," & _
                     "000000001" & "," & _
                     "0000000000000" & "," & _
                     "0000099999999" & "," & _
                     "0000000008" & "," & _
                     "00000000" & "," & _
                     "仕入対象期間を設定してください。                                 " & "," & _
                     "                  " & ","


        '------------------------------------------------------------------------
        'サンプル　年月日２
        mXml画面定義.Xml年月日２ = _
                     "Dummy" & "," & _
                     "売上期間*:    " & "," & _
                     "0000" & "," & _
                     "001" & "," & _
                     "0220" & "," & _
                     "0265" & "," & _
                     "0000" & "," & _
                     "0000" & "," & _
                     "0900" & "," & _
                     "00000" & "," & _
                     "0002" & "," & _
                     "年月日                " & "," & _
                     "000000001" & "," & _
                     "0000000000000" & "," & _
                     "0000099999999" & "," & _
                     "0000000008" & "," & _
                     "00000000" & "," & _
                     "売上対象期間を設定してください。                                 " & "," & _
                     "                  " & ","

        '------------------------------------------------------------------------
        'サンプル　年月日３
        mXml画面定義.Xml年月日３ = _
                     "Dummy" & "," & _
                     "年月日３*:    " & "," & _
                     "0000" & "," & _
                     "001" & "," & _
                     "0220" & "," & _
                     "0486" & "," & _
                     "0000" & "," & _
                     "0000" & "," & _
                     "0900" & "," & _
                     "00000" & "," & _
                     "0002" & "," & _
                     "年月日                " & "," & _
                     "000000001" & "," & _
                     "0000000000000" & "," & _
                     "0000099999999" & "," & _
                     "0000000008" & "," & _
                     "00000000" & "," & _
                     "年月日を設定してください。                                 " & "," & _
                     "                  " & ","


        '------------------------------------------------------------------------
        'サンプル　年月日４
        mXml画面定義.Xml年月日４ = _
                     "Dummy" & "," & _
                     "年月日４*:    " & "," & _
                     "0000" & "," & _
                     "001" & "," & _
                     "0220" & "," & _
                     "0536" & "," & _
                     "0000" & "," & _
                     "0000" & "," & _
                     "0900" & "," & _
                     "00000" & "," & _
                     "0002" & "," & _
                     "年月日                " & "," & _
                     "000000001" & "," & _
                     "0000000000000" & "," & _
                     "0000099999999" & "," & _
                     "0000000008" & "," & _
                     "00000000" & "," & _
                     "年月日を設定してください。                                 " & "," & _
                     "                  " & ","

        'サンプル　年月日５
        mXml画面定義.Xml年月日５ = _
                     "Dummy" & "," & _
                     "年月日５*:    " & "," & _
                     "0000" & "," & _
                     "001" & "," & _
                     "0220" & "," & _
                     "0536" & "," & _
                     "0000" & "," & _
                     "0000" & "," & _
                     "0900" & "," & _
                     "00000" & "," & _
                     "0002" & "," & _
                     "年月日                " & "," & _
                     "000000001" & "," & _
                     "0000000000000" & "," & _
                     "0000099999999" & "," & _
                     "0000000008" & "," & _
                     "00000000" & "," & _
                     "年月日を設定してください。                                 " & "," & _
                     "                  " & ","

        '****************************************************************************************************
        'サンプル　カラー名称
        mXml画面定義.Xmlカラー名称 = _
                     "Dummy" & "," & _
                     "カラー名称 :" & "," & _
                     "0000" & "," & _
                     "012" & "," & _
                     "0270" & "," & _
                     "0353" & "," & _
                     "0000" & "," & _
                     "0000" & "," & _
                     "0000" & "," & _
                     "00000" & "," & _
                     "0000" & "," & _
                     "                      " & "," & _
                     "000000000" & "," & _
                     "" & "," & _
                     "zzzzzzzzzz" & "," & _
                     "0000000010" & "," & _
                     "00000001" & "," & _
                     "カラー名称を設定してください。　                               " & "," & _
                     "                  " & ","

        'サンプル　サイズ名称
        mXml画面定義.Xmlサイズ名称 = _
                     "Dummy" & "," & _
                     "サイズ名称 :" & "," & _
                     "0000" & "," & _
                     "013" & "," & _
                     "0270" & "," & _
                     "0378" & "," & _
                     "0000" & "," & _
                     "0000" & "," & _
                     "0000" & "," & _
                     "00000" & "," & _
                     "0000" & "," & _
                     "                      " & "," & _
                     "000000000" & "," & _
                     "" & "," & _
                     "zzzzzzzzzz" & "," & _
                     "0000000010" & "," & _
                     "00000001" & "," & _
                     "サイズ名称を設定してください。　                               " & "," & _
                     "                  " & ","

        '------------------------------------------------------------------------
        'チェックボックス1
        mXml画面定義.Xmlチェック1 = _
                     "Dummy" & "," & _
                     "1,対象項目　    " & "," & _
                     "050,320,950,100" & "," & _
                     "1,170,030,部門    " & "," & _
                     "1,320,030,仕入先  " & "," & _
                     "1,470,030,メーカー" & "," & _
                     "1,620,030,品番　  " & "," & _
                     "1,170,060,カラー " & "," & _
                     "1,320,060,サイズ " & "," & _
                     "1,470,060,季節　　" & "," & _
                     "1,620,060,原価"

        'チェックボックス2
        mXml画面定義.Xmlチェック2 = _
                      "Dummy" & "," & _
                     "1,再設定対象明細,050,430,950,150" & "," & _
                     "1,170,075,発注関係" & "," & _
                     "1,320,075,仕入関係" & "," & _
                     "1,470,075,移動関係" & "," & _
                     "1,620,075,売上関係" & "," & _
                     "1,170,110,棚卸関係" & "," & _
                     "1,320,110,在庫関係" & "," & _
                     "1,470,110,取置関係" & "," & _
                     "0,620,110,商品マスター"

        '------------------------------------------------------------------------
        mXml画面定義.Xmlラジオ1 = _
                     "　Dummy" & "," & _
                     "0,基本商品　　," & "050" & "," & "100" & "," & "950" & "," & "090" & "," & _
                     "0,040,030,売上数  " & "," & _
                     "0,040,055,売上額  " & "," & _
                     "0,040,080,仕入数  " & "," & _
                     "0,040,105,仕入額  " & "," & _
                     "0,040,130,在庫数　" & "," & _
                     "0,040,155,在庫額　" & "," & _
                     "0,040,180,粗利益率" & "," & _
                     "0,040,205,粗利益額" & ","

        '------------------------------------------------------------------------
        mXml画面定義.Xmlラジオ2 = _
                     "　Dummy" & "," & _
                     "0,期間指定    " & "," & _
                     "010,100,200,300" & "," & _
                     "1,040,040,日 次   " & "," & _
                     "1,040,080,週      " & "," & _
                     "1,040,120,月　次  " & "," & _
                     "1,040,160,４半期  " & "," & _
                     "1,040,200,年　次  " & "," & _
                     "1,040,240,期間指定" & "," & _
                     "0,588,014,box7" & "," & _
                     "0,588,014,box8" & ","

        '------------------------------------------------------------------------
        mXml画面定義.Xmlラジオ3 = _
                     "　Dummy" & "," & _
                     "0,横軸項目    " & "," & _
                     "820,360,180,250" & "," & _
                     "1,040,030,売上数  " & "," & _
                     "1,040,055,売上額  " & "," & _
                     "1,040,080,仕入数  " & "," & _
                     "1,040,105,仕入額  " & "," & _
                     "1,040,130,在庫数　" & "," & _
                     "1,040,155,在庫額　" & "," & _
                     "1,040,180,粗利益率" & "," & _
                     "1,040,205,粗利益額" & ","

        '------------------------------------------------------------------------
        mXml画面定義.Xml帳票ヘッダーA = _
                     "Dummy" & "," & _
                     "店舗,店舗名称,取置日付,区分,　　,レジ,伝票番号,顧客,顧客名称,担当者,担当者名称" & _
                     ",,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,"

        '------------------------------------------------------------------------
        mXml画面定義.Xml帳票ヘッダーB = _
                     "Dummy" & "," & _
                     "行,商品,部門,名称,売上個数,単価,金額,税区分,,,,,,,,,,,,,,,,,,,,,,,,,,"
        '------------------------------------------------------------------------
        mXml画面定義.Xml帳票ヘッダーC = _
                     "対象有効,0,0,0,0,0,0,0,0,,,,,,,,,,,,,,,,,,,,,,,,,,,"

        '------------------------------------------------------------------------
        mXml画面定義.Xml帳票ヘッダーD = _
                     "設定有効,0,0,0,0,0,0,0,0,,,,,,,,,,,,,,,,,,,,,,,,,,,"

        '------------------------------------------------------------------------
        mXml画面定義.Xmlプリンター = _
                      ""

        '----------------------------------------------------------
        Dim objStreamWriter As StreamWriter
        ' Each default above is one comma-joined string per item. Xml名称 lists the column headings,
        ' and item rows such as Xml店舗 give nineteen values in that same order, while the check
        ' box, radio and report header rows use their own layouts. Passing False creates the file
        ' or overwrites an existing one, using the same Shift_JIS encoding the reader expects.
        objStreamWriter = New StreamWriter(mstrXml画面定義_File, False, Shift_JIS)
        ' Serializes the whole object in its current state, including any members not assigned
        ' here. Because its properties were set directly above, mXml画面定義 must already refer to an
        ' object when this sub runs.
        serializer.Serialize(objStreamWriter, mXml画面定義)
        ' Close flushes the writer's buffer; without it the file could be left empty or cut short,
        ' and the next read would fail to deserialize it.
        objStreamWriter.Close()
    End Sub
End Class
