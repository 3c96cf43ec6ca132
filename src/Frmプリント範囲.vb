Imports System.Data.OracleClient
Imports cls共通処理

Namespace Global.Frmプリント範囲

    ''' <summary>
    ''' The print-range input screen. The calling program hands it the screen definitions, the
    ''' database and the common settings, and handles what it raises: ShownGo when shown, TxtIn,
    ''' Got, Lost and Txtchg with the item's index, Disp_New_Go on Enter in the store From box,
    ''' Chk1Chg and Chk2chg for the check groups, and Out for every usable key.
    ''' </summary>
    Partial Public Class mFrmプリント範囲

        Public Event Frmプリント範囲_ShownGo()
        Public Event Frmプリント範囲_Disp_New_Go()
        Public Event Frmプリント範囲_Out(ByVal e As Integer)
        Public Event Frmプリント範囲_TxtIn(ByVal e As Integer)
        Public Event Frmプリント範囲_Got(ByVal e As Integer)
        Public Event Frmプリント範囲_Lost(ByVal e As Integer)
        Public Event Frmプリント範囲_Txtchg(ByVal e As Integer)
        Public Event Frmプリント範囲_Chk1Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Chk2chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Rbn1Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Rbn2Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Rbn3Chg(ByVal e As Integer)

        Public mstr画面定義_File As String
        Public gudtCommandData() As udtCommandData
        Public gudtチェックボックス項目Data() As udtボックス項目Data
        Public gudtラジオボックス項目Data() As udtボックス項目Data
        Public gudt項目Data() As udt項目Data
        ''' <summary>The usable keys, 1-24; subFkey_Function hands them to the key panel.</summary>
        Public Fkey(24) As Boolean
        Public mblnChk_Cancel As Boolean
        Public gblnSNAME_Home_get As Boolean
        Public glngIni担当者 As Long
        Public mcnnMate As OracleConnection
        Public gobjCommDB As clsCommDB.mclsCommDB

        Public Sub New()
            InitializeComponent()
            sub項目Event_Set()
        End Sub

        Public Sub subFkey_Function()
            For i As Integer = 1 To 24
                CntFP.mcntFPintF_FUNC(i) = Fkey(i)
            Next
            CntFP.cntsubFP_Disp(1)
        End Sub

        ''' <summary>Lays the screen out from the definitions it was handed.</summary>
        Private Sub mFrmプリント範囲_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
            sub項目_Set(1, lbl店舗, txt店舗From, txt店舗To, lbl店舗NmFrom)
            sub項目_Set(3, lbl日付, txt日付From, txt日付To, Nothing)
            sub項目_Set(6, lbl部門, txt部門From, txt部門To, lbl部門NmFrom)
            sub項目_Set(7, lbl仕入先, txt仕入先From, txt仕入先To, lbl仕入先NmFrom)
            sub項目_Set(8, lblメーカー, txtメーカーFrom, txtメーカーTo, lblメーカーNmFrom)
            sub項目_Set(9, lbl商品, txt商品From, txt商品To, lbl商品NmFrom)
            sub項目_Set(16, lbl品番, txt品番From, Nothing, lbl品番NmFrom)
            sub項目_Set(17, lblカラー, txtカラーFrom, Nothing, lblカラーNmFrom)
            sub項目_Set(18, lblサイズ, txtサイズFrom, Nothing, lblサイズNmFrom)
            sub項目_Set(19, lbl季節, txt季節From, Nothing, lbl季節NmFrom)
            sub項目_Set(25, lblカラー名称, txtカラー名称From, Nothing, Nothing)
            sub項目_Set(26, lblサイズ名称, txtサイズ名称From, Nothing, Nothing)

            Dim chk1() As CheckBox = {chk1_1, chk1_2, chk1_3, chk1_4, chk1_5, chk1_6, chk1_7, chk1_8}
            Dim chk2() As CheckBox = {chk2_1, chk2_2, chk2_3, chk2_4, chk2_5, chk2_6, chk2_7, chk2_8}
            subチェック_Set(gudtチェックボックス項目Data(1), gbox_chk_1, chk1, False)
            subチェック_Set(gudtチェックボックス項目Data(2), gbox_chk_2, chk2, False)
            ' Ticked only once every box is shown as defined, so the tick handlers have the last word.
            subチェック_Set(gudtチェックボックス項目Data(1), gbox_chk_1, chk1, True)
            subチェック_Set(gudtチェックボックス項目Data(2), gbox_chk_2, chk2, True)
        End Sub

        ''' <summary>Items 16, 25 and 26 hold text; the others hold their numeric range.</summary>
        Private Sub sub項目_Set(ByVal intItem As Integer, ByVal lbl As Label, ByVal txtFrom As TextBox, ByVal txtTo As TextBox, ByVal lblNm As Label)
            With gudt項目Data(intItem)
                lbl.Text = .mstrName
                If intItem = 16 OrElse intItem = 25 OrElse intItem = 26 Then
                    txtFrom.Text = .mstrInitFrom
                Else
                    txtFrom.Text = CStr(.mlngInitFrom)
                    If txtTo IsNot Nothing Then txtTo.Text = CStr(.mlngInitTo)
                End If
                For Each ctl As Control In New Control() {lbl, txtFrom, txtTo, lblNm}
                    If ctl IsNot Nothing Then ctl.Visible = (.mintFlag = 1)
                Next
            End With
        End Sub

        Private Sub subチェック_Set(ByVal udt As udtボックス項目Data, ByVal gbox As GroupBox, ByVal chk() As CheckBox, ByVal blnTick As Boolean)
            With udt
                Dim names() As String = {.mstrchkNm1, .mstrchkNm2, .mstrchkNm3, .mstrchkNm4, .mstrchkNm5, .mstrchkNm6, .mstrchkNm7, .mstrchkNm8}
                Dim flags() As Boolean = {.mblnchkNm1Flag, .mblnchkNm2Flag, .mblnchkNm3Flag, .mblnchkNm4Flag, .mblnchkNm5Flag, .mblnchkNm6Flag, .mblnchkNm7Flag, .mblnchkNm8Flag}
                Dim ticks() As Boolean = {.mblnchkNm1_Chk, .mblnchkNm2_Chk, .mblnchkNm3_Chk, .mblnchkNm4_Chk, .mblnchkNm5_Chk, .mblnchkNm6_Chk, .mblnchkNm7_Chk, .mblnchkNm8_Chk}
                gbox.Text = .mstrGbxNm.Trim
                gbox.Visible = (.mintFlag = 1)
                For i As Integer = 0 To 7
                    If blnTick Then
                        chk(i).Checked = ticks(i)
                    Else
                        chk(i).Text = names(i)
                        chk(i).Visible = flags(i)
                    End If
                Next
            End With
        End Sub

        Private Sub mFrmプリント範囲_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
            RaiseEvent Frmプリント範囲_ShownGo()
        End Sub

        ''' <summary>F1-F12 are keys 1-12, with Shift 13-24.</summary>
        Private Sub mFrmプリント範囲_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
            If e.KeyCode >= Keys.F1 AndAlso e.KeyCode <= Keys.F12 Then
                CntFP.cntFkey_Down_Chk(e.KeyCode - Keys.F1 + 1 + If(e.Shift, 12, 0))
                e.Handled = True
            End If
        End Sub

        Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down
            If e = 13 Then sub担当者_Input()
            RaiseEvent Frmプリント範囲_Out(e)
        End Sub

        ''' <summary>Shift+F1: a staff number entered becomes the staff of the screen and its header.</summary>
        Private Sub sub担当者_Input()
            Dim lng担当者 As Long
            If Long.TryParse(InputBox("担当者番号を入力してください。", "担当者", Format(glngIni担当者, "00000")), lng担当者) Then
                glngIni担当者 = lng担当者
                CntHP.mcntHP_NAME(8) = Format(lng担当者, "00000")
                CntHP.mcntHP_Disp()
            End If
        End Sub

        ''' <summary>Enter raises TxtIn; in the store From box it then starts the input, elsewhere focus moves on.</summary>
        Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            If e.KeyCode <> Keys.Enter Then Exit Sub
            e.SuppressKeyPress = True
            RaiseEvent Frmプリント範囲_TxtIn(CInt(CType(sender, Control).Tag))
            If sender Is txt店舗From Then
                RaiseEvent Frmプリント範囲_Disp_New_Go()
            Else
                Me.SelectNextControl(CType(sender, Control), True, True, True, True)
            End If
        End Sub

        ''' <summary>Each input box raises its events with its item index, which its Tag holds; each check box with its number.</summary>
        Private Sub sub項目Event_Set()
            For Each box As TextBox In New TextBox() {txt店舗From, txt店舗To, txt日付From, txt日付To, txt部門From, txt部門To, txt仕入先From, txt仕入先To,
                                                     txtメーカーFrom, txtメーカーTo, txt商品From, txt商品To, txt品番From, txtカラーFrom, txtサイズFrom, txt季節From,
                                                     txtカラー名称From, txtサイズ名称From}
                AddHandler box.KeyDown, AddressOf txt_KeyDown
                AddHandler box.GotFocus, Sub(sender, e) RaiseEvent Frmプリント範囲_Got(CInt(CType(sender, Control).Tag))
                AddHandler box.LostFocus, Sub(sender, e) RaiseEvent Frmプリント範囲_Lost(CInt(CType(sender, Control).Tag))
                AddHandler box.TextChanged, Sub(sender, e) RaiseEvent Frmプリント範囲_Txtchg(CInt(CType(sender, Control).Tag))
            Next
            For Each box As CheckBox In New CheckBox() {chk1_1, chk1_2, chk1_3, chk1_4, chk1_5, chk1_6, chk1_7, chk1_8}
                AddHandler box.CheckedChanged, Sub(sender, e) RaiseEvent Frmプリント範囲_Chk1Chg(CInt(CType(sender, Control).Tag))
            Next
            For Each box As CheckBox In New CheckBox() {chk2_1, chk2_2, chk2_3, chk2_4, chk2_5, chk2_6, chk2_7, chk2_8}
                AddHandler box.CheckedChanged, Sub(sender, e) RaiseEvent Frmプリント範囲_Chk2chg(CInt(CType(sender, Control).Tag))
            Next
        End Sub

    End Class

End Namespace
