' Copies attribute values from the SYOHN master onto matching TRTZM and ZAITZ rows, limited by the
' company, S_DATE, JAN, TENPO, BUMON and SIIRE ranges held in form-level globals. The gblnSELECT
' flags choose which columns are copied, and gintCOLOR and gintSIZE choose between the numeric and
' text forms of colour and size. For ZAITZ, rows are first updated in place. When gblnSELECT(1) is
' set, the matching rows are then read into gdtbMain with the master BUMON, deleted, and
' reinserted one at a time through gobjZAITZ. Each function returns False on failure and stores
' row counts in gintExec_Co.
Option Strict Off
Option Explicit On

Imports System.Data.OracleClient

Partial Public Class mFrmMT1296
    Inherits System.Windows.Forms.Form

#Region "メイン処理"

    ''' <summary>
    ''' Builds a single Oracle multi-column UPDATE of the form (cols) = (SELECT ...) and runs it.
    ''' The row count goes to gintExec_Co(71), and a -1 from FncSQL_write_Exec_No makes the result
    ''' False.
    ''' </summary>
    Private Function FncTRTZM_UpDate() As Boolean
        FncTRTZM_UpDate = True
        Dim lngRow As Integer
        Dim strSQL As String

        strSQL = ""
        strSQL = strSQL & " UPDATE TRTZM A SET " & vbCrLf
        ' The five stamp columns always come first. They line up with gintDate, gintDate,
        ' gintTime, gintIni端末 and gstrPGMID in the SELECT below.
        strSQL = strSQL & " ( HENDATE , KOSDATE , KOSTIME , TNMTNO  ,PGMID " & vbCrLf

        '更新内容
        If gblnSELECT(1) Then strSQL = strSQL & " , A.BUMON "
        ' Each flag test here must match the test in the SELECT list in the same order, or the
        ' values shift onto the wrong columns. For example, with flags 2 and 5 set and gintCOLOR =
        ' 0, both lists get SIIRE, then COLONO.
        If gblnSELECT(2) Then strSQL = strSQL & " , A.SIIRE "
        If gblnSELECT(3) Then strSQL = strSQL & " , A.MAKER "
        If gblnSELECT(4) Then strSQL = strSQL & " , A.HINBAN "
        If gblnSELECT(5) Then
            If gintCOLOR = 0 Then
                strSQL = strSQL & " , A.COLONO "
            Else
                strSQL = strSQL & " , A.COLOR "
            End If
        End If
        If gblnSELECT(6) Then
            If gintSIZE = 0 Then
                strSQL = strSQL & " , A.SIZENO "
            Else
                strSQL = strSQL & " , A.SSIZE "
            End If
        End If
        If gblnSELECT(7) Then strSQL = strSQL & " , A.KISETU "

        strSQL = strSQL & " )  = " & vbCrLf
        ' The values are concatenated as literals, and gstrPGMID is quoted as a string. The
        ' subquery is correlated to A on KAISYA, TENPO and JAN = CD, and Oracle raises an error if
        ' it returns more than one SYOHN row.
        strSQL = strSQL & " ( SELECT " & gintDate & "," & gintDate & "," & _
                                         gintTime & "," & gintIni端末 & ",'" & gstrPGMID & "'" & vbCrLf

        'マスタの値を設定
        If gblnSELECT(1) Then strSQL = strSQL & " , B.BUMON "
        If gblnSELECT(2) Then strSQL = strSQL & " , B.SIIRE "
        If gblnSELECT(3) Then strSQL = strSQL & " , B.MAKER "
        If gblnSELECT(4) Then strSQL = strSQL & " , B.HINBAN "
        If gblnSELECT(5) Then
            If gintCOLOR = 0 Then
                strSQL = strSQL & " , B.COLONO "
            Else
                strSQL = strSQL & " , B.COLOR "
            End If
        End If
        If gblnSELECT(6) Then
            If gintSIZE = 0 Then
                strSQL = strSQL & " , B.SIZENO "
            Else
                strSQL = strSQL & " , B.SSIZE "
            End If
        End If
        If gblnSELECT(7) Then strSQL = strSQL & " , B.KISETU "
        strSQL = strSQL & vbCrLf
        strSQL = strSQL & " FROM SYOHN B " & vbCrLf
        strSQL = strSQL & " WHERE A.KAISYA = B.KAISYA " & vbCrLf
        strSQL = strSQL & "   AND A.TENPO = B.TENPO " & vbCrLf
        strSQL = strSQL & "   AND A.JAN   = B.CD " & vbCrLf
        strSQL = strSQL & " ) " & vbCrLf

        '更新対象
        strSQL = strSQL & "  WHERE "
        ' This filter is repeated word for word in the ZAITZ update, read and delete, so all four
        ' work on the same set of rows.
        strSQL = strSQL & "        A.KAISYA = " & gintIni会社 & vbCrLf
        strSQL = strSQL & "    AND A.S_DATE  BETWEEN " & gintS_Date & " AND " & gintE_Date & vbCrLf
        strSQL = strSQL & "    AND A.JAN    BETWEEN " & glngJAN_S & " AND " & glngJAN_E & vbCrLf
        ' When gintIni処理店舗 is 99999, the TENPO range from gintTENPO_S to gintTENPO_E is used.
        ' Otherwise the query uses only that one TENPO.
        If gintIni処理店舗 = 99999 Then
            strSQL = strSQL & "    AND A.TENPO  BETWEEN " & gintTENPO_S & " AND " & gintTENPO_E & vbCrLf
        Else
            strSQL = strSQL & "    AND A.TENPO = " & gintIni処理店舗 & vbCrLf
        End If
        strSQL = strSQL & "    AND A.DELDATE IN ( 0 , 99999999 ) " & vbCrLf
        ' BUMON and SIIRE are filtered through SYOHN, not through A. A row is updated only if its
        ' master row for the configured company falls inside both ranges, so the correlated
        ' subquery above always has a row to return.
        strSQL = strSQL & " AND EXISTS ( SELECT 1 FROM SYOHN C " & vbCrLf
        strSQL = strSQL & "               WHERE C.KAISYA = " & gintIni会社 & vbCrLf
        strSQL = strSQL & "                 AND A.TENPO = C.TENPO " & vbCrLf
        strSQL = strSQL & "                 AND C.BUMON  BETWEEN " & gintBUMON_S & " AND " & gintBUMON_E & vbCrLf
        strSQL = strSQL & "                 AND C.SIIRE  BETWEEN " & gintSIIRE_S & " AND " & gintSIIRE_E & vbCrLf
        strSQL = strSQL & "                 AND A.JAN   = C.CD " & vbCrLf
        strSQL = strSQL & "            ) "

        lngRow = FncSQL_write_Exec_No(strSQL)

        ' On failure the counter is left as it was. On success, 0 is a valid count.
        If lngRow = -1 Then
            FncTRTZM_UpDate = False
        Else
            gintExec_Co(71) = lngRow
        End If

    End Function

    ''' <summary>
    ''' Runs the ZAITZ update first. Only if it succeeds and gblnSELECT(1) is set does it run read,
    ''' delete and insert, in that order, stopping at the first step that fails. The read must come
    ''' before the delete, because gdtbMain is the only copy of the rows that get reinserted.
    ''' </summary>
    Private Function Fnc在庫関係() As Boolean
        Fnc在庫関係 = True

        '在庫前期情報ファイル更新
        If FncZAITZ_UpDate() Then
        Else
            Fnc在庫関係 = False
        End If

        ' The ZAITZ update has no BUMON column, so BUMON is changed only by deleting and
        ' reinserting the rows with the value taken from SYOHN.
        If Fnc在庫関係 = True Then
            If gblnSELECT(1) Then
                If FncZAITZ_READ() Then
                    If FncZAITZ_Delete() Then
                        If FncZAITZ_Insert() Then
                        Else
                            Fnc在庫関係 = False
                        End If
                    Else
                        Fnc在庫関係 = False
                    End If
                Else
                    Fnc在庫関係 = False
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Works like the TRTZM update but on ZAITZ, and stores its row count in gintExec_Co(41). Flags
    ''' 1 to 3 are not applied here, and flag 8 adds four recomputed amount columns.
    ''' </summary>
    Private Function FncZAITZ_UpDate() As Boolean
        FncZAITZ_UpDate = True
        Dim lngRow As Integer
        Dim strSQL As String

        strSQL = ""
        strSQL = strSQL & " UPDATE  ZAITZ A SET " & vbCrLf
        strSQL = strSQL & " ( HENDATE , KOSDATE , KOSTIME , TNMTNO  ,PGMID " & vbCrLf

        '更新内容
        If gblnSELECT(4) Then strSQL = strSQL & " , A.HINBAN "
        If gblnSELECT(5) Then
            If gintCOLOR = 0 Then
                strSQL = strSQL & " , A.COLONO "
            Else
                strSQL = strSQL & " , A.COLOR "
            End If
        End If
        If gblnSELECT(6) Then
            If gintSIZE = 0 Then
                strSQL = strSQL & " , A.SIZENO "
            Else
                strSQL = strSQL & " , A.SSIZE "
            End If
        End If
        If gblnSELECT(7) Then strSQL = strSQL & " , A.KISETU "
        ' These four columns pair by position with the four products in the SELECT list. The pairs
        ' are TADKEI = TAKOSU*DKIN, TADKEIS = TAKOSU*DKINS, TYDKEI = TYKOSU*DKIN and TYDKEIS =
        ' TYKOSU*DKINS.
        If gblnSELECT(8) Then strSQL = strSQL & " , A.TADKEI , A.TADKEIS , A.TYDKEI , A.TYDKEIS "

        strSQL = strSQL & " )  = " & vbCrLf
        strSQL = strSQL & " ( SELECT " & gintDate & "," & gintDate & "," & _
                                         gintTime & "," & gintIni端末 & ",'" & gstrPGMID & "'" & vbCrLf

        'マスタの値を設定
        If gblnSELECT(4) Then strSQL = strSQL & " , B.HINBAN "
        If gblnSELECT(5) Then
            If gintCOLOR = 0 Then
                strSQL = strSQL & " , B.COLONO "
            Else
                strSQL = strSQL & " , B.COLOR "
            End If
        End If
        If gblnSELECT(6) Then
            If gintSIZE = 0 Then
                strSQL = strSQL & " , B.SIZENO "
            Else
                strSQL = strSQL & " , B.SSIZE "
            End If
        End If
        If gblnSELECT(7) Then strSQL = strSQL & " , B.KISETU "
        ' The quantities come from the ZAITZ row itself. For example, TAKOSU 3 with DKIN 150
        ' writes 450 to TADKEI.
        If gblnSELECT(8) Then strSQL = strSQL & " , A.TAKOSU * B.DKIN , A.TAKOSU * B.DKINS , A.TYKOSU * B.DKIN , A.TYKOSU * B.DKINS "
        strSQL = strSQL & vbCrLf
        strSQL = strSQL & " FROM SYOHN B " & vbCrLf
        strSQL = strSQL & " WHERE A.KAISYA = B.KAISYA " & vbCrLf
        strSQL = strSQL & "   AND A.TENPO = B.TENPO " & vbCrLf
        strSQL = strSQL & "   AND A.JAN   = B.CD " & vbCrLf
        strSQL = strSQL & " ) " & vbCrLf

        '更新対象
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

        lngRow = FncSQL_write_Exec_No(strSQL)

        If lngRow = -1 Then
            FncZAITZ_UpDate = False
        Else
            gintExec_Co(41) = lngRow
        End If

    End Function

    ''' <summary>
    ''' Replaces the contents of gdtbMain with the rows returned by Fnc在庫_部門_Read, passing each one
    ''' to SubZaitz_To_Main. gdtbMain is cleared only after a successful read, so a failed read
    ''' leaves its earlier contents alone.
    ''' </summary>
    Private Function FncZAITZ_READ() As Boolean
        FncZAITZ_READ = True
        Dim lngRow As Integer
        Dim dtbTable As New DataTable

        dtbTable.Clear()

        If Fnc在庫_部門_Read(dtbTable) Then

            With dtbTable

                gdtbMain.Clear()

                For lngRow = 0 To .Rows.Count - 1
                    SubZaitz_To_Main(.Rows(lngRow))
                Next

            End With

        Else
            FncZAITZ_READ = False
        End If

    End Function

    ''' <summary>
    ''' Loads into DBtable every ZAITZ row matching the shared filter, with BUMON taken from SYOHN
    ''' instead of ZAITZ. Results are sorted by S_DATE, TENPO, BUMON, JAN and MKUBN. It returns
    ''' False, after logging the SQL, if running or loading the query throws an error.
    ''' </summary>
    Public Function Fnc在庫_部門_Read(ByRef DBtable As System.Data.DataTable) As Boolean
        Fnc在庫_部門_Read = True
        Dim SqlString As String

        SqlString = ""
        SqlString = SqlString & " SELECT "
        ' Each column is wrapped in NVL so no field comes back as DBNull. FncZAITZ_Insert relies
        ' on this when it assigns the fields straight to numeric and string members.
        SqlString = SqlString & "  NVL(A.S_DATE   ,0   ) AS S_DATE "
        SqlString = SqlString & " ,NVL(A.TENPO    ,0   ) AS TENPO  "
        SqlString = SqlString & " ,NVL(B.BUMON    ,0   ) AS BUMON  "
        SqlString = SqlString & " ,NVL(A.JAN      ,0   ) AS JAN    "
        SqlString = SqlString & " ,NVL(A.MKUBN    ,0   ) AS MKUBN  "
        SqlString = SqlString & " ,NVL(A.TAKOSU   ,0   ) AS TAKOSU "
        SqlString = SqlString & " ,NVL(A.TADKEI   ,0   ) AS TADKEI "
        SqlString = SqlString & " ,NVL(A.TADKEIS  ,0   ) AS TADKEIS"
        SqlString = SqlString & " ,NVL(A.TAUKEI   ,0   ) AS TAUKEI "
        SqlString = SqlString & " ,NVL(A.TAUKEIS  ,0   ) AS TAUKEIS"
        SqlString = SqlString & " ,NVL(A.TYKOSU   ,0   ) AS TYKOSU "
        SqlString = SqlString & " ,NVL(A.TYDKEI   ,0   ) AS TYDKEI "
        SqlString = SqlString & " ,NVL(A.TYDKEIS  ,0   ) AS TYDKEIS"
        SqlString = SqlString & " ,NVL(A.TYUKEI   ,0   ) AS TYUKEI "
        SqlString = SqlString & " ,NVL(A.TYUKEIS  ,0   ) AS TYUKEIS"
        SqlString = SqlString & " ,NVL(A.STIME    ,0   ) AS STIME  "
        SqlString = SqlString & " ,NVL(A.HINBAN   , ' ') AS HINBAN "
        SqlString = SqlString & " ,NVL(A.COLONO   ,0   ) AS COLONO "
        SqlString = SqlString & " ,NVL(A.SIZENO   ,0   ) AS SIZENO "
        SqlString = SqlString & " ,NVL(A.KISETU   ,0   ) AS KISETU "
        SqlString = SqlString & " ,NVL(A.COLOR    , ' ') AS COLOR  "
        SqlString = SqlString & " ,NVL(A.SSIZE    , ' ') AS SSIZE  "
        SqlString = SqlString & "  FROM  ZAITZ  A , SYOHN B "
        SqlString = SqlString & "  WHERE "
        SqlString = SqlString & "        A.KAISYA = " & gintIni会社 & vbCrLf
        SqlString = SqlString & "    AND A.S_DATE  BETWEEN " & gintS_Date & " AND " & gintE_Date & vbCrLf
        SqlString = SqlString & "    AND A.JAN    BETWEEN " & glngJAN_S & " AND " & glngJAN_E & vbCrLf
        If gintIni処理店舗 = 99999 Then
            SqlString = SqlString & "    AND A.TENPO  BETWEEN " & gintTENPO_S & " AND " & gintTENPO_E & vbCrLf
        Else
            SqlString = SqlString & "    AND A.TENPO = " & gintIni処理店舗 & vbCrLf
        End If
        SqlString = SqlString & "    AND A.DELDATE IN ( 0 , 99999999 ) " & vbCrLf
        ' The (+) outer join keeps a ZAITZ row even without a SYOHN match, in which case BUMON
        ' becomes 0 through NVL.
        SqlString = SqlString & "    AND A.KAISYA = B.KAISYA(+) " & vbCrLf
        SqlString = SqlString & "    AND A.TENPO  = B.TENPO (+) " & vbCrLf
        SqlString = SqlString & "    AND A.JAN       = B.CD (+) " & vbCrLf
        SqlString = SqlString & " AND EXISTS ( SELECT 1 FROM SYOHN C " & vbCrLf
        SqlString = SqlString & "               WHERE C.KAISYA = " & gintIni会社 & vbCrLf
        SqlString = SqlString & "                 AND A.TENPO = C.TENPO " & vbCrLf
        SqlString = SqlString & "                 AND C.BUMON  BETWEEN " & gintBUMON_S & " AND " & gintBUMON_E & vbCrLf
        SqlString = SqlString & "                 AND C.SIIRE  BETWEEN " & gintSIIRE_S & " AND " & gintSIIRE_E & vbCrLf
        SqlString = SqlString & "                 AND A.JAN   = C.CD " & vbCrLf
        SqlString = SqlString & "            ) "
        SqlString = SqlString & "  ORDER BY 1, 2, 3, 4, 5 "

        DBtable.Clear()

        Try

            With mcmdMate
                .CommandText = SqlString
                .Connection = mcnnMate
            End With

            ' drdMate and mcmdMate are shared form members, not locals, so the reader is closed
            ' after the Try whether or not loading succeeded.
            drdMate = mcmdMate.ExecuteReader

            '全件抽出
            DBtable.Clear()
            ' With OverwriteChanges, values read from the database replace any existing row
            ' values.
            DBtable.Load(drdMate, LoadOption.OverwriteChanges)

            Fnc在庫_部門_Read = True

        Catch ex As Exception

            gobjCommDB.psbログ出力ERR(gstrPGMID, SqlString, Nothing)
            Fnc在庫_部門_Read = False

        End Try

        If drdMate IsNot Nothing AndAlso drdMate.IsClosed = False Then drdMate.Close()

    End Function


    ''' <summary>
    ''' Deletes exactly the rows the read selected, using the same filter. The delete count is
    ''' written to gintExec_Co(41), replacing the value stored there by FncZAITZ_UpDate.
    ''' </summary>
    Private Function FncZAITZ_Delete() As Boolean
        FncZAITZ_Delete = True
        Dim lngRow As Integer
        Dim strSQL As String


        strSQL = ""
        strSQL = strSQL & " DELETE  FROM ZAITZ A " & vbCrLf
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

        lngRow = FncSQL_write_Exec_No(strSQL)

        If lngRow = -1 Then
            FncZAITZ_Delete = False
        Else
            gintExec_Co(41) = lngRow
        End If

    End Function

    ''' <summary>
    ''' Reinserts each row held in gdtbMain by filling the shared gobjZAITZ members and having
    ''' SubInset_Set build the INSERT text into strSQL. An empty gdtbMain inserts nothing and
    ''' returns True.
    ''' </summary>
    Private Function FncZAITZ_Insert() As Boolean
        FncZAITZ_Insert = True
        Dim lngRow As Integer

        Dim strSQL As String
        Dim drwMain As DataRow

        With gobjZAITZ
            For lngRow = 0 To gdtbMain.Rows.Count - 1

                strSQL = ""

                drwMain = gdtbMain.Rows(lngRow)


                ' KAISYA is not among the columns read, so it is taken from gintIni会社. This
                ' matches the company filter used in the read.
                .mintZKAISYA = gintIni会社
                .mintZSDATE = drwMain.Item("S_DATE")
                .mintZTENPO = drwMain.Item("TENPO")
                .mintZBUMON = drwMain.Item("BUMON")
                .mlngZJAN = drwMain.Item("JAN")
                .mintZMKUBN = drwMain.Item("MKUBN")

                .mdecZTAKosu = drwMain.Item("TAKOSU")
                .mdecZTADkei = drwMain.Item("TADKEI")
                .mdecZTADkeis = drwMain.Item("TADKEIS")
                .mdecZTAUkei = drwMain.Item("TAUKEI")
                .mdecZTAUkeis = drwMain.Item("TAUKEIS")
                .mdecZTYKosu = drwMain.Item("TYKOSU")
                .mdecZTYDkei = drwMain.Item("TYDKEI")
                .mdecZTYDkeis = drwMain.Item("TYDKEIS")
                .mdecZTYUkei = drwMain.Item("TYUKEI")
                .mdecZTYUkeis = drwMain.Item("TYUKEIS")
                .mintZSTime = drwMain.Item("STIME")

                ' The terminal and program ID are taken from the current run rather than from the
                ' row that was read.
                .mintTTNMTNO = gintIni端末
                .mstrTPGMID = gstrPGMID
                .mstrHINBAN = drwMain.Item("HINBAN")
                .mintCOLONO = drwMain.Item("COLONO")
                .mintSIZENO = drwMain.Item("SIZENO")
                .mintKISETU = drwMain.Item("KISETU")

                .mstrCOLOR = drwMain.Item("COLOR")
                .mstrSSIZE = drwMain.Item("SSIZE")

                'ZAITZへのinsert文を設定
                .SubInset_Set(strSQL)

                ' The loop stops at the first failed insert, but rows inserted before it are kept.
                ' gintExec_Co(40) is incremented only after each successful insert.
                If FncSQL_write_Exec_No(strSQL) = -1 Then
                    FncZAITZ_Insert = False
                    Exit For
                End If

                gintExec_Co(40) += 1
            Next
        End With

    End Function

    ''' <summary>
    ''' Returns False, and goes no further, when FncURTZM_UpDate fails.
    ''' </summary>
    Private Function Fnc売上関係() As Boolean
        Fnc売上関係 = True

        '売上明細ファイル更新
        If FncURTZM_UpDate() Then
        Else
            Fnc売上関係 = False
            Exit Function
        End If

    End Function

#End Region

End Class
