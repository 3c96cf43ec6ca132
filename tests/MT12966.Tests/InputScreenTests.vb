Imports MT12966
Imports Frmプリント範囲

''' <summary>The input screen: keys, events, tick rules, the start of input and the staff number.</summary>
Public Class InputScreenTests
    Inherits ProgramTest

    <Fact>
    Public Sub Keys_OnlyUsableKeysReachTheProgram_ShiftAddsTwelve()
        If RanInHarness() Then Return
        Dim events As New List(Of String)
        Dim run As New ProgramRun
        ' Shift+F1 opens the staff-number prompt, and queuing Nothing makes ProgramRun close it
        ' unanswered, so the step goes on with no staff change.
        run.Inputs.Enqueue(Nothing)
        run.OnScreen(Sub(frm)
                         ' The handlers are added before any key is pressed, and each event
                         ' records its name with its argument, so the array below holds the events
                         ' in the order they were raised.
                         AddHandler frm.Frmプリント範囲_Out, Sub(key) events.Add("Out" & key)
                         AddHandler frm.Frmプリント範囲_TxtIn, Sub(item) events.Add("TxtIn" & item)
                         AddHandler frm.Frmプリント範囲_Txtchg, Sub(item) events.Add("Txtchg" & item)
                         ' F5 is not a usable key at start, so it must raise nothing; F3 then
                         ' raises Out3.
                         ProgramRun.PressKey(frm, Keys.F5)
                         ProgramRun.PressKey(frm, Keys.F3)
                         ' Shift adds twelve to the key number, so Shift+F1 is reported as 13.
                         ProgramRun.PressKey(frm, Keys.F1 Or Keys.Shift)
                         frm.txt部門From.Text = "5"
                         ' Enter in the department box raises Txtchg before TxtIn, both with item
                         ' 6; the last Out1 comes from the F1 that Quit presses.
                         ProgramRun.PressEnter(frm, frm.txt部門From)
                     End Sub).Quit().Run()
        Assert.Equal({"Out3", "Out13", "Txtchg6", "TxtIn6", "Out1"}, events.ToArray())
    End Sub

    <Fact>
    Public Sub Ticks_SupplierHidesPurchases_CostHidesAllButStocktakingAndStock()
        If RanInHarness() Then Return
        Dim run As New ProgramRun
        run.OnScreen(Sub(frm)
                         ' chk2_2 is ticked first so the test sees the supplier tick untick it,
                         ' not just hide it; showing it again later leaves it unticked.
                         frm.chk2_2.Checked = True
                         frm.chk1_2.Checked = True
                         Assert.Equal({False, False}, {frm.chk2_2.Visible, frm.chk2_2.Checked})
                         ' An attribute box turns Blue when ticked and Silver when not; a ticked
                         ' group box turns Green.
                         Assert.Equal(Color.Blue, frm.chk1_2.ForeColor)
                         frm.chk1_2.Checked = False
                         Assert.Equal({True, False}, {frm.chk2_2.Visible, frm.chk2_2.Checked})
                         Assert.Equal(Color.Silver, frm.chk1_2.ForeColor)

                         ' Three groups are ticked before cost so the test can see which ticks
                         ' survive: only group 5, which stays visible, keeps its tick.
                         For Each box As CheckBox In {frm.chk2_1, frm.chk2_5, frm.chk2_7}
                             box.Checked = True
                         Next
                         Assert.Equal(Color.Green, frm.chk2_1.ForeColor)
                         frm.chk1_8.Checked = True
                         Assert.Equal({False, False, False, False, True, True, False},
                                      {frm.chk2_1.Visible, frm.chk2_2.Visible, frm.chk2_3.Visible, frm.chk2_4.Visible, frm.chk2_5.Visible, frm.chk2_6.Visible, frm.chk2_7.Visible})
                         Assert.Equal({False, True, False}, {frm.chk2_1.Checked, frm.chk2_5.Checked, frm.chk2_7.Checked})
                         frm.chk1_8.Checked = False
                         Assert.Equal({True, True, True, True, False},
                                      {frm.chk2_1.Visible, frm.chk2_2.Visible, frm.chk2_3.Visible, frm.chk2_4.Visible, frm.chk2_7.Visible})
                     End Sub).Quit().Run()
    End Sub

    <Fact>
    Public Sub EnterInStore_StartsInput_WithStoreLockAndOwnStore()
        If RanInHarness() Then Return
        ' Switch row 999/40 with VALUE1 1 turns on the store lock that is read at start (see
        ' StartTests); with own store 5 it limits the input to the own store.
        Exec("INSERT INTO SNAME (KAISYA, MAIN, SUB, VALUE1) VALUES (1, 999, 40, 1)")
        SetSetting("Xml処理店舗", "5")
        Dim run As New ProgramRun
        run.OnScreen(Sub(frm)
                         ProgramRun.PressEnter(frm, frm.txt店舗From)
                         ' With the lock on, Enter puts 0 in the store box and hides the store
                         ' inputs; the own-store limit shows only in the group-box title.
                         Assert.Equal("0", frm.txt店舗From.Text)
                         Assert.Equal({False, False, False, False}, {frm.lbl店舗.Visible, frm.txt店舗From.Visible, frm.lbl店舗NmFrom.Visible, frm.cbo店舗From.Visible})
                         Assert.Equal("再設定対象(自店舗のみ)", frm.gbox_chk_2.Text)
                         ' The From date defaults to today as yyyy/MM/dd, and the To date to all
                         ' zeros.
                         Assert.Equal(Format(Now, "yyyy/MM/dd"), frm.txt日付From.Text)
                         Assert.Equal("0000/00/00", frm.txt日付To.Text)
                         ' At start F3 and F11 are usable and F12 is not; starting input turns
                         ' this round, so F12 (run) becomes usable.
                         Assert.Equal({False, False, True}, {frm.CntFP.mcntFPintF_FUNC(3), frm.CntFP.mcntFPintF_FUNC(11), frm.CntFP.mcntFPintF_FUNC(12)})
                         Assert.False(frm.chk2_8.Visible)
                     End Sub).Quit().Run()
    End Sub

    <Fact>
    Public Sub StaffNumber_EnteredWithShiftF1_IsSavedOnF1()
        If RanInHarness() Then Return
        Dim header As String = Nothing
        Dim run As New ProgramRun
        run.Inputs.Enqueue("42")
        run.OnScreen(Sub(frm)
                         ProgramRun.PressKey(frm, Keys.F1 Or Keys.Shift)
                         ' The header is read inside the step: PressKey only returns once the
                         ' timer has answered the prompt it opened, so the staff number is already
                         ' shown, padded to five digits.
                         header = frm.CntHP.mcntHP_NAME(8)
                     End Sub).Quit().Run()
        Assert.Equal("00042", header)
        ' The settings are read after the run has ended, so they hold what the F1 pressed by Quit
        ' saved.
        Assert.Equal("00042", Setting("Xml担当者"))
        Assert.Equal("0", Setting("Xml担当Level"))

        ' A start without a change keeps the staff it was given.
        run = New ProgramRun
        ' A second run that only presses F1 must not overwrite the stored staff number.
        run.Quit().Run()
        Assert.Equal("00042", Setting("Xml担当者"))
    End Sub
End Class
