' Copies item-master attributes from SYOHN into the sales-contact, stocktaking, order and
' order-remaining tables by building Oracle UPDATE statements as text and running them through
' FncSQL_write_Exec_No. Each updater stamps the same five audit columns and appends further
' target/source column pairs only for the gblnSELECT flags that are set, restricted by company,
' date range, JAN range, store scope and a department/supplier range checked against SYOHN. A
' return of -1 from the executor marks failure; any other value is kept in a fixed gintExec_Co
' slot per table. The group functions run their updaters in a fixed order and stop at the first
' one that returns False.
Option Strict Off
Option Explicit On

Imports System.Data.OracleClient
Partial Public Class mFrmMT1296
	Inherits System.Windows.Forms.Form


    '【売上連絡票】
    Private Function FncURTZM_UpDate() As Boolean

        Dim intRtn As Integer                   '関数戻り値
        Dim strSQL As String = ""               'SQL文字列

        ' Starts as True so that only the executor's failure path changes the result.
        FncURTZM_UpDate = True

        strSQL = ""
        ' Oracle's "SET (columns) = (SELECT ...)" form pairs columns by position, so every
        ' optional column added to the SET list here has a mirror branch in the SELECT list below,
        ' with the same flag, the same order and the same color/size choice.
        strSQL = strSQL & " UPDATE  URTZM A SET " & vbCrLf
        strSQL = strSQL & " ( HENDATE , KOSDATE , KOSTIME , TNMTNO  ,PGMID " & vbCrLf
        ' Flags 1 to 7 add BUMON, SIIRE, MAKER, HINBAN, color, size and KISETU. Example: with only
        ' flags 1 and 4 set, seven columns are set: the five audit columns, then A.BUMON and
        ' A.HINBAN, fed by B.BUMON and B.HINBAN.
        If gblnSELECT(1) = True Then
            strSQL = strSQL & " , A.BUMON "
        End If
        If gblnSELECT(2) = True Then
            strSQL = strSQL & " , A.SIIRE "
        End If
        If gblnSELECT(3) = True Then
            strSQL = strSQL & " , A.MAKER "
        End If
        If gblnSELECT(4) = True Then
            strSQL = strSQL & " , A.HINBAN "
        End If
        If gblnSELECT(5) = True Then
            ' A gintCOLOR of 0 picks COLONO, and any other value picks COLOR. The SELECT branch
            ' tests gintCOLOR the same way, so the pair stays aligned.
            If gintCOLOR = 0 Then
                strSQL = strSQL & " , A.COLONO "
            Else
                strSQL = strSQL & " , A.COLOR "
            End If
        End If
        If gblnSELECT(6) = True Then
            ' A gintSIZE of 0 picks SIZENO, and any other value picks SSIZE, mirrored in the
            ' SELECT branch.
            If gintSIZE = 0 Then
                strSQL = strSQL & " , A.SIZENO "
            Else
                strSQL = strSQL & " , A.SSIZE "
            End If
        End If
        If gblnSELECT(7) = True Then
            strSQL = strSQL & " , A.KISETU "
        End If
        strSQL = strSQL & " )  = " & vbCrLf
        ' gintDate fills both HENDATE and KOSDATE. PGMID is the only quoted literal, and doubling
        ' its single quotes keeps a quote in the program id from ending the literal early. The
        ' numeric globals are concatenated as they stand.
        strSQL = strSQL & " ( SELECT " & gintDate & "," & gintDate & "," & gintTime & "," & gintIni端末 & ",'" & Replace(gstrPGMID, "'", "''") & "'" & vbCrLf
        If gblnSELECT(1) = True Then
            strSQL = strSQL & " , B.BUMON "
        End If
        If gblnSELECT(2) = True Then
            strSQL = strSQL & " , B.SIIRE "
        End If
        If gblnSELECT(3) = True Then
            strSQL = strSQL & " , B.MAKER "
        End If
        If gblnSELECT(4) = True Then
            strSQL = strSQL & " , B.HINBAN "
        End If
        If gblnSELECT(5) = True Then
            If gintCOLOR = 0 Then
                strSQL = strSQL & " , B.COLONO "
            Else
                strSQL = strSQL & " , B.COLOR "
            End If
        End If
        If gblnSELECT(6) = True Then
            If gintSIZE = 0 Then
                strSQL = strSQL & " , B.SIZENO "
            Else
                strSQL = strSQL & " , B.SSIZE "
            End If
        End If
        If gblnSELECT(7) = True Then
            strSQL = strSQL & " , B.KISETU "
        End If
        strSQL = strSQL & vbCrLf
        ' The subquery must find at most one SYOHN row per company, store and CD, or Oracle
        ' rejects the whole statement.
        strSQL = strSQL & " FROM SYOHN B " & vbCrLf
        strSQL = strSQL & " WHERE A.KAISYA = B.KAISYA " & vbCrLf
        strSQL = strSQL & "   AND A.TENPO = B.TENPO " & vbCrLf
        strSQL = strSQL & "   AND A.JAN   = B.CD " & vbCrLf
        strSQL = strSQL & " ) " & vbCrLf
        strSQL = strSQL & "  WHERE "
        strSQL = strSQL & "        A.KAISYA = " & gintIni会社 & vbCrLf
        ' BETWEEN includes both ends, so rows dated exactly gintS_Date or gintE_Date are updated.
        strSQL = strSQL & "    AND A.S_DATE  BETWEEN " & gintS_Date & " AND " & gintE_Date & vbCrLf
        strSQL = strSQL & "    AND A.JAN    BETWEEN " & glngJAN_S & " AND " & glngJAN_E & vbCrLf
        ' When gintIni処理店舗 equals 99999, the store range gintTENPO_S to gintTENPO_E is used; any
        ' other value limits the update to that single store.
        If gintIni処理店舗 = 99999 Then
            strSQL = strSQL & "    AND A.TENPO  BETWEEN " & gintTENPO_S & " AND " & gintTENPO_E & vbCrLf
        Else
            strSQL = strSQL & "    AND A.TENPO = " & gintIni処理店舗 & vbCrLf
        End If
        ' Rows whose DELDATE is neither 0 nor 99999999 are left untouched.
        strSQL = strSQL & "    AND A.DELDATE IN ( 0 , 99999999 ) " & vbCrLf
        ' Only JANs whose SYOHN row for the same store has BUMON and SIIRE inside both ranges are
        ' updated. Because A.KAISYA is also fixed to gintIni会社, this also guarantees that the
        ' correlated subquery above finds a row, so columns are not set to NULL for lack of a
        ' match. Example: with a department range of 10 to 20, a JAN whose SYOHN BUMON is 25 is
        ' skipped.
        strSQL = strSQL & " AND EXISTS ( SELECT 1 FROM SYOHN C " & vbCrLf
        strSQL = strSQL & "               WHERE C.KAISYA = " & gintIni会社 & vbCrLf
        strSQL = strSQL & "                 AND A.TENPO = C.TENPO " & vbCrLf
        strSQL = strSQL & "                 AND C.BUMON  BETWEEN " & gintBUMON_S & " AND " & gintBUMON_E & vbCrLf
        strSQL = strSQL & "                 AND C.SIIRE  BETWEEN " & gintSIIRE_S & " AND " & gintSIIRE_E & vbCrLf
        strSQL = strSQL & "                 AND A.JAN   = C.CD " & vbCrLf
        strSQL = strSQL & "            ) "

        '書き込み処理

        intRtn = FncSQL_write_Exec_No(strSQL)
        If intRtn = -1 Then
            FncURTZM_UpDate = False
            Exit Function
        Else
            gintExec_Co(34) = intRtn
        End If

    End Function

    '棚卸関係
    Private Function Fnc棚卸関係() As Boolean

        Fnc棚卸関係 = True

        If FncTNATZ_UpDate() = True Then
        Else
            Fnc棚卸関係 = False
            Exit Function
        End If

    End Function

    ''' <summary>
    ''' Builds the same statement as the URTZM update against TNATZ, filtering on SDATE, and flag 8
    ''' adds the cost and cost-total columns. Any other result from the executor goes into
    ''' gintExec_Co(39).
    ''' </summary>
    Private Function FncTNATZ_UpDate() As Boolean

        Dim intRtn As Integer                   '関数戻り値
        Dim strSQL As String = ""               'SQL文字列

        FncTNATZ_UpDate = True

        strSQL = ""
        strSQL = strSQL & " UPDATE  TNATZ A SET " & vbCrLf
        strSQL = strSQL & " ( HENDATE , KOSDATE , KOSTIME , TNMTNO  ,PGMID " & vbCrLf
        If gblnSELECT(1) = True Then
            strSQL = strSQL & " , A.BUMON "
        End If
        If gblnSELECT(2) = True Then
            strSQL = strSQL & " , A.SIIRE "
        End If
        If gblnSELECT(3) = True Then
            strSQL = strSQL & " , A.MAKER "
        End If
        If gblnSELECT(4) = True Then
            strSQL = strSQL & " , A.HINBAN "
        End If
        If gblnSELECT(5) = True Then
            If gintCOLOR = 0 Then
                strSQL = strSQL & " , A.COLONO "
            Else
                strSQL = strSQL & " , A.COLOR "
            End If
        End If
        If gblnSELECT(6) = True Then
            If gintSIZE = 0 Then
                strSQL = strSQL & " , A.SIZENO "
            Else
                strSQL = strSQL & " , A.SSIZE "
            End If
        End If
        If gblnSELECT(7) = True Then
            strSQL = strSQL & " , A.KISETU "
        End If
        ' With flag 8 set, four columns are appended: DKIN, DKINS, DKEI and DKEIS. The SELECT side
        ' must supply four values in the same order.
        If gblnSELECT(8) = True Then
            strSQL = strSQL & " , A.DKIN , A.DKINS , A.DKEI , A.DKEIS "
        End If
        strSQL = strSQL & " )  = " & vbCrLf
        strSQL = strSQL & " ( SELECT " & gintDate & "," & gintDate & "," & gintTime & "," & gintIni端末 & ",'" & Replace(gstrPGMID, "'", "''") & "'" & vbCrLf
        If gblnSELECT(1) = True Then
            strSQL = strSQL & " , B.BUMON "
        End If
        If gblnSELECT(2) = True Then
            strSQL = strSQL & " , B.SIIRE "
        End If
        If gblnSELECT(3) = True Then
            strSQL = strSQL & " , B.MAKER "
        End If
        If gblnSELECT(4) = True Then
            strSQL = strSQL & " , B.HINBAN "
        End If
        If gblnSELECT(5) = True Then
            If gintCOLOR = 0 Then
                strSQL = strSQL & " , B.COLONO "
            Else
                strSQL = strSQL & " , B.COLOR "
            End If
        End If
        If gblnSELECT(6) = True Then
            If gintSIZE = 0 Then
                strSQL = strSQL & " , B.SIZENO "
            Else
                strSQL = strSQL & " , B.SSIZE "
            End If
        End If
        If gblnSELECT(7) = True Then
            strSQL = strSQL & " , B.KISETU "
        End If

        If gblnSELECT(8) = True Then
            ' DKEI and DKEIS are recomputed as the row's quantity times the new unit costs. A.KOSU
            ' is the row's own value at update time. Example: KOSU 3 and SYOHN DKIN 120 give DKIN
            ' 120 and DKEI 360.
            strSQL = strSQL & " , B.DKIN , B.DKINS , A.KOSU * B.DKIN , A.KOSU * B.DKINS "
        End If
        strSQL = strSQL & vbCrLf
        strSQL = strSQL & " FROM SYOHN B " & vbCrLf
        strSQL = strSQL & " WHERE A.KAISYA = B.KAISYA " & vbCrLf
        strSQL = strSQL & "   AND A.TENPO = B.TENPO " & vbCrLf
        strSQL = strSQL & "   AND A.JAN   = B.CD " & vbCrLf
        strSQL = strSQL & " ) " & vbCrLf
        strSQL = strSQL & "  WHERE "
        strSQL = strSQL & "        A.KAISYA = " & gintIni会社 & vbCrLf
        ' The date filter uses the SDATE column, with both ends inclusive.
        strSQL = strSQL & "    AND A.SDATE  BETWEEN " & gintS_Date & " AND " & gintE_Date & vbCrLf
        strSQL = strSQL & "    AND A.JAN    BETWEEN " & glngJAN_S & " AND " & glngJAN_E & vbCrLf
        If gintIni処理店舗 = 99999 Then
            strSQL = strSQL & "    AND A.TENPO  BETWEEN " & gintTENPO_S & " AND " & gintTENPO_E & vbCrLf
        Else
            strSQL = strSQL & "    AND A.TENPO = " & gintIni処理店舗 & vbCrLf
        End If
        ' Same DELDATE restriction as the URTZM update.
        strSQL = strSQL & "    AND A.DELDATE IN ( 0 , 99999999 ) " & vbCrLf
        strSQL = strSQL & " AND EXISTS ( SELECT 1 FROM SYOHN C " & vbCrLf
        strSQL = strSQL & "               WHERE C.KAISYA = " & gintIni会社 & vbCrLf
        strSQL = strSQL & "                 AND A.TENPO = C.TENPO " & vbCrLf
        strSQL = strSQL & "                 AND C.BUMON  BETWEEN " & gintBUMON_S & " AND " & gintBUMON_E & vbCrLf
        strSQL = strSQL & "                 AND C.SIIRE  BETWEEN " & gintSIIRE_S & " AND " & gintSIIRE_E & vbCrLf
        strSQL = strSQL & "                 AND A.JAN   = C.CD " & vbCrLf
        strSQL = strSQL & "            ) "

        '書き込み処理

        intRtn = FncSQL_write_Exec_No(strSQL)
        If intRtn = -1 Then
            FncTNATZ_UpDate = False
            Exit Function
        Else
            gintExec_Co(39) = intRtn
        End If

    End Function

    '発注関係
    Private Function Fnc発注関係() As Boolean

        Fnc発注関係 = True

        '【発注ファイル】
        If FncHACFL_UpDate() = True Then
            '【発注残ファイル】
            If FncHACYU_UpDate() = True Then
            Else
                Fnc発注関係 = False
                Exit Function
            End If
        Else
            Fnc発注関係 = False
            Exit Function
        End If

    End Function

    '【発注ファイル】
    Private Function FncHACFL_UpDate() As Boolean

        Dim intRtn As Integer                   '関数戻り値
        Dim strSQL As String = ""               'SQL文字列

        FncHACFL_UpDate = True

        strSQL = ""
        strSQL = strSQL & " UPDATE  HACFL A SET " & vbCrLf
        strSQL = strSQL & " ( HENDATE , KOSDATE , KOSTIME , TNMTNO  ,PGMID " & vbCrLf
        If gblnSELECT(1) = True Then
            strSQL = strSQL & " , A.BUMON , A.BUNRI "
        End If
        If gblnSELECT(2) = True Then
            strSQL = strSQL & " , A.SIIRE , A.SIIRENM "
        End If
        strSQL = strSQL & " )  = " & vbCrLf
        strSQL = strSQL & " ( SELECT " & gintDate & "," & gintDate & "," & gintTime & "," & gintIni端末 & ",'" & Replace(gstrPGMID, "'", "''") & "'" & vbCrLf
        If gblnSELECT(1) = True Then
            ' The order must match the SET list: B.BUMON feeds A.BUMON, and D.GRUP feeds A.BUNRI.
            strSQL = strSQL & " , B.BUMON , D.GRUP"
        End If
        If gblnSELECT(2) = True Then
            strSQL = strSQL & " , B.SIIRE , C.NM "
        End If
        strSQL = strSQL & vbCrLf
        ' SYOHN is joined to the supplier and department masters by the SYOHN codes, so the name
        ' and group come from the item's new codes.
        strSQL = strSQL & " FROM SYOHN B , SIIRE C , BUMON D " & vbCrLf
        strSQL = strSQL & " WHERE A.KAISYA = B.KAISYA " & vbCrLf
        strSQL = strSQL & "   AND A.TENPO = B.TENPO " & vbCrLf
        strSQL = strSQL & "   AND A.JAN   = B.CD " & vbCrLf
        ' The (+) outer joins keep the SYOHN row when no supplier or department master row exists.
        ' In that case SIIRENM or BUNRI becomes NULL instead of the whole subquery returning
        ' nothing.
        strSQL = strSQL & "   AND B.KAISYA = C.KAISYA(+) " & vbCrLf
        strSQL = strSQL & "   AND B.SIIRE  = C.CD(+) " & vbCrLf
        strSQL = strSQL & "   AND B.KAISYA = D.KAISYA(+) " & vbCrLf
        strSQL = strSQL & "   AND B.BUMON  = D.CD(+) " & vbCrLf
        strSQL = strSQL & " ) " & vbCrLf
        strSQL = strSQL & "  WHERE  A.KAISYA = " & gintIni会社 & vbCrLf
        If gintIni処理店舗 = 99999 Then
            strSQL = strSQL & "    AND A.TENPO  BETWEEN " & gintTENPO_S & " AND " & gintTENPO_E & vbCrLf
        Else
            ' The unqualified TENPO can only refer to A.TENPO, since A is the only table in the
            ' outer UPDATE.
            strSQL = strSQL & "    AND TENPO = " & gintIni処理店舗 & vbCrLf
        End If
        strSQL = strSQL & "    AND A.SDATE  BETWEEN " & gintS_Date & " AND " & gintE_Date & vbCrLf
        strSQL = strSQL & "    AND A.JAN    BETWEEN " & glngJAN_S & " AND " & glngJAN_E & vbCrLf

        ' This alias C is local to the EXISTS subquery and does not clash with the SIIRE alias C
        ' in the SET subquery.
        strSQL = strSQL & " AND EXISTS ( SELECT 1 FROM SYOHN C " & vbCrLf
        strSQL = strSQL & "               WHERE C.KAISYA = " & gintIni会社 & vbCrLf
        strSQL = strSQL & "                 AND A.TENPO = C.TENPO" & vbCrLf
        strSQL = strSQL & "                 AND C.BUMON  BETWEEN " & gintBUMON_S & " AND " & gintBUMON_E & vbCrLf
        strSQL = strSQL & "                 AND C.SIIRE  BETWEEN " & gintSIIRE_S & " AND " & gintSIIRE_E & vbCrLf
        strSQL = strSQL & "                 AND A.JAN   = C.CD " & vbCrLf
        strSQL = strSQL & "            ) "

        '書き込み処理

        intRtn = FncSQL_write_Exec_No(strSQL)
        If intRtn = -1 Then
            FncHACFL_UpDate = False
            Exit Function
        Else
            gintExec_Co(32) = intRtn
        End If

    End Function

    '【発注残ファイル】
    Private Function FncHACYU_UpDate() As Boolean

        Dim intRtn As Integer                   '関数戻り値
        Dim strSQL As String = ""               'SQL文字列

        FncHACYU_UpDate = True

        strSQL = ""
        strSQL = strSQL & " UPDATE  HACYU A SET " & vbCrLf
        strSQL = strSQL & " ( HENDATE , KOSDATE , KOSTIME , TNMTNO  ,PGMID " & vbCrLf
        If gblnSELECT(1) = True Then
            strSQL = strSQL & " , A.BUMON "
        End If
        If gblnSELECT(2) = True Then
            strSQL = strSQL & " , A.SIIRE "
        End If
        If gblnSELECT(3) = True Then
            strSQL = strSQL & " , A.MAKER "
        End If
        If gblnSELECT(4) = True Then
            strSQL = strSQL & " , A.HINBAN "
        End If
        If gblnSELECT(5) = True Then
            If gintCOLOR = 0 Then
                strSQL = strSQL & " , A.COLONO "
            Else
                strSQL = strSQL & " , A.COLOR "
            End If
        End If
        If gblnSELECT(6) = True Then
            If gintSIZE = 0 Then
                strSQL = strSQL & " , A.SIZENO "
            Else
                strSQL = strSQL & " , A.SSIZE "
            End If
        End If
        If gblnSELECT(7) = True Then
            strSQL = strSQL & " , A.KISETU "
        End If
        strSQL = strSQL & " )  = " & vbCrLf
        ' Audit values are the same as in the other updaters, so the five leading SET columns line
        ' up with these five values.
        strSQL = strSQL & " ( SELECT " & gintDate & "," & gintDate & "," & gintTime & "," & gintIni端末 & ",'" & Replace(gstrPGMID, "'", "''") & "'" & vbCrLf
        If gblnSELECT(1) = True Then
            strSQL = strSQL & " , B.BUMON "
        End If
        If gblnSELECT(2) = True Then
            strSQL = strSQL & " , B.SIIRE "
        End If
        If gblnSELECT(3) = True Then
            strSQL = strSQL & " , B.MAKER "
        End If
        If gblnSELECT(4) = True Then
            strSQL = strSQL & " , B.HINBAN "
        End If
        If gblnSELECT(5) = True Then
            If gintCOLOR = 0 Then
                strSQL = strSQL & " , B.COLONO "
            Else
                strSQL = strSQL & " , B.COLOR "
            End If
        End If
        If gblnSELECT(6) = True Then
            If gintSIZE = 0 Then
                strSQL = strSQL & " , B.SIZENO "
            Else
                strSQL = strSQL & " , B.SSIZE "
            End If
        End If
        If gblnSELECT(7) = True Then
            strSQL = strSQL & " , B.KISETU "
        End If
        strSQL = strSQL & vbCrLf
        strSQL = strSQL & " FROM SYOHN B " & vbCrLf
        strSQL = strSQL & " WHERE A.KAISYA = B.KAISYA " & vbCrLf
        strSQL = strSQL & "   AND A.TENPO = B.TENPO " & vbCrLf
        strSQL = strSQL & "   AND A.JAN   = B.CD " & vbCrLf
        strSQL = strSQL & " ) " & vbCrLf
        strSQL = strSQL & "  WHERE "
        strSQL = strSQL & "        A.KAISYA = " & gintIni会社 & vbCrLf
        strSQL = strSQL & "    AND A.S_DATE  BETWEEN " & gintS_Date & " AND " & gintE_Date & vbCrLf
        strSQL = strSQL & "    AND A.JAN    BETWEEN " & glngJAN_S & " AND " & glngJAN_E & vbCrLf
        If gintIni処理店舗 = 99999 Then
            strSQL = strSQL & "    AND A.TENPO  BETWEEN " & gintTENPO_S & " AND " & gintTENPO_E & vbCrLf
        Else
            strSQL = strSQL & "    AND A.TENPO = " & gintIni処理店舗 & vbCrLf
        End If
        strSQL = strSQL & "    AND A.DELDATE IN ( 0 , 99999999 ) " & vbCrLf
        strSQL = strSQL & " AND EXISTS ( SELECT 1 FROM SYOHN C " & vbCrLf
        strSQL = strSQL & "               WHERE C.KAISYA = " & gintIni会社 & vbCrLf
        strSQL = strSQL & "                 AND A.TENPO = C.TENPO " & vbCrLf
        strSQL = strSQL & "                 AND C.BUMON  BETWEEN " & gintBUMON_S & " AND " & gintBUMON_E & vbCrLf
        strSQL = strSQL & "                 AND C.SIIRE  BETWEEN " & gintSIIRE_S & " AND " & gintSIIRE_E & vbCrLf
        strSQL = strSQL & "                 AND A.JAN   = C.CD " & vbCrLf
        strSQL = strSQL & "            ) "

        '書き込み処理

        intRtn = FncSQL_write_Exec_No(strSQL)
        If intRtn = -1 Then
            FncHACYU_UpDate = False
            Exit Function
        Else
            gintExec_Co(33) = intRtn
        End If

    End Function


    '移動関係
    Private Function Fnc移動関係() As Boolean

        Fnc移動関係 = True

        '移動ファイル（店舗）
        If FncIDOTZ_UpDate_TENPO() = True Then
            If FncIDOTZ_UpDate_ATEN() = True Then
            Else
                Fnc移動関係 = False
                Exit Function
            End If
        Else
            Fnc移動関係 = False
            Exit Function
        End If

    End Function

End Class
