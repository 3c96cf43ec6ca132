Imports MT12966

''' <summary>F12 実行: the re-set of each detail group on the database, and the rules it rests on.</summary>
Public Class RunTests
    Inherits ProgramTest

    ''' <summary>The master's values for product 1001 of store 1, and the names they stand for.</summary>
    Public Sub New()
        ' This is the master row for product 1001 of store 1: it holds the values every re-set
        ' copies into the detail rows, plus DKIN 150 and DKINS 160 for the cost test.
        Exec("INSERT INTO SYOHN (KAISYA, TENPO, CD, BUMON, SIIRE, MAKER, HINBAN, COLONO, COLOR, SIZENO, SSIZE, KISETU, DKIN, DKINS) VALUES " &
             "(1, 1, 1001, 20, 300, 4000, 'H-NEW', 8, 'RED', 6, 'L', 3, 150, 160)")
        ' Department 300 also exists, under the supplier's code, so a name looked up by the wrong
        ' code would show WRONG DEPT; TAGTR expects NEW DEPT, and HACFL takes BUNRI 2, the GRUP of
        ' department 20.
        Exec("INSERT INTO BUMON (KAISYA, CD, NM, GRUP) VALUES (1, 20, 'NEW DEPT', 2), (1, 300, 'WRONG DEPT', 9)")
        Exec("INSERT INTO SIIRE (KAISYA, CD, NM) VALUES (1, 300, 'NEW SUP')")
        ' These are the names for colour 8, size 6 and season 3, which TAGTR expects in its name
        ' columns.
        Exec("INSERT INTO SNAME (KAISYA, MAIN, SUB, NM) VALUES (1, 8, 8, 'RED NM'), (1, 6, 6, 'L NM'), (1, 3, 3, 'SPRING')")
    End Sub

    ''' <summary>
    ''' Three rows of product 1001 in store 1: dated in the range with DELDATE 0, dated out of
    ''' the range, and in the range with another DELDATE (when the table has one).
    ''' </summary>
    Private Shared Sub ThreeRows(ByVal table As String, ByVal dateColumn As String, ByVal columns As String, ByVal values As String, Optional ByVal deldate As Boolean = True)
        Dim head As String = "INSERT INTO " & table & " (KAISYA, TENPO, JAN, " & dateColumn & If(deldate, ", DELDATE", "") & ", " & columns & ") VALUES "
        ' This row is in range: RunF12 gives the dates 2026/01/01 to 2026/12/31 and DELDATE is 0,
        ' so it is the only row expected to change.
        Exec(head & "(1, 1, 1001, 20260601" & If(deldate, ", 0", "") & ", " & values & ")")
        ' This row is out of range by its 2025 date, so it stays unchanged.
        Exec(head & "(1, 1, 1001, 20250601" & If(deldate, ", 0", "") & ", " & values & ")")
        ' This row is in range but has a DELDATE, so it stays unchanged; tables without DELDATE
        ' get only the first two rows.
        If deldate Then Exec(head & "(1, 1, 1001, 20260601, 20260101, " & values & ")")
    End Sub

    ''' <summary>The columns of every row, ordered as ThreeRows inserts them, one row a line.</summary>
    Private Shared Function Snapshot(ByVal table As String, ByVal columns As String, ByVal order As String) As String
        ' Convert.ToString turns a NULL column into an empty string, which is why an untouched row
        ' ends with an empty PGMID; rows are joined with | and columns with commas.
        Return String.Join("|", Rows("SELECT " & columns & " FROM " & table & " ORDER BY " & order).Cast(Of DataRow).
                                Select(Function(r) String.Join(",", r.ItemArray.Select(Function(v) Convert.ToString(v)))))
    End Function

    Private Const Standard As String = "BUMON, SIIRE, MAKER, HINBAN, COLONO, COLOR, SIZENO, SSIZE, KISETU"
    Private Const StandardOld As String = "10, 100, 1, 'H-OLD', 1, 'OLD', 1, 'O', 1"
    Private Const StandardSeen As String = "BUMON, SIIRE, MAKER, HINBAN, COLONO, COLOR, SIZENO, SSIZE, KISETU, PGMID"
    ''' <summary>
    ''' Every master value is taken except COLOR and SSIZE, which keep OLD and O, because with the
    ''' text colour and size switches off only COLONO and SIZENO are copied (see
    ''' ColourAndSizeAsText); PGMID becomes MT1296 on each changed row.
    ''' </summary>
    Private Const Changed As String = "20,300,4000,H-NEW,8,OLD,6,O,3,MT1296"
    ''' <summary>
    ''' StandardOld as Snapshot prints it, with the empty PGMID of a row that was left alone.
    ''' </summary>
    Private Const Unchanged As String = "10,100,1,H-OLD,1,OLD,1,O,1,"

    ''' <summary>
    ''' Starts the program, starts the input with Enter in the store box, gives the dates of 2026,
    ''' ticks the attributes and groups (1-8, as on the screen), lets more be set, and presses
    ''' F12, answering Yes to the warning and commit to the commit question.
    ''' </summary>
    Private Shared Function RunF12(ByVal attributes() As Integer, ByVal groups() As Integer, Optional ByVal commit As DialogResult = DialogResult.Yes,
                                   Optional ByVal more As Action(Of Frmプリント範囲.mFrmプリント範囲) = Nothing) As ProgramRun
        Dim run As New ProgramRun
        ' The first Yes answers the warning that F12 shows, and the second answer goes to the
        ' commit question; an answer never asked for stays in the queue.
        run.Answers.Enqueue(DialogResult.Yes)
        run.Answers.Enqueue(commit)
        run.OnScreen(Sub(frm)
                         ' Enter in the store box comes first because starting input resets the
                         ' date boxes to today and zeros; the dates are typed after it.
                         ProgramRun.PressEnter(frm, frm.txt店舗From)
                         frm.txt日付From.Text = "2026/01/01"
                         frm.txt日付To.Text = "2026/12/31"
                         For Each i As Integer In attributes
                             ' Boxes are found by name inside their group box, so the numbers
                             ' passed in match the screen's chk1_ and chk2_ names.
                             CType(frm.gbox_chk_1.Controls("chk1_" & i), CheckBox).Checked = True
                         Next
                         For Each i As Integer In groups
                             CType(frm.gbox_chk_2.Controls("chk2_" & i), CheckBox).Checked = True
                         Next
                         If more IsNot Nothing Then more(frm)
                         ' F12 runs inside the step, which stays open while the timer answers its
                         ' warning and commit question; Quit runs only after that.
                         ProgramRun.PressKey(frm, Keys.F12)
                     End Sub).Quit().Run()
        Return run
    End Function

    ''' <summary>
    ''' Attribute 8 is cost, which hides most groups, so it is left out.
    ''' </summary>
    Private Shared ReadOnly AllButCost() As Integer = {1, 2, 3, 4, 5, 6, 7}

    <Fact>
    Public Sub Orders_HACFL_And_HACYU()
        If RanInHarness() Then Return
        ThreeRows("HACFL", "SDATE", "BUMON, BUNRI, SIIRE, SIIRENM", "10, 1, 100, 'OLD SUP'", deldate:=False)
        ThreeRows("HACYU", "S_DATE", Standard, StandardOld)
        ' Exactly two messages are expected, the warning and the commit question, and none after a
        ' commit.
        Dim result As ProgramRun = RunF12(AllButCost, {1})
        Assert.Equal({"＊＊警告＊＊" & vbNewLine & vbNewLine & "再設定対象明細" & vbNewLine & vbNewLine & "実行すると元に戻せなくなります。" & vbNewLine & vbNewLine & "再設定処理を実行してもよいですか。？？",
                      "明細再設定処理を確定してもよいですか。？？"}, result.Messages.ToArray())
        ' HACFL has no DELDATE, so it has two rows; the changed one takes department 20, that
        ' department's group 2 as BUNRI, supplier 300 and the supplier's name.
        Assert.Equal("20,2,300,NEW SUP,MT1296|10,1,100,OLD SUP,", Snapshot("HACFL", "BUMON, BUNRI, SIIRE, SIIRENM, PGMID", "SDATE DESC"))
        Assert.Equal(Changed & "|" & Unchanged & "|" & Unchanged, Snapshot("HACYU", StandardSeen, "S_DATE DESC, DELDATE"))
        Dim log As String = File.ReadAllText(LogFile)
        ' Each table logs how many rows it changed, here one.
        Assert.Contains("MT1296,発注関係,発注ＦＬ  (HACFL)  : ,00000001 ,明細変更", log)
        Assert.Contains("MT1296,発注関係,発注明細  (HACYU)  : ,00000001 ,明細変更", log)
    End Sub

    <Fact>
    Public Sub Purchases_SITZM_BUNPAI_And_TAGTR()
        If RanInHarness() Then Return
        ThreeRows("SITZM", "S_DATE", Standard, StandardOld)
        ThreeRows("BUNPAI", "SDATE", "HINBAN, COLONO, SIZENO", "'H-OLD', 1, 1", deldate:=False)
        ThreeRows("TAGTR", "S_DATE", "BUMON, BUMONNM, MAKER, HINBAN, COLONO, COLONM, SIZENO, SIZENM, KISETU, KISETUNM", "10, 'OLD', 1, 'H-OLD', 1, 'OLD', 1, 'OLD', 1, 'OLD'")
        ' Attribute 2 is left out, so SIIRE stays 100 in SITZM below while the other columns take
        ' the master's values; ticking it would hide group 2.
        RunF12({1, 3, 4, 5, 6, 7}, {2})
        Assert.Equal("20,100,4000,H-NEW,8,OLD,6,O,3,MT1296|" & Unchanged & "|" & Unchanged, Snapshot("SITZM", StandardSeen, "S_DATE DESC, DELDATE"))
        Assert.Equal("H-NEW,8,6,MT1296|H-OLD,1,1,", Snapshot("BUNPAI", "HINBAN, COLONO, SIZENO, PGMID", "SDATE DESC"))
        ' TAGTR also takes names: the department's name by BUMON, and the colour, size and season
        ' names from the SNAME rows.
        Assert.Equal("20,NEW DEPT,4000,H-NEW,8,RED NM,6,L NM,3,SPRING,MT1296|10,OLD,1,H-OLD,1,OLD,1,OLD,1,OLD,|10,OLD,1,H-OLD,1,OLD,1,OLD,1,OLD,",
                     Snapshot("TAGTR", "BUMON, BUMONNM, MAKER, HINBAN, COLONO, COLONM, SIZENO, SIZENM, KISETU, KISETUNM, PGMID", "S_DATE DESC, DELDATE"))
    End Sub

    <Fact>
    Public Sub Transfers_IDOTZ()
        If RanInHarness() Then Return
        ThreeRows("IDOTZ", "S_DATE", "ATEN, ABUMON, " & Standard, "1, 10, " & StandardOld)
        RunF12(AllButCost, {3})
        ' ABUMON is re-set together with BUMON, both to 20.
        Assert.Equal("20,20,300,MT1296|10,10,100,|10,10,100,", Snapshot("IDOTZ", "BUMON, ABUMON, SIIRE, PGMID", "S_DATE DESC, DELDATE"))
    End Sub

    <Fact>
    Public Sub Sales_URTZM()
        If RanInHarness() Then Return
        ThreeRows("URTZM", "S_DATE", Standard, StandardOld)
        RunF12(AllButCost, {4})
        Assert.Equal(Changed & "|" & Unchanged & "|" & Unchanged, Snapshot("URTZM", StandardSeen, "S_DATE DESC, DELDATE"))
    End Sub

    <Fact>
    Public Sub Stocktaking_TNATZ()
        If RanInHarness() Then Return
        ThreeRows("TNATZ", "SDATE", Standard & ", KOSU, DKIN", StandardOld & ", 2, 100")
        RunF12(AllButCost, {5})
        ' DKIN stays 100.00 on every row because cost (8) is not ticked.
        Assert.Equal(Changed & ",100.00|" & Unchanged & ",100.00|" & Unchanged & ",100.00", Snapshot("TNATZ", StandardSeen & ", DKIN", "SDATE DESC, DELDATE"))
    End Sub

    <Fact>
    Public Sub Stock_ZAITZ()
        If RanInHarness() Then Return
        Exec("INSERT INTO ZAITZ (KAISYA, S_DATE, TENPO, BUMON, JAN, MKUBN, DELDATE, HINBAN, COLONO, SIZENO, KISETU) VALUES " &
             "(1, 20260601, 1, 10, 1001, 0, 0, 'H-OLD', 1, 1, 1), (1, 20250601, 1, 10, 1001, 0, 0, 'H-OLD', 1, 1, 1), (1, 20260601, 1, 10, 1001, 1, 20260101, 'H-OLD', 1, 1, 1)")
        ' With no department attribute, BUMON stays 10; ZAITZ rows are told apart by MKUBN, and
        ' only the MKUBN 0 row with DELDATE 0 in 2026 changes.
        RunF12({4, 5, 6, 7}, {6})
        Assert.Equal("10,H-NEW,8,6,3,MT1296|10,H-OLD,1,1,1,|10,H-OLD,1,1,1,", Snapshot("ZAITZ", "BUMON, HINBAN, COLONO, SIZENO, KISETU, PGMID", "S_DATE DESC, MKUBN"))
    End Sub

    <Fact>
    Public Sub Holds_TRTZM()
        If RanInHarness() Then Return
        ThreeRows("TRTZM", "S_DATE", Standard, StandardOld)
        RunF12(AllButCost, {7})
        Assert.Equal(Changed & "|" & Unchanged & "|" & Unchanged, Snapshot("TRTZM", StandardSeen, "S_DATE DESC, DELDATE"))
    End Sub

    <Fact>
    Public Sub Ranges_DepartmentSupplierAndProductOfTheMaster()
        If RanInHarness() Then Return
        ' Each of these masters falls outside one range: department 21, supplier 301, and product
        ' 2001, which is above 1999.
        Exec("INSERT INTO SYOHN (KAISYA, TENPO, CD, BUMON, SIIRE, HINBAN) VALUES (1, 1, 1002, 21, 300, 'OTHER DEPT'), (1, 1, 1003, 20, 301, 'OTHER SUP'), (1, 1, 2001, 20, 300, 'OTHER JAN')")
        For Each jan As String In {"1001", "1002", "1003", "2001"}
            Exec("INSERT INTO URTZM (KAISYA, TENPO, JAN, S_DATE, DELDATE, HINBAN) VALUES (1, 1, " & jan & ", 20260601, 0, 'OLD')")
        Next
        RunF12({4}, {4}, more:=Sub(frm)
                                   frm.txt部門From.Text = "20" : frm.txt部門To.Text = "20"
                                   frm.txt仕入先From.Text = "300" : frm.txt仕入先To.Text = "300"
                                   frm.txt商品From.Text = "1001" : frm.txt商品To.Text = "1999"
                               End Sub)
        ' Only 1001 changes; the detail rows carry no department or supplier, so the ranges are
        ' checked against the master.
        Assert.Equal("1001,H-NEW|1002,OLD|1003,OLD|2001,OLD", Snapshot("URTZM", "JAN, HINBAN", "JAN"))
    End Sub

    <Fact>
    Public Sub ColourAndSizeAsText_CopyTheTextColumns()
        If RanInHarness() Then Return
        ' Switch rows 999/49 and 999/50 turn on colour and size as text.
        Exec("INSERT INTO SNAME (KAISYA, MAIN, SUB, VALUE1) VALUES (1, 999, 49, 1), (1, 999, 50, 1)")
        ThreeRows("SITZM", "S_DATE", Standard, StandardOld)
        ThreeRows("BUNPAI", "SDATE", "HINBAN, COLONO, SIZENO", "'H-OLD', 1, 1", deldate:=False)
        ThreeRows("TAGTR", "S_DATE", "COLONO, COLONM, SIZENO, SIZENM", "1, 'OLD', 1, 'OLD'")
        RunF12({5, 6}, {2})
        ' With the switches on, COLOR and SSIZE take the master's RED and L while COLONO and
        ' SIZENO stay 1 in SITZM and BUNPAI; TAGTR sets its numbers to 0 and puts the same text in
        ' its name columns.
        Assert.StartsWith("1,RED,1,L,MT1296|", Snapshot("SITZM", "COLONO, COLOR, SIZENO, SSIZE, PGMID", "S_DATE DESC, DELDATE"))
        Assert.StartsWith("1,1,MT1296|", Snapshot("BUNPAI", "COLONO, SIZENO, PGMID", "SDATE DESC"))
        Assert.StartsWith("0,RED,0,L,MT1296|", Snapshot("TAGTR", "COLONO, COLONM, SIZENO, SIZENM, PGMID", "S_DATE DESC, DELDATE"))
    End Sub

    <Fact>
    Public Sub Cost_SetsStocktakingAndStockAmountsFromTheMaster()
        If RanInHarness() Then Return
        ThreeRows("TNATZ", "SDATE", "KOSU, DKIN, DKINS, DKEI, DKEIS", "2, 100, 110, 200, 220")
        Exec("INSERT INTO ZAITZ (KAISYA, S_DATE, TENPO, BUMON, JAN, MKUBN, DELDATE, TAKOSU, TYKOSU, TADKEI, TADKEIS, TYDKEI, TYDKEIS) VALUES " &
             "(1, 20260601, 1, 10, 1001, 0, 0, 3, 4, 0, 0, 0, 0)")
        ' Cost with groups 5 and 6 takes the master's DKIN 150 and DKINS 160 and multiplies them
        ' by the quantities.
        RunF12({8}, {5, 6})
        ' For TNATZ with KOSU 2, DKEI = 2 × 150 = 300 and DKEIS = 2 × 160 = 320; the row with a
        ' DELDATE keeps DKIN 100.
        Assert.StartsWith("150.00,160.00,300.00,320.00|100.00", Snapshot("TNATZ", "DKIN, DKINS, DKEI, DKEIS", "SDATE DESC, DELDATE"))
        ' For ZAITZ with TAKOSU 3 and TYKOSU 4: 3 × 150 = 450, 3 × 160 = 480, 4 × 150 = 600 and 4
        ' × 160 = 640.
        Assert.Equal("450.00,480.00,600.00,640.00", Snapshot("ZAITZ", "TADKEI, TADKEIS, TYDKEI, TYDKEIS", "S_DATE"))
    End Sub

    <Fact>
    Public Sub OwnStoreOnly_ChangesOnlyThatStore()
        If RanInHarness() Then Return
        SetSetting("Xml処理店舗", "2")
        ' Store 2 has a master of its own, so its row takes H-TWO rather than store 1's H-NEW.
        Exec("INSERT INTO SYOHN (KAISYA, TENPO, CD, BUMON, SIIRE, HINBAN) VALUES (1, 2, 1001, 20, 300, 'H-TWO')")
        Exec("INSERT INTO URTZM (KAISYA, TENPO, JAN, S_DATE, DELDATE, HINBAN) VALUES (1, 1, 1001, 20260601, 0, 'OLD'), (1, 2, 1001, 20260601, 0, 'OLD')")
        Dim run As ProgramRun = RunF12({4}, {4})
        ' The warning, the first message, names the own-store limit.
        Assert.Contains("再設定対象(自店舗のみ)", run.Messages(0))
        Assert.Equal("1,OLD|2,H-TWO", Snapshot("URTZM", "TENPO, HINBAN", "TENPO"))
    End Sub

    <Fact>
    Public Sub Transfers_AlsoByReceivingStore()
        If RanInHarness() Then Return
        ' With the store range set to 1 to 1, a transfer changes when store 1 is its TENPO or its
        ' ATEN; the row from 9 to 8 does not.
        Exec("INSERT INTO IDOTZ (KAISYA, TENPO, ATEN, JAN, S_DATE, DELDATE, HINBAN) VALUES (1, 1, 9, 1001, 20260601, 0, 'OLD'), (1, 9, 1, 1001, 20260601, 0, 'OLD'), (1, 9, 8, 1001, 20260601, 0, 'OLD')")
        RunF12({4}, {3}, more:=Sub(frm)
                                   frm.txt店舗From.Text = "1"
                                   frm.txt店舗To.Text = "1"
                               End Sub)
        Assert.Equal("1,9,H-NEW|9,1,H-NEW|9,8,OLD", Snapshot("IDOTZ", "TENPO, ATEN, HINBAN", "TENPO, ATEN"))
        ' Two IDOTZ rows changed, so the log counts two.
        Assert.Contains(",移動明細  (IDOTZ)  : ,00000002 ,明細変更", File.ReadAllText(LogFile))
    End Sub

    <Fact>
    Public Sub Stock_WithDepartment_IsReKeyedAndMerged()
        If RanInHarness() Then Return
        Exec("INSERT INTO ZAITZ (KAISYA, S_DATE, TENPO, BUMON, JAN, MKUBN, DELDATE, TAKOSU, TADKEI, HINBAN) VALUES " &
             "(1, 20260601, 1, 10, 1001, 0, 0, 3, 300, 'H-OLD'), (1, 20260601, 1, 11, 1001, 0, 0, 5, 500, 'H-OLD'), (1, 20260601, 1, 10, 1001, 1, 0, 7, 700, 'H-OLD'), " &
             "(1, 20260601, 1, 12, 1001, 0, 20260101, 9, 900, 'H-OLD')")
        ' With department and HINBAN on stock, the MKUBN 0 rows of departments 10 and 11 merge
        ' into one department 20 row, 3 + 5 = 8 and 300 + 500 = 800; the MKUBN 1 row moves to 20
        ' alone, and the row with a DELDATE keeps department 12.
        RunF12({1, 4}, {6})
        Assert.Equal("12,0,9.00,900.00,H-OLD,20260101,|20,0,8.00,800.00,H-NEW,0,MT1296|20,1,7.00,700.00,H-NEW,0,MT1296",
                     Snapshot("ZAITZ", "BUMON, MKUBN, TAKOSU, TADKEI, HINBAN, DELDATE, PGMID", "DELDATE DESC, MKUBN"))
        Dim log As String = File.ReadAllText(LogFile)
        ' The department moves and the other column changes are logged as two separate counts.
        Assert.Contains(",在庫部門  (ZAITZ)  : ,00000002 ,明細変更", log)
        Assert.Contains(",在庫他　  (ZAITZ)  : ,00000003 ,明細変更", log)
    End Sub

    <Fact>
    Public Sub NoAtTheCommitQuestion_LeavesEverythingUnchanged()
        If RanInHarness() Then Return
        ThreeRows("URTZM", "S_DATE", Standard, StandardOld)
        ThreeRows("TRTZM", "S_DATE", Standard, StandardOld)
        ' Answering No to the commit question must leave both tables as they were, even though
        ' URTZM was re-set first.
        Dim run As ProgramRun = RunF12(AllButCost, {4, 7}, commit:=DialogResult.No)
        Assert.Equal("再設定処理は完了できませんでした。", run.Messages.Last())
        Assert.Equal(String.Join("|", Unchanged, Unchanged, Unchanged), Snapshot("URTZM", StandardSeen, "S_DATE DESC, DELDATE"))
        Assert.Equal(String.Join("|", Unchanged, Unchanged, Unchanged), Snapshot("TRTZM", StandardSeen, "S_DATE DESC, DELDATE"))
        Assert.Contains("MT1296,確定処理はユーザーキャンセルされました。", File.ReadAllText(LogFile))
    End Sub

    <Fact>
    Public Sub FailingStatement_RollsBackAndReports()
        If RanInHarness() Then Return
        ThreeRows("URTZM", "S_DATE", Standard, StandardOld)
        ' Renaming TRTZM makes its update fail after URTZM has already been re-set in the same
        ' run; Finally renames it back so later tests find the table even when the assertion
        ' fails.
        Exec("ALTER TABLE TRTZM RENAME TO TRTZM_AWAY")
        Try
            Dim run As ProgramRun = RunF12(AllButCost, {4, 7})
            Assert.Equal("再設定処理は完了できませんでした。", run.Messages.Last())
        Finally
            Exec("ALTER TABLE TRTZM_AWAY RENAME TO TRTZM")
        End Try
        ' URTZM is unchanged, so the failure undid the earlier update too, and the log records the
        ' failing statement.
        Assert.Equal(String.Join("|", Unchanged, Unchanged, Unchanged), Snapshot("URTZM", StandardSeen, "S_DATE DESC, DELDATE"))
        Assert.Contains("MT1296,ERR, UPDATE TRTZM A SET", File.ReadAllText(LogFile))
    End Sub

    <Fact>
    Public Sub NothingTicked_StopsBeforeTheWarning()
        If RanInHarness() Then Return
        ' There are two runs, one with no attribute and one with no group; each shows only its
        ' stop message, so the two queued answers are never used.
        Dim run As ProgramRun = RunF12({}, {4})
        Dim run2 As ProgramRun = RunF12({4}, {})
        Assert.Equal({"対象項目が選択されていません。  実行を中止します。"}, run.Messages.ToArray())
        Assert.Equal({"再設定対象明細が選択されていません。  実行を中止します。"}, run2.Messages.ToArray())
    End Sub
End Class
