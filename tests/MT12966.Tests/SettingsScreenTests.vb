Imports MT12966

''' <summary>Shift+F5 設定: the settings screen behind the supervisor password.</summary>
Public Class SettingsScreenTests
    Inherits ProgramTest

    ''' <summary>
    ''' Returns the visible settings screen, or Nothing while it is closed.
    ''' </summary>
    Private Shared Function SettingsScreen() As FrmMT1296_設定
        Return Application.OpenForms.OfType(Of FrmMT1296_設定).FirstOrDefault(Function(f) f.Visible)
    End Function

    <Fact>
    Public Sub WrongOrNoPassword_ClosesTheScreen()
        If RanInHarness() Then Return
        Dim run As New ProgramRun
        ' The first Shift+F5 gets a wrong password and the second has its prompt closed; both must
        ' end with the same message and leave the input screen up for Quit.
        run.Inputs.Enqueue("1111")
        run.Inputs.Enqueue(Nothing)
        run.OnScreen(Sub(frm)
                         ProgramRun.PressKey(frm, Keys.F5 Or Keys.Shift)
                         ProgramRun.PressKey(frm, Keys.F5 Or Keys.Shift)
                     End Sub).Quit().Run()
        Assert.Equal({"パスワードが違います。処理を終了します。", "パスワードが違います。処理を終了します。"}, run.Messages.ToArray())
    End Sub

    <Fact>
    Public Sub RightPassword_KeepsTheScreenOpenUntilF1()
        If RanInHarness() Then Return
        Dim header As String = Nothing
        Dim run As New ProgramRun
        run.Inputs.Enqueue("1234")
        ' The key is pressed after this step ends, because no other step runs while one is open;
        ' the next step can then act inside the settings screen.
        run.OnScreen(Sub(frm) ProgramRun.PressKeyLater(frm, Keys.F5 Or Keys.Shift))
        ' This step waits until the password prompt has been answered and hidden.
        run.WhenTrue(Function() SettingsScreen() IsNot Nothing AndAlso Not gobjPassWord.Visible,
                     Sub()
                         Dim screen As FrmMT1296_設定 = SettingsScreen()
                         header = screen.CntHP.mcntHP_NAME(0)
                         ProgramRun.PressKey(screen, Keys.F3)
                         ProgramRun.PressKey(screen, Keys.F12)
                         ' F3 and F12 leave the screen open; only F1 closes it.
                         Assert.True(screen.Visible)
                         ProgramRun.PressKey(screen, Keys.F1)
                     End Sub)
        run.Quit().Run()
        Assert.Equal("商品範囲明細再設定 設定", header)
        Assert.Empty(run.Messages)
    End Sub
End Class
