Imports MT12966

''' <summary>The start: settings, database, switches, the screen definition and the input screen.</summary>
Public Class StartTests
    Inherits ProgramTest

    <Fact>
    Public Sub Start_WritesTheDefinitionWithDefaults_ThenReadsItBack()
        If RanInHarness() Then Return
        Dim header As String = Nothing, toBoxes As String = Nothing, groups As String = Nothing, keys As String = Nothing
        Dim run As New ProgramRun
        run.OnScreen(Sub(frm)
                         ' These are header items 0, 2 and 8: the title, the version and the staff
                         ' number.
                         header = frm.CntHP.mcntHP_NAME(0) & "|" & frm.CntHP.mcntHP_NAME(2) & "|" & frm.CntHP.mcntHP_NAME(8)
                         toBoxes = String.Join(",", frm.txt店舗To.Text, frm.txt日付To.Text, frm.txt部門To.Text, frm.txt仕入先To.Text, frm.txt商品To.Text)
                         groups = frm.gbox_chk_1.Text & "," & frm.gbox_chk_2.Text & "," & frm.chk2_7.Visible & "," & frm.chk2_8.Visible
                         keys = String.Join("", Enumerable.Range(1, 24).Select(Function(i) If(frm.CntFP.mcntFPintF_FUNC(i), "1", "0")))
                     End Sub).Quit().Run()

        ' The first start finds no definition file and writes one with the defaults checked here.
        Assert.True(File.Exists(DefinitionFile))
        Assert.Equal("商品範囲明細再設定|Ver 1.0.0.0|00001", header)
        ' The To boxes default to all-nines upper bounds, and the date box to 88888888.
        Assert.Equal("99999,88888888,9999,999999,9999999999999", toBoxes)
        Assert.Equal("対象項目,再設定対象明細,True,False", groups)
        ' F1, F3, F11, Shift+F1 and Shift+F5 usable; F5-F8 and F12 not.
        Assert.Equal("101000000010100010000000", keys)

        ' A second start reads the file it wrote.
        File.WriteAllText(DefinitionFile, File.ReadAllText(DefinitionFile, Text.Encoding.GetEncoding("Shift_JIS")).Replace("商品範囲明細再設定", "読み戻し確認"), Text.Encoding.GetEncoding("Shift_JIS"))
        ' The file was read and written back as Shift_JIS with the title changed, so the new
        ' header proves that the second start read it.
        run = New ProgramRun
        run.OnScreen(Sub(frm) header = frm.CntHP.mcntHP_NAME(0)).Quit().Run()
        Assert.Equal("読み戻し確認", header)
    End Sub

    <Fact>
    Public Sub Start_ReadsTheStoreLockAndTextColourAndSizeSwitches()
        If RanInHarness() Then Return
        ' Switches 999/40, 49 and 50 are on for company 1; company 2's row with 0 must not
        ' override them.
        Exec("INSERT INTO SNAME (KAISYA, MAIN, SUB, VALUE1) VALUES (1, 999, 40, 1), (1, 999, 49, 1), (1, 999, 50, 1), (2, 999, 40, 0)")
        Exec("INSERT INTO SYSTM (KAISYA, HAJIME, SIME, ADDR1, NM) VALUES (1, 3, 20, '東京都', '本社')")
        Dim productLock As Integer = -1
        Dim run As New ProgramRun
        ' The product object's store lock is read inside a step, while the program is still
        ' running.
        run.OnScreen(Sub(frm) productLock = gobjSyohn.mintSyohnTenpoLock).Quit().Run()
        Assert.Equal({1, 1, 1, 1}, {gintSyohnTenpoLock, gintCOLOR, gintSIZE, productLock})
        ' The SYSTM row supplies the address and name; no phone is set, so the phone is empty.
        Assert.Equal({"東京都", "本社", ""}, {gstrSysADDR, gstrSysNM, gstrSysTel})

        ' With no switch rows, all three switches fall back to 0.
        Exec("DELETE FROM SNAME")
        run = New ProgramRun
        run.Quit().Run()
        Assert.Equal({0, 0, 0}, {gintSyohnTenpoLock, gintCOLOR, gintSIZE})
    End Sub

    <Fact>
    Public Sub Start_ArgumentBecomesTheRunType()
        ' The program's argument is written out as the run type.
        Assert.Contains("処理タイプ:2", RunProcess("2"))
    End Sub

    <Fact>
    Public Sub Start_WithoutSettingsFile_EndsWithAMessage()
        File.Delete(SettingsFile)
        Dim output As String = RunProcess("")
        Assert.Contains("MSG:プログラム開始できませんでした。強制終了いたします。", output)
        ' Without the settings file the program stops before it prints the run type.
        Assert.DoesNotContain("処理タイプ", output)
    End Sub

    <Fact>
    Public Sub Start_WithUnreachableDatabase_EndsWithAMessage()
        SetSetting("Xmlオラクル", "Host=localhost;Port=1;Database=mt1296;Username=mt1296;Password=mt1296")
        Dim output As String = RunProcess("")
        Assert.Contains("MSG:データベースに接続できませんでした。強制終了いたします。", output)
        ' Port 1 refuses the connection, so the program stops before it prints the run type.
        Assert.DoesNotContain("処理タイプ", output)
    End Sub

    <Fact>
    Public Sub Start_WithUnreadableDefinition_ShowsMessage9090AndCloses()
        If RanInHarness() Then Return
        File.WriteAllText(DefinitionFile, "not a screen definition")
        Dim run As New ProgramRun
        ' No steps are queued; Run returns only because the program shows the message and ends by
        ' itself.
        run.Run()
        Assert.Equal({"画面定義ファイルを読み込めませんでした。"}, run.Messages.ToArray())
    End Sub
End Class
