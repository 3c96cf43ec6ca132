Namespace Global.Frmプリント範囲

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class mFrmプリント範囲
        Inherits System.Windows.Forms.Form

        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

        Private components As System.ComponentModel.IContainer

        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.lbl店舗 = New System.Windows.Forms.Label
            Me.txt店舗From = New NnsTextBox.NnsTextBox
            Me.txt店舗To = New NnsTextBox.NnsTextBox
            Me.lbl店舗NmFrom = New System.Windows.Forms.Label
            Me.cbo店舗From = New System.Windows.Forms.ComboBox
            Me.lbl日付 = New System.Windows.Forms.Label
            Me.txt日付From = New NnsTextBox.NnsTextBox
            Me.txt日付To = New NnsTextBox.NnsTextBox
            Me.lbl部門 = New System.Windows.Forms.Label
            Me.txt部門From = New NnsTextBox.NnsTextBox
            Me.txt部門To = New NnsTextBox.NnsTextBox
            Me.lbl部門NmFrom = New System.Windows.Forms.Label
            Me.lbl仕入先 = New System.Windows.Forms.Label
            Me.txt仕入先From = New NnsTextBox.NnsTextBox
            Me.txt仕入先To = New NnsTextBox.NnsTextBox
            Me.lbl仕入先NmFrom = New System.Windows.Forms.Label
            Me.lblメーカー = New System.Windows.Forms.Label
            Me.txtメーカーFrom = New NnsTextBox.NnsTextBox
            Me.txtメーカーTo = New NnsTextBox.NnsTextBox
            Me.lblメーカーNmFrom = New System.Windows.Forms.Label
            Me.lbl商品 = New System.Windows.Forms.Label
            Me.txt商品From = New NnsTextBox.NnsTextBox
            Me.txt商品To = New NnsTextBox.NnsTextBox
            Me.lbl商品NmFrom = New System.Windows.Forms.Label
            Me.lbl品番 = New System.Windows.Forms.Label
            Me.txt品番From = New NnsTextBox.NnsTextBox
            Me.lbl品番NmFrom = New System.Windows.Forms.Label
            Me.lblカラー = New System.Windows.Forms.Label
            Me.txtカラーFrom = New NnsTextBox.NnsTextBox
            Me.lblカラーNmFrom = New System.Windows.Forms.Label
            Me.lblサイズ = New System.Windows.Forms.Label
            Me.txtサイズFrom = New NnsTextBox.NnsTextBox
            Me.lblサイズNmFrom = New System.Windows.Forms.Label
            Me.lbl季節 = New System.Windows.Forms.Label
            Me.txt季節From = New NnsTextBox.NnsTextBox
            Me.lbl季節NmFrom = New System.Windows.Forms.Label
            Me.lblカラー名称 = New System.Windows.Forms.Label
            Me.txtカラー名称From = New NnsTextBox.NnsTextBox
            Me.lblサイズ名称 = New System.Windows.Forms.Label
            Me.txtサイズ名称From = New NnsTextBox.NnsTextBox
            Me.gbox_chk_1 = New System.Windows.Forms.GroupBox
            Me.chk1_1 = New System.Windows.Forms.CheckBox
            Me.chk1_2 = New System.Windows.Forms.CheckBox
            Me.chk1_3 = New System.Windows.Forms.CheckBox
            Me.chk1_4 = New System.Windows.Forms.CheckBox
            Me.chk1_5 = New System.Windows.Forms.CheckBox
            Me.chk1_6 = New System.Windows.Forms.CheckBox
            Me.chk1_7 = New System.Windows.Forms.CheckBox
            Me.chk1_8 = New System.Windows.Forms.CheckBox
            Me.gbox_chk_2 = New System.Windows.Forms.GroupBox
            Me.chk2_1 = New System.Windows.Forms.CheckBox
            Me.chk2_2 = New System.Windows.Forms.CheckBox
            Me.chk2_3 = New System.Windows.Forms.CheckBox
            Me.chk2_4 = New System.Windows.Forms.CheckBox
            Me.chk2_5 = New System.Windows.Forms.CheckBox
            Me.chk2_6 = New System.Windows.Forms.CheckBox
            Me.chk2_7 = New System.Windows.Forms.CheckBox
            Me.chk2_8 = New System.Windows.Forms.CheckBox
            Me.CntHP = New cntHaedPanel86.cntHeadPanel86
            Me.CntFP = New cntFkeyPanel86.cntFkeyPanel86
            Me.gbox_chk_1.SuspendLayout()
            Me.gbox_chk_2.SuspendLayout()
            Me.SuspendLayout()
            '
            'lbl店舗
            '
            Me.lbl店舗.AutoSize = True
            Me.lbl店舗.Location = New System.Drawing.Point(60, 103)
            Me.lbl店舗.Name = "lbl店舗"
            '
            'txt店舗From
            '
            Me.txt店舗From.Location = New System.Drawing.Point(200, 100)
            Me.txt店舗From.Size = New System.Drawing.Size(70, 19)
            Me.txt店舗From.Tag = "1"
            Me.txt店舗From.TabIndex = 0
            Me.txt店舗From.Name = "txt店舗From"
            '
            'txt店舗To
            '
            Me.txt店舗To.Location = New System.Drawing.Point(280, 100)
            Me.txt店舗To.Size = New System.Drawing.Size(70, 19)
            Me.txt店舗To.Tag = "1"
            Me.txt店舗To.TabIndex = 1
            Me.txt店舗To.Name = "txt店舗To"
            '
            'lbl店舗NmFrom
            '
            Me.lbl店舗NmFrom.AutoSize = True
            Me.lbl店舗NmFrom.Location = New System.Drawing.Point(370, 103)
            Me.lbl店舗NmFrom.Name = "lbl店舗NmFrom"
            '
            'cbo店舗From
            '
            Me.cbo店舗From.Location = New System.Drawing.Point(420, 100)
            Me.cbo店舗From.Size = New System.Drawing.Size(150, 20)
            Me.cbo店舗From.TabStop = False
            Me.cbo店舗From.Name = "cbo店舗From"
            '
            'lbl日付
            '
            Me.lbl日付.AutoSize = True
            Me.lbl日付.Location = New System.Drawing.Point(60, 133)
            Me.lbl日付.Name = "lbl日付"
            '
            'txt日付From
            '
            Me.txt日付From.Location = New System.Drawing.Point(200, 130)
            Me.txt日付From.Size = New System.Drawing.Size(90, 19)
            Me.txt日付From.Tag = "3"
            Me.txt日付From.TabIndex = 2
            Me.txt日付From.Name = "txt日付From"
            '
            'txt日付To
            '
            Me.txt日付To.Location = New System.Drawing.Point(300, 130)
            Me.txt日付To.Size = New System.Drawing.Size(90, 19)
            Me.txt日付To.Tag = "3"
            Me.txt日付To.TabIndex = 3
            Me.txt日付To.Name = "txt日付To"
            '
            'lbl部門
            '
            Me.lbl部門.AutoSize = True
            Me.lbl部門.Location = New System.Drawing.Point(60, 163)
            Me.lbl部門.Name = "lbl部門"
            '
            'txt部門From
            '
            Me.txt部門From.Location = New System.Drawing.Point(200, 160)
            Me.txt部門From.Size = New System.Drawing.Size(70, 19)
            Me.txt部門From.Tag = "6"
            Me.txt部門From.TabIndex = 4
            Me.txt部門From.Name = "txt部門From"
            '
            'txt部門To
            '
            Me.txt部門To.Location = New System.Drawing.Point(280, 160)
            Me.txt部門To.Size = New System.Drawing.Size(70, 19)
            Me.txt部門To.Tag = "6"
            Me.txt部門To.TabIndex = 5
            Me.txt部門To.Name = "txt部門To"
            '
            'lbl部門NmFrom
            '
            Me.lbl部門NmFrom.AutoSize = True
            Me.lbl部門NmFrom.Location = New System.Drawing.Point(370, 163)
            Me.lbl部門NmFrom.Name = "lbl部門NmFrom"
            '
            'lbl仕入先
            '
            Me.lbl仕入先.AutoSize = True
            Me.lbl仕入先.Location = New System.Drawing.Point(60, 193)
            Me.lbl仕入先.Name = "lbl仕入先"
            '
            'txt仕入先From
            '
            Me.txt仕入先From.Location = New System.Drawing.Point(200, 190)
            Me.txt仕入先From.Size = New System.Drawing.Size(70, 19)
            Me.txt仕入先From.Tag = "7"
            Me.txt仕入先From.TabIndex = 6
            Me.txt仕入先From.Name = "txt仕入先From"
            '
            'txt仕入先To
            '
            Me.txt仕入先To.Location = New System.Drawing.Point(280, 190)
            Me.txt仕入先To.Size = New System.Drawing.Size(70, 19)
            Me.txt仕入先To.Tag = "7"
            Me.txt仕入先To.TabIndex = 7
            Me.txt仕入先To.Name = "txt仕入先To"
            '
            'lbl仕入先NmFrom
            '
            Me.lbl仕入先NmFrom.AutoSize = True
            Me.lbl仕入先NmFrom.Location = New System.Drawing.Point(370, 193)
            Me.lbl仕入先NmFrom.Name = "lbl仕入先NmFrom"
            '
            'lblメーカー
            '
            Me.lblメーカー.AutoSize = True
            Me.lblメーカー.Location = New System.Drawing.Point(60, 223)
            Me.lblメーカー.Name = "lblメーカー"
            '
            'txtメーカーFrom
            '
            Me.txtメーカーFrom.Location = New System.Drawing.Point(200, 220)
            Me.txtメーカーFrom.Size = New System.Drawing.Size(100, 19)
            Me.txtメーカーFrom.Tag = "8"
            Me.txtメーカーFrom.TabIndex = 8
            Me.txtメーカーFrom.Name = "txtメーカーFrom"
            '
            'txtメーカーTo
            '
            Me.txtメーカーTo.Location = New System.Drawing.Point(310, 220)
            Me.txtメーカーTo.Size = New System.Drawing.Size(100, 19)
            Me.txtメーカーTo.Tag = "8"
            Me.txtメーカーTo.TabIndex = 9
            Me.txtメーカーTo.Name = "txtメーカーTo"
            '
            'lblメーカーNmFrom
            '
            Me.lblメーカーNmFrom.AutoSize = True
            Me.lblメーカーNmFrom.Location = New System.Drawing.Point(430, 223)
            Me.lblメーカーNmFrom.Name = "lblメーカーNmFrom"
            '
            'lbl商品
            '
            Me.lbl商品.AutoSize = True
            Me.lbl商品.Location = New System.Drawing.Point(60, 253)
            Me.lbl商品.Name = "lbl商品"
            '
            'txt商品From
            '
            Me.txt商品From.Location = New System.Drawing.Point(200, 250)
            Me.txt商品From.Size = New System.Drawing.Size(120, 19)
            Me.txt商品From.Tag = "9"
            Me.txt商品From.TabIndex = 10
            Me.txt商品From.Name = "txt商品From"
            '
            'txt商品To
            '
            Me.txt商品To.Location = New System.Drawing.Point(330, 250)
            Me.txt商品To.Size = New System.Drawing.Size(120, 19)
            Me.txt商品To.Tag = "9"
            Me.txt商品To.TabIndex = 11
            Me.txt商品To.Name = "txt商品To"
            '
            'lbl商品NmFrom
            '
            Me.lbl商品NmFrom.AutoSize = True
            Me.lbl商品NmFrom.Location = New System.Drawing.Point(470, 253)
            Me.lbl商品NmFrom.Name = "lbl商品NmFrom"
            '
            'lbl品番
            '
            Me.lbl品番.AutoSize = True
            Me.lbl品番.Location = New System.Drawing.Point(620, 103)
            Me.lbl品番.Name = "lbl品番"
            '
            'txt品番From
            '
            Me.txt品番From.Location = New System.Drawing.Point(720, 100)
            Me.txt品番From.Size = New System.Drawing.Size(130, 19)
            Me.txt品番From.Tag = "16"
            Me.txt品番From.TabIndex = 12
            Me.txt品番From.Name = "txt品番From"
            '
            'lbl品番NmFrom
            '
            Me.lbl品番NmFrom.AutoSize = True
            Me.lbl品番NmFrom.Location = New System.Drawing.Point(860, 103)
            Me.lbl品番NmFrom.Name = "lbl品番NmFrom"
            '
            'lblカラー
            '
            Me.lblカラー.AutoSize = True
            Me.lblカラー.Location = New System.Drawing.Point(620, 133)
            Me.lblカラー.Name = "lblカラー"
            '
            'txtカラーFrom
            '
            Me.txtカラーFrom.Location = New System.Drawing.Point(720, 130)
            Me.txtカラーFrom.Size = New System.Drawing.Size(50, 19)
            Me.txtカラーFrom.Tag = "17"
            Me.txtカラーFrom.TabIndex = 13
            Me.txtカラーFrom.Name = "txtカラーFrom"
            '
            'lblカラーNmFrom
            '
            Me.lblカラーNmFrom.AutoSize = True
            Me.lblカラーNmFrom.Location = New System.Drawing.Point(780, 133)
            Me.lblカラーNmFrom.Name = "lblカラーNmFrom"
            '
            'lblサイズ
            '
            Me.lblサイズ.AutoSize = True
            Me.lblサイズ.Location = New System.Drawing.Point(620, 163)
            Me.lblサイズ.Name = "lblサイズ"
            '
            'txtサイズFrom
            '
            Me.txtサイズFrom.Location = New System.Drawing.Point(720, 160)
            Me.txtサイズFrom.Size = New System.Drawing.Size(50, 19)
            Me.txtサイズFrom.Tag = "18"
            Me.txtサイズFrom.TabIndex = 14
            Me.txtサイズFrom.Name = "txtサイズFrom"
            '
            'lblサイズNmFrom
            '
            Me.lblサイズNmFrom.AutoSize = True
            Me.lblサイズNmFrom.Location = New System.Drawing.Point(780, 163)
            Me.lblサイズNmFrom.Name = "lblサイズNmFrom"
            '
            'lbl季節
            '
            Me.lbl季節.AutoSize = True
            Me.lbl季節.Location = New System.Drawing.Point(620, 193)
            Me.lbl季節.Name = "lbl季節"
            '
            'txt季節From
            '
            Me.txt季節From.Location = New System.Drawing.Point(720, 190)
            Me.txt季節From.Size = New System.Drawing.Size(50, 19)
            Me.txt季節From.Tag = "19"
            Me.txt季節From.TabIndex = 15
            Me.txt季節From.Name = "txt季節From"
            '
            'lbl季節NmFrom
            '
            Me.lbl季節NmFrom.AutoSize = True
            Me.lbl季節NmFrom.Location = New System.Drawing.Point(780, 193)
            Me.lbl季節NmFrom.Name = "lbl季節NmFrom"
            '
            'lblカラー名称
            '
            Me.lblカラー名称.AutoSize = True
            Me.lblカラー名称.Location = New System.Drawing.Point(620, 223)
            Me.lblカラー名称.Name = "lblカラー名称"
            '
            'txtカラー名称From
            '
            Me.txtカラー名称From.Location = New System.Drawing.Point(720, 220)
            Me.txtカラー名称From.Size = New System.Drawing.Size(100, 19)
            Me.txtカラー名称From.Tag = "25"
            Me.txtカラー名称From.TabIndex = 16
            Me.txtカラー名称From.Name = "txtカラー名称From"
            '
            'lblサイズ名称
            '
            Me.lblサイズ名称.AutoSize = True
            Me.lblサイズ名称.Location = New System.Drawing.Point(620, 253)
            Me.lblサイズ名称.Name = "lblサイズ名称"
            '
            'txtサイズ名称From
            '
            Me.txtサイズ名称From.Location = New System.Drawing.Point(720, 250)
            Me.txtサイズ名称From.Size = New System.Drawing.Size(100, 19)
            Me.txtサイズ名称From.Tag = "26"
            Me.txtサイズ名称From.TabIndex = 17
            Me.txtサイズ名称From.Name = "txtサイズ名称From"
            '
            'gbox_chk_1
            '
            Me.gbox_chk_1.Controls.Add(Me.chk1_1)
            Me.gbox_chk_1.Controls.Add(Me.chk1_2)
            Me.gbox_chk_1.Controls.Add(Me.chk1_3)
            Me.gbox_chk_1.Controls.Add(Me.chk1_4)
            Me.gbox_chk_1.Controls.Add(Me.chk1_5)
            Me.gbox_chk_1.Controls.Add(Me.chk1_6)
            Me.gbox_chk_1.Controls.Add(Me.chk1_7)
            Me.gbox_chk_1.Controls.Add(Me.chk1_8)
            Me.gbox_chk_1.Location = New System.Drawing.Point(50, 320)
            Me.gbox_chk_1.Size = New System.Drawing.Size(950, 100)
            Me.gbox_chk_1.TabStop = False
            Me.gbox_chk_1.Name = "gbox_chk_1"
            '
            'chk1_1
            '
            Me.chk1_1.AutoSize = True
            Me.chk1_1.Location = New System.Drawing.Point(170, 30)
            Me.chk1_1.Tag = "1"
            Me.chk1_1.TabIndex = 18
            Me.chk1_1.Name = "chk1_1"
            '
            'chk1_2
            '
            Me.chk1_2.AutoSize = True
            Me.chk1_2.Location = New System.Drawing.Point(320, 30)
            Me.chk1_2.Tag = "2"
            Me.chk1_2.TabIndex = 19
            Me.chk1_2.Name = "chk1_2"
            '
            'chk1_3
            '
            Me.chk1_3.AutoSize = True
            Me.chk1_3.Location = New System.Drawing.Point(470, 30)
            Me.chk1_3.Tag = "3"
            Me.chk1_3.TabIndex = 20
            Me.chk1_3.Name = "chk1_3"
            '
            'chk1_4
            '
            Me.chk1_4.AutoSize = True
            Me.chk1_4.Location = New System.Drawing.Point(620, 30)
            Me.chk1_4.Tag = "4"
            Me.chk1_4.TabIndex = 21
            Me.chk1_4.Name = "chk1_4"
            '
            'chk1_5
            '
            Me.chk1_5.AutoSize = True
            Me.chk1_5.Location = New System.Drawing.Point(170, 60)
            Me.chk1_5.Tag = "5"
            Me.chk1_5.TabIndex = 22
            Me.chk1_5.Name = "chk1_5"
            '
            'chk1_6
            '
            Me.chk1_6.AutoSize = True
            Me.chk1_6.Location = New System.Drawing.Point(320, 60)
            Me.chk1_6.Tag = "6"
            Me.chk1_6.TabIndex = 23
            Me.chk1_6.Name = "chk1_6"
            '
            'chk1_7
            '
            Me.chk1_7.AutoSize = True
            Me.chk1_7.Location = New System.Drawing.Point(470, 60)
            Me.chk1_7.Tag = "7"
            Me.chk1_7.TabIndex = 24
            Me.chk1_7.Name = "chk1_7"
            '
            'chk1_8
            '
            Me.chk1_8.AutoSize = True
            Me.chk1_8.Location = New System.Drawing.Point(620, 60)
            Me.chk1_8.Tag = "8"
            Me.chk1_8.TabIndex = 25
            Me.chk1_8.Name = "chk1_8"
            '
            'gbox_chk_2
            '
            Me.gbox_chk_2.Controls.Add(Me.chk2_1)
            Me.gbox_chk_2.Controls.Add(Me.chk2_2)
            Me.gbox_chk_2.Controls.Add(Me.chk2_3)
            Me.gbox_chk_2.Controls.Add(Me.chk2_4)
            Me.gbox_chk_2.Controls.Add(Me.chk2_5)
            Me.gbox_chk_2.Controls.Add(Me.chk2_6)
            Me.gbox_chk_2.Controls.Add(Me.chk2_7)
            Me.gbox_chk_2.Controls.Add(Me.chk2_8)
            Me.gbox_chk_2.Location = New System.Drawing.Point(50, 430)
            Me.gbox_chk_2.Size = New System.Drawing.Size(950, 150)
            Me.gbox_chk_2.TabStop = False
            Me.gbox_chk_2.Name = "gbox_chk_2"
            '
            'chk2_1
            '
            Me.chk2_1.AutoSize = True
            Me.chk2_1.Location = New System.Drawing.Point(170, 75)
            Me.chk2_1.Tag = "1"
            Me.chk2_1.TabIndex = 26
            Me.chk2_1.Name = "chk2_1"
            '
            'chk2_2
            '
            Me.chk2_2.AutoSize = True
            Me.chk2_2.Location = New System.Drawing.Point(320, 75)
            Me.chk2_2.Tag = "2"
            Me.chk2_2.TabIndex = 27
            Me.chk2_2.Name = "chk2_2"
            '
            'chk2_3
            '
            Me.chk2_3.AutoSize = True
            Me.chk2_3.Location = New System.Drawing.Point(470, 75)
            Me.chk2_3.Tag = "3"
            Me.chk2_3.TabIndex = 28
            Me.chk2_3.Name = "chk2_3"
            '
            'chk2_4
            '
            Me.chk2_4.AutoSize = True
            Me.chk2_4.Location = New System.Drawing.Point(620, 75)
            Me.chk2_4.Tag = "4"
            Me.chk2_4.TabIndex = 29
            Me.chk2_4.Name = "chk2_4"
            '
            'chk2_5
            '
            Me.chk2_5.AutoSize = True
            Me.chk2_5.Location = New System.Drawing.Point(170, 110)
            Me.chk2_5.Tag = "5"
            Me.chk2_5.TabIndex = 30
            Me.chk2_5.Name = "chk2_5"
            '
            'chk2_6
            '
            Me.chk2_6.AutoSize = True
            Me.chk2_6.Location = New System.Drawing.Point(320, 110)
            Me.chk2_6.Tag = "6"
            Me.chk2_6.TabIndex = 31
            Me.chk2_6.Name = "chk2_6"
            '
            'chk2_7
            '
            Me.chk2_7.AutoSize = True
            Me.chk2_7.Location = New System.Drawing.Point(470, 110)
            Me.chk2_7.Tag = "7"
            Me.chk2_7.TabIndex = 32
            Me.chk2_7.Name = "chk2_7"
            '
            'chk2_8
            '
            Me.chk2_8.AutoSize = True
            Me.chk2_8.Location = New System.Drawing.Point(620, 110)
            Me.chk2_8.Tag = "8"
            Me.chk2_8.TabIndex = 33
            Me.chk2_8.Name = "chk2_8"
            '
            'CntHP
            '
            Me.CntHP.Location = New System.Drawing.Point(0, 0)
            Me.CntHP.Size = New System.Drawing.Size(800, 80)
            Me.CntHP.TabStop = False
            Me.CntHP.Name = "CntHP"
            '
            'CntFP
            '
            Me.CntFP.Location = New System.Drawing.Point(0, 590)
            Me.CntFP.Size = New System.Drawing.Size(796, 99)
            Me.CntFP.TabStop = False
            Me.CntFP.Name = "CntFP"
            '
            'mFrmプリント範囲
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.ClientSize = New System.Drawing.Size(1010, 690)
            Me.Controls.Add(Me.lbl店舗)
            Me.Controls.Add(Me.txt店舗From)
            Me.Controls.Add(Me.txt店舗To)
            Me.Controls.Add(Me.lbl店舗NmFrom)
            Me.Controls.Add(Me.cbo店舗From)
            Me.Controls.Add(Me.lbl日付)
            Me.Controls.Add(Me.txt日付From)
            Me.Controls.Add(Me.txt日付To)
            Me.Controls.Add(Me.lbl部門)
            Me.Controls.Add(Me.txt部門From)
            Me.Controls.Add(Me.txt部門To)
            Me.Controls.Add(Me.lbl部門NmFrom)
            Me.Controls.Add(Me.lbl仕入先)
            Me.Controls.Add(Me.txt仕入先From)
            Me.Controls.Add(Me.txt仕入先To)
            Me.Controls.Add(Me.lbl仕入先NmFrom)
            Me.Controls.Add(Me.lblメーカー)
            Me.Controls.Add(Me.txtメーカーFrom)
            Me.Controls.Add(Me.txtメーカーTo)
            Me.Controls.Add(Me.lblメーカーNmFrom)
            Me.Controls.Add(Me.lbl商品)
            Me.Controls.Add(Me.txt商品From)
            Me.Controls.Add(Me.txt商品To)
            Me.Controls.Add(Me.lbl商品NmFrom)
            Me.Controls.Add(Me.lbl品番)
            Me.Controls.Add(Me.txt品番From)
            Me.Controls.Add(Me.lbl品番NmFrom)
            Me.Controls.Add(Me.lblカラー)
            Me.Controls.Add(Me.txtカラーFrom)
            Me.Controls.Add(Me.lblカラーNmFrom)
            Me.Controls.Add(Me.lblサイズ)
            Me.Controls.Add(Me.txtサイズFrom)
            Me.Controls.Add(Me.lblサイズNmFrom)
            Me.Controls.Add(Me.lbl季節)
            Me.Controls.Add(Me.txt季節From)
            Me.Controls.Add(Me.lbl季節NmFrom)
            Me.Controls.Add(Me.lblカラー名称)
            Me.Controls.Add(Me.txtカラー名称From)
            Me.Controls.Add(Me.lblサイズ名称)
            Me.Controls.Add(Me.txtサイズ名称From)
            Me.Controls.Add(Me.gbox_chk_1)
            Me.Controls.Add(Me.gbox_chk_2)
            Me.Controls.Add(Me.CntHP)
            Me.Controls.Add(Me.CntFP)
            Me.KeyPreview = True
            Me.Name = "mFrmプリント範囲"
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Me.gbox_chk_1.ResumeLayout(False)
            Me.gbox_chk_1.PerformLayout()
            Me.gbox_chk_2.ResumeLayout(False)
            Me.gbox_chk_2.PerformLayout()
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub
        Friend WithEvents lbl店舗 As System.Windows.Forms.Label
        Friend WithEvents txt店舗From As NnsTextBox.NnsTextBox
        Friend WithEvents txt店舗To As NnsTextBox.NnsTextBox
        Friend WithEvents lbl店舗NmFrom As System.Windows.Forms.Label
        Friend WithEvents cbo店舗From As System.Windows.Forms.ComboBox
        Friend WithEvents lbl日付 As System.Windows.Forms.Label
        Friend WithEvents txt日付From As NnsTextBox.NnsTextBox
        Friend WithEvents txt日付To As NnsTextBox.NnsTextBox
        Friend WithEvents lbl部門 As System.Windows.Forms.Label
        Friend WithEvents txt部門From As NnsTextBox.NnsTextBox
        Friend WithEvents txt部門To As NnsTextBox.NnsTextBox
        Friend WithEvents lbl部門NmFrom As System.Windows.Forms.Label
        Friend WithEvents lbl仕入先 As System.Windows.Forms.Label
        Friend WithEvents txt仕入先From As NnsTextBox.NnsTextBox
        Friend WithEvents txt仕入先To As NnsTextBox.NnsTextBox
        Friend WithEvents lbl仕入先NmFrom As System.Windows.Forms.Label
        Friend WithEvents lblメーカー As System.Windows.Forms.Label
        Friend WithEvents txtメーカーFrom As NnsTextBox.NnsTextBox
        Friend WithEvents txtメーカーTo As NnsTextBox.NnsTextBox
        Friend WithEvents lblメーカーNmFrom As System.Windows.Forms.Label
        Friend WithEvents lbl商品 As System.Windows.Forms.Label
        Friend WithEvents txt商品From As NnsTextBox.NnsTextBox
        Friend WithEvents txt商品To As NnsTextBox.NnsTextBox
        Friend WithEvents lbl商品NmFrom As System.Windows.Forms.Label
        Friend WithEvents lbl品番 As System.Windows.Forms.Label
        Friend WithEvents txt品番From As NnsTextBox.NnsTextBox
        Friend WithEvents lbl品番NmFrom As System.Windows.Forms.Label
        Friend WithEvents lblカラー As System.Windows.Forms.Label
        Friend WithEvents txtカラーFrom As NnsTextBox.NnsTextBox
        Friend WithEvents lblカラーNmFrom As System.Windows.Forms.Label
        Friend WithEvents lblサイズ As System.Windows.Forms.Label
        Friend WithEvents txtサイズFrom As NnsTextBox.NnsTextBox
        Friend WithEvents lblサイズNmFrom As System.Windows.Forms.Label
        Friend WithEvents lbl季節 As System.Windows.Forms.Label
        Friend WithEvents txt季節From As NnsTextBox.NnsTextBox
        Friend WithEvents lbl季節NmFrom As System.Windows.Forms.Label
        Friend WithEvents lblカラー名称 As System.Windows.Forms.Label
        Friend WithEvents txtカラー名称From As NnsTextBox.NnsTextBox
        Friend WithEvents lblサイズ名称 As System.Windows.Forms.Label
        Friend WithEvents txtサイズ名称From As NnsTextBox.NnsTextBox
        Friend WithEvents gbox_chk_1 As System.Windows.Forms.GroupBox
        Friend WithEvents chk1_1 As System.Windows.Forms.CheckBox
        Friend WithEvents chk1_2 As System.Windows.Forms.CheckBox
        Friend WithEvents chk1_3 As System.Windows.Forms.CheckBox
        Friend WithEvents chk1_4 As System.Windows.Forms.CheckBox
        Friend WithEvents chk1_5 As System.Windows.Forms.CheckBox
        Friend WithEvents chk1_6 As System.Windows.Forms.CheckBox
        Friend WithEvents chk1_7 As System.Windows.Forms.CheckBox
        Friend WithEvents chk1_8 As System.Windows.Forms.CheckBox
        Friend WithEvents gbox_chk_2 As System.Windows.Forms.GroupBox
        Friend WithEvents chk2_1 As System.Windows.Forms.CheckBox
        Friend WithEvents chk2_2 As System.Windows.Forms.CheckBox
        Friend WithEvents chk2_3 As System.Windows.Forms.CheckBox
        Friend WithEvents chk2_4 As System.Windows.Forms.CheckBox
        Friend WithEvents chk2_5 As System.Windows.Forms.CheckBox
        Friend WithEvents chk2_6 As System.Windows.Forms.CheckBox
        Friend WithEvents chk2_7 As System.Windows.Forms.CheckBox
        Friend WithEvents chk2_8 As System.Windows.Forms.CheckBox
        Friend WithEvents CntHP As cntHaedPanel86.cntHeadPanel86
        Friend WithEvents CntFP As cntFkeyPanel86.cntFkeyPanel86
    End Class

End Namespace
