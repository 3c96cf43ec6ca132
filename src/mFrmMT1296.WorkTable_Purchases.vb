' Merges source rows into an in-memory summary table and runs a chain of SQL updates that copy
' product attributes from SYOHN into SITZM, BUNPAI and TAGTR. Subgdtbmain_Set must run before
' SubZaitz_To_Main, because Rows.Find depends on the five-column primary key it sets.
' SubZaitz_To_Main finds or creates the row for a key, and SubdtbMain_DataSet then adds the
' decimal measures and overwrites the descriptive fields. For the database side, Fnc仕入関係 runs the
' three update builders in a fixed order and stops at the first failure. The gblnSELECT flags,
' gintCOLOR and gintSIZE decide which columns each UPDATE copies, and each row count is stored in
' its own gintExec_Co slot.
Partial Public Class mFrmMT1296
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds gdtbMain only when it is Nothing, so later calls keep the existing table and every
    ''' row merged so far.
    ''' </summary>
    Private Sub Subgdtbmain_Set()

        If gdtbMain Is Nothing Then

            gdtbMain = New DataTable

            ' In VB, Dim ColKey(4) creates five slots (0 to 4), one for each key column added
            ' below.
            Dim ColKey(4) As DataColumn

            ColKey(0) = gdtbMain.Columns.Add("S_DATE", Type.GetType("System.Int32"))
            ColKey(1) = gdtbMain.Columns.Add("TENPO", Type.GetType("System.Int32"))
            ColKey(2) = gdtbMain.Columns.Add("BUMON", Type.GetType("System.Int32"))
            ColKey(3) = gdtbMain.Columns.Add("JAN", Type.GetType("System.Int64"))
            ColKey(4) = gdtbMain.Columns.Add("MKUBN", Type.GetType("System.Int32"))

            ' Primary key columns cannot hold nulls, so the zero defaults give a new row valid key
            ' values before they are assigned.
            gdtbMain.Columns("S_DATE").DefaultValue = 0
            gdtbMain.Columns("TENPO").DefaultValue = 0
            gdtbMain.Columns("BUMON").DefaultValue = 0
            gdtbMain.Columns("JAN").DefaultValue = 0
            gdtbMain.Columns("MKUBN").DefaultValue = 0

            ' With the composite key, Rows.Find in SubZaitz_To_Main can match all five values at
            ' once. Rows.Add would raise a constraint error on a duplicate key, so callers must
            ' Find before they Add.
            gdtbMain.PrimaryKey = ColKey

            ' The measure columns default to 0, so a fresh row from NewRow can be cast to Decimal
            ' and added to. A DBNull value would make that cast fail.
            gdtbMain.Columns.Add("TAKOSU", Type.GetType("System.Decimal"))
            gdtbMain.Columns("TAKOSU").DefaultValue = 0

            gdtbMain.Columns.Add("TADKEI", Type.GetType("System.Decimal"))
            gdtbMain.Columns("TADKEI").DefaultValue = 0

            gdtbMain.Columns.Add("TADKEIS", Type.GetType("System.Decimal"))
            gdtbMain.Columns("TADKEIS").DefaultValue = 0

            gdtbMain.Columns.Add("TAUKEI", Type.GetType("System.Decimal"))
            gdtbMain.Columns("TAUKEI").DefaultValue = 0

            gdtbMain.Columns.Add("TAUKEIS", Type.GetType("System.Decimal"))
            gdtbMain.Columns("TAUKEIS").DefaultValue = 0

            gdtbMain.Columns.Add("TYKOSU", Type.GetType("System.Decimal"))
            gdtbMain.Columns("TYKOSU").DefaultValue = 0

            gdtbMain.Columns.Add("TYDKEI", Type.GetType("System.Decimal"))
            gdtbMain.Columns("TYDKEI").DefaultValue = 0

            gdtbMain.Columns.Add("TYDKEIS", Type.GetType("System.Decimal"))
            gdtbMain.Columns("TYDKEIS").DefaultValue = 0


            gdtbMain.Columns.Add("TYUKEI", Type.GetType("System.Decimal"))
            gdtbMain.Columns("TYUKEI").DefaultValue = 0

            gdtbMain.Columns.Add("TYUKEIS", Type.GetType("System.Decimal"))
            gdtbMain.Columns("TYUKEIS").DefaultValue = 0

            ' These columns describe the row rather than accumulate. SubdtbMain_DataSet overwrites
            ' them, and a single space is the default for the string columns.
            gdtbMain.Columns.Add("STIME", Type.GetType("System.Int32"))
            gdtbMain.Columns("STIME").DefaultValue = 0

            gdtbMain.Columns.Add("HINBAN", Type.GetType("System.String"))
            gdtbMain.Columns("HINBAN").DefaultValue = " "

            gdtbMain.Columns.Add("COLONO", Type.GetType("System.Int32"))
            gdtbMain.Columns("COLONO").DefaultValue = 0

            gdtbMain.Columns.Add("SIZENO", Type.GetType("System.Int32"))
            gdtbMain.Columns("SIZENO").DefaultValue = 0

            gdtbMain.Columns.Add("KISETU", Type.GetType("System.Int32"))
            gdtbMain.Columns("KISETU").DefaultValue = 0

            gdtbMain.Columns.Add("COLOR", Type.GetType("System.String"))
            gdtbMain.Columns("COLOR").DefaultValue = " "

            gdtbMain.Columns.Add("SSIZE", Type.GetType("System.String"))
            gdtbMain.Columns("SSIZE").DefaultValue = " "

        End If

    End Sub

    ''' <summary>
    ''' Needs gdtbMain to be built already. The source row must carry non-null values in the key
    ''' columns, because CType on DBNull throws.
    ''' </summary>
    Private Sub SubZaitz_To_Main(ByVal ROW As DataRow)

        Dim rowFind As DataRow

        ' The key values must be in the same order as ColKey: S_DATE, TENPO, BUMON, JAN, MKUBN.
        Dim Key(4) As Object

        Key(0) = CType(ROW("S_DATE"), Integer)
        Key(1) = CType(ROW("TENPO"), Integer)
        Key(2) = CType(ROW("BUMON"), Integer)
        Key(3) = CType(ROW("JAN"), Long)
        Key(4) = CType(ROW("MKUBN"), Integer)

        rowFind = gdtbMain.Rows.Find(Key)

        If rowFind Is Nothing Then

            ' NewRow starts every measure at its default of 0, so the first merge leaves the
            ' source values as they are. The row is filled before Rows.Add, so it enters the table
            ' complete.
            rowFind = gdtbMain.NewRow

            rowFind("S_DATE") = CType(ROW("S_DATE"), Integer)
            rowFind("TENPO") = CType(ROW("TENPO"), Integer)
            rowFind("BUMON") = CType(ROW("BUMON"), Integer)
            rowFind("JAN") = CType(ROW("JAN"), Long)
            rowFind("MKUBN") = CType(ROW("MKUBN"), Integer)

            SubdtbMain_DataSet(rowFind, ROW)

            gdtbMain.Rows.Add(rowFind)

        Else

            ' The row already exists, so the measures add to the running totals and the
            ' descriptive fields are replaced by this source row's values.
            SubdtbMain_DataSet(rowFind, ROW)

        End If

    End Sub

    ''' <summary>
    ''' Adds the ten decimal measures of ROW onto rowFind. Example: TAKOSU is 0 on a new row; a
    ''' source row with 5 makes it 5, and a second row with the same key and 3 makes it 8.
    ''' </summary>
    Private Sub SubdtbMain_DataSet(ByRef rowFind As DataRow, ByVal ROW As DataRow)

        '-- 多  数
        rowFind("TAKOSU") = CType(rowFind("TAKOSU"), Decimal) + CType(ROW("TAKOSU"), Decimal)

        '-- 多数計
        rowFind("TADKEI") = CType(rowFind("TADKEI"), Decimal) + CType(ROW("TADKEI"), Decimal)
        rowFind("TADKEIS") = CType(rowFind("TADKEIS"), Decimal) + CType(ROW("TADKEIS"), Decimal)

        '-- 多売上計
        rowFind("TAUKEI") = CType(rowFind("TAUKEI"), Decimal) + CType(ROW("TAUKEI"), Decimal)
        rowFind("TAUKEIS") = CType(rowFind("TAUKEIS"), Decimal) + CType(ROW("TAUKEIS"), Decimal)

        rowFind("TYKOSU") = CType(rowFind("TYKOSU"), Decimal) + CType(ROW("TYKOSU"), Decimal)

        rowFind("TYDKEI") = CType(rowFind("TYDKEI"), Decimal) + CType(ROW("TYDKEI"), Decimal)
        rowFind("TYDKEIS") = CType(rowFind("TYDKEIS"), Decimal) + CType(ROW("TYDKEIS"), Decimal)

        rowFind("TYUKEI") = CType(rowFind("TYUKEI"), Decimal) + CType(ROW("TYUKEI"), Decimal)
        rowFind("TYUKEIS") = CType(rowFind("TYUKEIS"), Decimal) + CType(ROW("TYUKEIS"), Decimal)

        ' These fields are assigned, not summed, so for a repeated key the last source row merged
        ' decides STIME, HINBAN, COLONO, SIZENO, KISETU, COLOR and SSIZE.
        rowFind("STIME") = CType(ROW("STIME"), Integer)
        rowFind("HINBAN") = CType(ROW("HINBAN"), String)
        rowFind("COLONO") = CType(ROW("COLONO"), Integer)
        rowFind("SIZENO") = CType(ROW("SIZENO"), Integer)
        rowFind("KISETU") = CType(ROW("KISETU"), Integer)
        rowFind("COLOR") = CType(ROW("COLOR"), String)
        rowFind("SSIZE") = CType(ROW("SSIZE"), String)

    End Sub

    ''' <summary>
    ''' Runs SITZM, then BUNPAI, then TAGTR, and only moves on after the previous update succeeds.
    ''' It returns False as soon as one fails. Nothing here undoes an update that already ran when a
    ''' later one fails.
    ''' </summary>
    Private Function Fnc仕入関係() As Boolean

        Fnc仕入関係 = True

        If FncSITZM_UpDate() = True Then

            If FncBUNPAI_UpDate() = True Then

                If FncTAGTR_UpDate() = True Then

                Else
                    Fnc仕入関係 = False
                End If
            Else
                Fnc仕入関係 = False
            End If

        Else
            Fnc仕入関係 = False
        End If

    End Function

    ''' <summary>
    ''' Builds a multi-column UPDATE of the form (column list) = (SELECT ...). The two lists must
    ''' line up one to one. Each fixed audit column pairs with a literal value, and each gblnSELECT
    ''' flag appends the same column to both lists in the same order. Editing one list without the
    ''' other would write values into the wrong columns.
    ''' </summary>
    Private Function FncSITZM_UpDate() As Boolean

        FncSITZM_UpDate = True

        Dim intExec_Co As Integer

        Dim strSQL As String = ""

        strSQL = strSQL & " UPDATE  SITZM A SET " & vbCrLf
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
            ' Flags 5 and 6 switch between the numeric code column (when gintCOLOR or gintSIZE is
            ' 0) and the text column. The SELECT list below makes the same choice.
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

        ' The five values match HENDATE, KOSDATE, KOSTIME, TNMTNO and PGMID, so gintDate fills
        ' both date columns. Single quotes in gstrPGMID are doubled to keep the string literal
        ' valid.
        strSQL = strSQL & " ( SELECT " & gintDate & "," & gintDate & "," & gintTime & "," & _
                            gintIni端末 & ",'" & Replace(gstrPGMID, "'", "''") & "'" & vbCrLf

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

        ' The correlated subquery picks the SYOHN row with the same KAISYA and TENPO, and with CD
        ' equal to the JAN. The EXISTS clause below requires such a row, filtered by range, so
        ' every row that gets updated has a source row.
        strSQL = strSQL & " FROM SYOHN B " & vbCrLf
        strSQL = strSQL & " WHERE A.KAISYA = B.KAISYA " & vbCrLf
        strSQL = strSQL & "   AND A.TENPO = B.TENPO " & vbCrLf
        strSQL = strSQL & "   AND A.JAN   = B.CD " & vbCrLf
        strSQL = strSQL & " ) " & vbCrLf
        strSQL = strSQL & "  WHERE "
        strSQL = strSQL & "        A.KAISYA = " & gintIni会社 & vbCrLf
        strSQL = strSQL & "    AND A.S_DATE  BETWEEN " & gintS_Date & " AND " & gintE_Date & vbCrLf
        strSQL = strSQL & "    AND A.JAN    BETWEEN " & glngJAN_S & " AND " & glngJAN_E & vbCrLf

        ' When gintIni処理店舗 is 99999, stores are taken from the range gintTENPO_S to gintTENPO_E.
        ' Any other value limits the update to that one store.
        If gintIni処理店舗 = 99999 Then

            strSQL = strSQL & "    AND A.TENPO  BETWEEN " & gintTENPO_S & " AND " & gintTENPO_E & vbCrLf

        Else
            strSQL = strSQL & "    AND A.TENPO = " & gintIni処理店舗 & vbCrLf
        End If

        ' Only rows whose DELDATE is exactly 0 or 99999999 are updated.
        strSQL = strSQL & "    AND A.DELDATE IN ( 0 , 99999999 ) " & vbCrLf

        ' The BUMON and SIIRE ranges are tested against the SYOHN values, not SITZM's own columns.
        ' So a row can qualify by its product's current department and supplier even when flags 1
        ' and 2 are off.
        strSQL = strSQL & " AND EXISTS ( SELECT 1 FROM SYOHN C " & vbCrLf
        strSQL = strSQL & "               WHERE C.KAISYA = " & gintIni会社 & vbCrLf
        strSQL = strSQL & "                 AND A.TENPO = C.TENPO " & vbCrLf
        strSQL = strSQL & "                 AND C.BUMON  BETWEEN " & gintBUMON_S & " AND " & gintBUMON_E & vbCrLf
        strSQL = strSQL & "                 AND C.SIIRE  BETWEEN " & gintSIIRE_S & " AND " & gintSIIRE_E & vbCrLf
        strSQL = strSQL & "                 AND A.JAN   = C.CD " & vbCrLf
        strSQL = strSQL & "            ) "

        'SQLの実行
        intExec_Co = FncSQL_write_Exec_No(strSQL)

        ' A return of -1 from FncSQL_write_Exec_No counts as failure. Any other value is the
        ' affected-row count and goes into gintExec_Co(36).
        If intExec_Co = -1 Then
            FncSITZM_UpDate = False
        Else
            gintExec_Co(36) = intExec_Co
        End If

    End Function

    ''' <summary>
    ''' BUNPAI has four audit columns and no HENDATE, so the SELECT supplies gintDate only once.
    ''' Only flags 4, 5 and 6 apply. Colour and size are copied only in code mode (gintCOLOR or
    ''' gintSIZE equal to 0); in text mode that flag adds nothing.
    ''' </summary>
    Private Function FncBUNPAI_UpDate() As Boolean

        FncBUNPAI_UpDate = True

        Dim intExec_Co As Integer

        Dim strSQL As String = ""

        strSQL = strSQL & " UPDATE  BUNPAI A SET " & vbCrLf
        strSQL = strSQL & " ( KOSDATE , KOSTIME , TNMTNO  ,PGMID " & vbCrLf

        If gblnSELECT(4) = True Then
            strSQL = strSQL & " , A.HINBAN "
        End If

        If gblnSELECT(5) = True Then
            If gintCOLOR = 0 Then
                strSQL = strSQL & " , A.COLONO "
            End If
        End If

        If gblnSELECT(6) = True Then
            If gintSIZE = 0 Then
                strSQL = strSQL & " , A.SIZENO "
            End If
        End If

        strSQL = strSQL & " )  = " & vbCrLf

        ' The four literal values pair with KOSDATE, KOSTIME, TNMTNO and PGMID, in that order.
        strSQL = strSQL & " ( SELECT " & gintDate & "," & gintTime & "," & _
                            gintIni端末 & ",'" & Replace(gstrPGMID, "'", "''") & "'" & vbCrLf

        If gblnSELECT(4) = True Then
            strSQL = strSQL & " , B.HINBAN "
        End If

        If gblnSELECT(5) = True Then
            If gintCOLOR = 0 Then
                strSQL = strSQL & " , B.COLONO "
            End If
        End If

        If gblnSELECT(6) = True Then
            If gintSIZE = 0 Then
                strSQL = strSQL & " , B.SIZENO "
            End If
        End If

        strSQL = strSQL & vbCrLf

        strSQL = strSQL & " FROM SYOHN B " & vbCrLf
        strSQL = strSQL & " WHERE A.KAISYA = B.KAISYA " & vbCrLf
        strSQL = strSQL & "   AND A.TENPO = B.TENPO " & vbCrLf
        strSQL = strSQL & "   AND A.JAN   = B.CD " & vbCrLf
        strSQL = strSQL & " ) " & vbCrLf
        strSQL = strSQL & "  WHERE "
        strSQL = strSQL & "        A.KAISYA = " & gintIni会社 & vbCrLf
        ' The date filter uses column SDATE here, not S_DATE, and this statement has no DELDATE
        ' condition.
        strSQL = strSQL & "    AND A.SDATE  BETWEEN " & gintS_Date & " AND " & gintE_Date & vbCrLf
        strSQL = strSQL & "    AND A.JAN    BETWEEN " & glngJAN_S & " AND " & glngJAN_E & vbCrLf

        If gintIni処理店舗 = 99999 Then
            strSQL = strSQL & "    AND A.TENPO  BETWEEN " & gintTENPO_S & " AND " & gintTENPO_E & vbCrLf
        Else
            strSQL = strSQL & "    AND A.TENPO = " & gintIni処理店舗 & vbCrLf
        End If

        strSQL = strSQL & " AND EXISTS ( SELECT 1 FROM SYOHN C " & vbCrLf
        strSQL = strSQL & "               WHERE C.KAISYA = " & gintIni会社 & vbCrLf
        strSQL = strSQL & "                 AND A.TENPO = C.TENPO " & vbCrLf
        strSQL = strSQL & "                 AND C.BUMON  BETWEEN " & gintBUMON_S & " AND " & gintBUMON_E & vbCrLf
        strSQL = strSQL & "                 AND C.SIIRE  BETWEEN " & gintSIIRE_S & " AND " & gintSIIRE_E & vbCrLf
        strSQL = strSQL & "                 AND A.JAN   = C.CD " & vbCrLf
        strSQL = strSQL & "            ) "

        'SQLの実行
        intExec_Co = FncSQL_write_Exec_No(strSQL)

        ' A result of -1 makes the function return False. Otherwise the count goes into
        ' gintExec_Co(57).
        If intExec_Co = -1 Then
            FncBUNPAI_UpDate = False
        Else
            gintExec_Co(57) = intExec_Co
        End If

    End Function
    ''' <summary>
    ''' Copies code and name pairs into TAGTR. Each name comes from an outer-joined lookup. Flag 2
    ''' has no effect in this statement.
    ''' </summary>
    Private Function FncTAGTR_UpDate() As Boolean

        FncTAGTR_UpDate = True

        Dim intExec_Co As Integer

        Dim strSQL As String = ""

        strSQL = strSQL & " UPDATE  TAGTR A SET " & vbCrLf
        strSQL = strSQL & " ( HENDATE , KOSDATE , KOSTIME , TNMTNO  ,PGMID " & vbCrLf

        If gblnSELECT(1) = True Then
            strSQL = strSQL & " , A.BUMON , A.BUMONNM "
        End If

        If gblnSELECT(3) = True Then
            strSQL = strSQL & " , A.MAKER "
        End If

        If gblnSELECT(4) = True Then
            strSQL = strSQL & " , A.HINBAN "
        End If

        ' The SET columns are the same in both modes; only the SELECT side differs. Example: with
        ' gintCOLOR = 1, COLONO gets 0 and COLONM gets B.COLOR. With gintCOLOR = 0, they get
        ' B.COLONO and D.NM.
        If gblnSELECT(5) = True Then
            If gintCOLOR = 0 Then
                strSQL = strSQL & " , A.COLONO , A.COLONM "
            Else
                strSQL = strSQL & " , A.COLONO , A.COLONM "
            End If
        End If

        If gblnSELECT(6) = True Then
            If gintSIZE = 0 Then
                strSQL = strSQL & " , A.SIZENO , A.SIZENM "
            Else
                strSQL = strSQL & " , A.SIZENO , A.SIZENM "
            End If
        End If

        If gblnSELECT(7) = True Then
            strSQL = strSQL & " , A.KISETU , KISETUNM "
        End If

        strSQL = strSQL & " )  = " & vbCrLf

        strSQL = strSQL & " ( SELECT " & gintDate & "," & gintDate & "," & gintTime & "," & _
                            gintIni端末 & ",'" & Replace(gstrPGMID, "'", "''") & "'" & vbCrLf

        If gblnSELECT(1) = True Then
            ' Every flag here adds two values, which match the two columns the same flag added to
            ' the SET list above.
            strSQL = strSQL & " , B.BUMON , C.NM "
        End If

        If gblnSELECT(3) = True Then
            strSQL = strSQL & " , B.MAKER "
        End If

        If gblnSELECT(4) = True Then
            strSQL = strSQL & " , B.HINBAN "
        End If

        If gblnSELECT(5) = True Then
            If gintCOLOR = 0 Then
                strSQL = strSQL & " , B.COLONO , D.NM "
            Else
                strSQL = strSQL & " , 0 , B.COLOR "
            End If
        End If

        If gblnSELECT(6) = True Then
            If gintSIZE = 0 Then
                strSQL = strSQL & " , B.SIZENO , E.NM "
            Else
                strSQL = strSQL & " , 0 , B.SSIZE "
            End If
        End If

        If gblnSELECT(7) = True Then
            strSQL = strSQL & " , B.KISETU , F.NM "
        End If

        strSQL = strSQL & vbCrLf

        ' The lookup tables are joined with Oracle (+) outer joins, so a missing BUMON or SNAME
        ' row gives a NULL name instead of losing the SYOHN row. The joins are always present,
        ' even when the flag for a name column is off.
        strSQL = strSQL & " FROM SYOHN B , BUMON C , SNAME D , SNAME E , SNAME F " & vbCrLf
        strSQL = strSQL & " WHERE A.KAISYA = B.KAISYA " & vbCrLf
        strSQL = strSQL & "   AND A.TENPO = B.TENPO " & vbCrLf
        strSQL = strSQL & "   AND A.JAN   = B.CD " & vbCrLf
        strSQL = strSQL & "   AND B.KAISYA = C.KAISYA(+) " & vbCrLf
        strSQL = strSQL & "   AND B.BUMON  = C.CD(+) " & vbCrLf

        ' Each SNAME alias is fixed to its own MAIN constant (8, 6 or 3). Its SUB is matched to
        ' B.COLONO, B.SIZENO and B.KISETU in turn.
        strSQL = strSQL & "   AND B.KAISYA = D.KAISYA(+) " & vbCrLf
        strSQL = strSQL & "   AND 8        = D.MAIN(+) " & vbCrLf
        strSQL = strSQL & "   AND B.COLONO = D.SUB(+) " & vbCrLf

        strSQL = strSQL & "   AND B.KAISYA = E.KAISYA(+) " & vbCrLf
        strSQL = strSQL & "   AND 6        = E.MAIN(+) " & vbCrLf
        strSQL = strSQL & "   AND B.SIZENO = E.SUB(+) " & vbCrLf

        strSQL = strSQL & "   AND B.KAISYA = F.KAISYA(+) " & vbCrLf
        strSQL = strSQL & "   AND 3        = F.MAIN(+) " & vbCrLf
        strSQL = strSQL & "   AND B.KISETU = F.SUB(+) " & vbCrLf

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

        ' The alias is Z because C already names the BUMON lookup inside the subquery.
        strSQL = strSQL & " AND EXISTS ( SELECT 1 FROM SYOHN Z " & vbCrLf
        strSQL = strSQL & "               WHERE Z.KAISYA = " & gintIni会社 & vbCrLf
        strSQL = strSQL & "                 AND A.TENPO = Z.TENPO " & vbCrLf
        strSQL = strSQL & "                 AND Z.BUMON  BETWEEN " & gintBUMON_S & " AND " & gintBUMON_E & vbCrLf
        strSQL = strSQL & "                 AND Z.SIIRE  BETWEEN " & gintSIIRE_S & " AND " & gintSIIRE_E & vbCrLf
        strSQL = strSQL & "                 AND A.JAN   = Z.CD " & vbCrLf
        strSQL = strSQL & "            ) "


        'SQLの実行
        intExec_Co = FncSQL_write_Exec_No(strSQL)

        ' A result of -1 makes the function return False. Otherwise the count goes into
        ' gintExec_Co(58).
        If intExec_Co = -1 Then
            FncTAGTR_UpDate = False
        Else
            gintExec_Co(58) = intExec_Co
        End If


    End Function

    ''' <summary>
    ''' Returns True unless FncTRTZM_UpDate reports something other than True.
    ''' </summary>
    Private Function Fnc取置関係() As Boolean

        Fnc取置関係 = True

        If FncTRTZM_UpDate() = True Then

        Else
            Fnc取置関係 = False

        End If

    End Function

End Class
