' Runs a small, disabled start-up form that prepares the program and then hands the user to the
' print-range dialog. Its Load event creates any missing shared global objects and opens or reuses
' the Oracle connection. It gives that connection and the common DB object to every helper, then
' copies the XML start-up settings and three database settings into globals. Its Shown event wires
' the dialog's events to handlers on this form, passes it the screen definition and item arrays,
' sets its header and function keys, and shows it modally. When the dialog returns, this form
' closes and FormClosed writes some settings back, closes a connection only if Load opened it, and
' clears the globals.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.OracleClient
Imports System.Text
Imports System.Xml

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class mFrmMT1296
    Inherits System.Windows.Forms.Form

#Region "メンバー定数宣言"
    '使用するクラスをインスタンス化
    '****************************************************************
    Dim mblnDBOpen As Boolean


#End Region

#Region " Windows フォーム デザイナで生成されたコード "

    ''' <summary>
    ''' InitializeComponent makes this a 104 by 19 form that starts disabled, with no control box or
    ''' taskbar entry, centred on screen; it serves only as the host that opens the print-range
    ''' dialog.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    'フォームは dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer components are released only on the explicit dispose path; the base class is
        ' called in both cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ' Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ' メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    ' Windows フォーム デザイナを使用して変更できます。  
    ' コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'mFrmMT1296
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(104, 19)
        Me.ControlBox = False
        Me.Enabled = False
        Me.ForeColor = System.Drawing.Color.White
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "mFrmMT1296"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.TransparencyKey = System.Drawing.Color.White
        Me.ResumeLayout(False)

    End Sub

#End Region

#Region "メンバー変数定義"
    '使用するクラスをインスタンス化
    '****************************************************************
    '固有変数
    '****************************************************************
    '****************************************************************
    'Xml 画面定義
    Dim mstr画面定義_File As String = "\INI\MT1296_明細再設定.xml"
    Private mstrXml画面定義_File As String

    Dim Shift_JIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")

    Public mXml画面定義 As XmlData = Nothing
    Dim serializer As System.Xml.Serialization.XmlSerializer = New System.Xml.Serialization.XmlSerializer(GetType(XmlData))

    '処理件数
    Private mdecRec_Cnt As Decimal = 0D
    Private mdecRec_Cnt_M As Decimal = 0D
    Private mdecRec_Cnt_T As Decimal = 0D

    '
    Private mTxtBox As NnsTextBox.NnsTextBox '現在フォーカスのあるテキストボックス
    Private mintTag As Integer   '現在フォーカスのあるテキストボックスのTag値
    Private mstrCommand As String

    Private mintBakGot_e As Integer

    Private mblnBumonFree_Get As Boolean = False
    Private mblnMakerFree_Get As Boolean = False
    Private mblnkisetFree_Get As Boolean = False

    'Mate接続用
    Dim mcmdMate As New OracleCommand
    Dim drdMate As OracleDataReader

    '****************************************************************
    Dim mtrnOracle As OracleTransaction '-- 2016/03/13

#End Region

    '終了処理
    '****************************************************************
    '****************************************************************
    Private Sub mFrmMT1296_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        'パラメータークラスの初期設定情報に書込み
        '初期情報 時間はWriteメソッドで書き込まれる
        gobjCommDB.Xml初期設定.Xml担当者 = Format(glngIni担当者, "00000")
        ' The staff number above is zero-padded to five digits, e.g. 42 becomes "00042", while the
        ' level is written as plain digits, e.g. 3 becomes "3".
        gobjCommDB.Xml初期設定.Xml担当Level = Format(gintIni担当Level, "0")

        '共通処理 フォルダパスは変更が発生した場合書込み
        gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast = gstrIniCSV_WRITE_PATHLast

        '共通処理終了
        gobjCommDB.psb共通終了()

        'データベース切断
        If mblnDBOpen = True Then
            ' mblnDBOpen is True only when Load opened the connection itself, so a connection that
            ' was already open is left open for whoever opened it.
            gobjCommDB.mcnnMate.Close()
        End If

        ' Setting the globals to Nothing means the next Load's Is Nothing checks build fresh
        ' instances instead of reusing these.
        gobjCommDB = Nothing
        gobjTanto = Nothing
        gobjSystm = Nothing
        gobjSyohn = Nothing
        gobjSyohnPR = Nothing
        gobjSNAME = Nothing
        gobjZAITZ = Nothing
        gFrmプリント範囲 = Nothing
    End Sub

    '初期処理
    '****************************************************************
    Private Sub mFrmMT1296_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'インスタンス化
        If gobjCommDB Is Nothing Then gobjCommDB = New clsCommDB.mclsCommDB

        'インスタンス化
        If gobjTanto Is Nothing Then gobjTanto = New clsTANTO.mclsTANTO

        'インスタンス化
        If gobjSystm Is Nothing Then gobjSystm = New clsSYSTM.mclsSYSTM

        ' Each object is created only when the global is still Nothing, so an instance that
        ' already exists is kept along with its state.
        If gobjSyohn Is Nothing Then gobjSyohn = New clsSYOHN.mclsSYOHN

        If gobjSyohnPR Is Nothing Then gobjSyohnPR = New clsSYOHNPR.mclsSYOHNPR

        If gobjSNAME Is Nothing Then gobjSNAME = New clsSNAME.mclsSNAME

        If gobjZAITZ Is Nothing Then gobjZAITZ = New clsZAITZ.mclsZAITZ

        If gFrmプリント範囲 Is Nothing Then gFrmプリント範囲 = New Frmプリント範囲.mFrmプリント範囲

        'Ver
        gstrVER = "Ver " & Me.ProductVersion

        'アセンブリパス
        gstrAPL_PATH = System.Windows.Forms.Application.StartupPath

        'アセンブリパスをDBに設定
        gobjCommDB.mstrPATH = gstrAPL_PATH

        '共通処理 開始
        If gobjCommDB.pfc共通開始(Nothing) = False Then
            ' End stops the process at once, so FormClosed and its settings write-back do not run
            ' on this path.
            MsgBox("プログラム開始できませんでした。強制終了いたします。")
            End
        End If

        'データベースオープン
        If mcnnMate.State = ConnectionState.Closed Then

            ' A closed connection is opened through gobjCommDB, and the form then adopts that
            ' connection and records that it owns it.
            If gobjCommDB.pfcDBOpen() = False Then
                MsgBox("データベースに接続できませんでした。強制終了いたします。")
                End
            Else
                'インスタンスにデータベース接続を渡す
                mcnnMate = gobjCommDB.mcnnMate
                mblnDBOpen = True
            End If

        Else
            'インスタンスにデータベース接続を渡す
            gobjCommDB.mcnnMate = mcnnMate
            ' An already open connection is pushed into gobjCommDB instead, and is marked as not
            ' owned so FormClosed will not close it.
            mblnDBOpen = False
        End If

        '共通クラスのデータベース接続オブジェクト設定
        gobjTanto.mcnnMate = gobjCommDB.mcnnMate

        ' Every helper and the print-range dialog is given the same connection object, so all
        ' their queries run on one session.
        gobjSystm.mcnnMate = gobjCommDB.mcnnMate

        gobjSyohn.mcnnMate = gobjCommDB.mcnnMate

        gobjSyohnPR.mcnnMate = gobjCommDB.mcnnMate

        gobjSNAME.mcnnMate = gobjCommDB.mcnnMate

        gobjZAITZ.mcnnMate = gobjCommDB.mcnnMate

        gFrmプリント範囲.mcnnMate = gobjCommDB.mcnnMate

        ' The helpers also share the one common DB object, which holds the settings copied below.
        gobjTanto.mobjcommDB = gobjCommDB
        gobjSyohn.mobjcommDB = gobjCommDB
        gobjSyohnPR.mobjcommDB = gobjCommDB
        gobjSNAME.mobjcommDB = gobjCommDB
        gobjZAITZ.mobjcommDB = gobjCommDB

        gFrmプリント範囲.gobjCommDB = gobjCommDB

        'システム日付の取得
        '*****************
        gobjCommDB.pfcGetSysdate()

        'バックアップ用に日時を取得
        '*********************
        gintSTART_Date = gobjCommDB.mintSYSDATE
        ' These values come from the database clock; they are replaced with the local clock near
        ' the end of Load.
        gintSTART_Time = gobjCommDB.mintSYSDATE_Time

        '初期情報のセット
        '******************
        gintIni会社 = gobjCommDB.Xml初期設定.Xml会社
        ' Every start-up setting is copied into globals, but FormClosed writes back only the staff
        ' number, the staff level and the last CSV write path.
        gintIni店舗 = gobjCommDB.Xml初期設定.Xml店舗
        gstrIni名称 = gobjCommDB.Xml初期設定.Xml名称
        gintIni端末 = gobjCommDB.Xml初期設定.Xml端末
        gstrIni端末名称 = gobjCommDB.Xml初期設定.Xml端末名称
        glngIni担当者 = gobjCommDB.Xml初期設定.Xml担当者
        gintInt複数起動 = gobjCommDB.Xml初期設定.Xml複数起動
        gstrIniオラクル = gobjCommDB.Xml初期設定.Xmlオラクル
        gstrIniCSV_READ_PATH = gobjCommDB.Xml初期設定.XmlCSV_READ_PATH
        gstrIniCSV_READ_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_READ_PATHLast
        gintIniCSV_READ_Last = gobjCommDB.Xml初期設定.XmlCSV_READ_Last
        gstrIniCSV_WRITE_PATH = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATH
        gstrIniCSV_WRITE_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast
        gintIniCSV_WRITE_Last = gobjCommDB.Xml初期設定.XmlCSV_WRITE_Last
        gstrIniEXCEL_PATH = gobjCommDB.Xml初期設定.XmlEXCEL_PATH
        gstrIniPDF_PATH = gobjCommDB.Xml初期設定.XmlPDF_PATH
        gstrIniLOG_PATH = gobjCommDB.Xml初期設定.XmlLOG_PATH
        gstrIniLOG = gobjCommDB.Xml初期設定.XmlLOG
        gintIni端末Level = gobjCommDB.Xml初期設定.Xml端末Level
        gintIni担当Level = gobjCommDB.Xml初期設定.Xml担当Level
        gintIniメンテMode = gobjCommDB.Xml初期設定.XmlメンテMode
        gblnIni実行chk = gobjCommDB.Xml初期設定.Xml実行チェック
        gintIniSuperPassWord = gobjCommDB.Xml初期設定.XmlSuperPassWord
        gintIniPrintNo = gobjCommDB.Xml初期設定.XmlPrintNo
        gintIni検索 = gobjCommDB.Xml初期設定.Xml検索
        gintIni処理店舗 = gobjCommDB.Xml初期設定.Xml処理店舗
        gstrIniプリンター = gobjCommDB.Xml初期設定.Xmlプリンター
        gintIni週開始曜日 = gobjCommDB.Xml初期設定.Xml週開始曜日
        gintIni下代表示 = gobjCommDB.Xml初期設定.Xml下代表示
        gintIniTotalPage = gobjCommDB.Xml初期設定.XmlTotalPage

        '初期設定(システム店別ロック)
        gintSyohnTenpoLock = 0
        ' The three lookups below each read company/999/sub-code rows (sub-codes 40, 49 and 50)
        ' and take VALUE1; when a lookup fails, the global keeps the 0 set just before it.
        With gobjSNAME
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 40
            If .fncその他名_get Then
                gintSyohnTenpoLock = Convert.ToInt32(.mudtSNAME(0).mdecVALUE1)
            End If
        End With
        ' The store-lock value is handed on so the product helper uses the same setting.
        gobjSyohn.mintSyohnTenpoLock = gintSyohnTenpoLock

        'システムロックカラー
        '*********************
        gintCOLOR = 0
        With gobjSNAME
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 49
            If .fncその他名_get Then
                gintCOLOR = Convert.ToInt32(.mudtSNAME(0).mdecVALUE1)
            End If
        End With

        ' The size setting follows the same pattern as the two lookups above, using sub-code 50.
        gintSIZE = 0
        With gobjSNAME
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 50
            If .fncその他名_get Then
                gintSIZE = Convert.ToInt32(.mudtSNAME(0).mdecVALUE1)
            End If
        End With

        '起動パラメータ取得
        mstrCommand = Command()

        'Xmlデータの取得
        subXml_画面定義_Read()

#Region "システム情報"

        ' The record is cleared first so no field left over from an earlier fetch leaks into the
        ' result; only the company key is set before the fetch.
        gobjSystm.subシステム_Clear_All()
        gobjSystm.mudtSYSTM(0).mintKAISYA = gintIni会社

        gobjSystm.fncシステム_get()
        '期首
        gint期首 = gobjSystm.mudtSYSTM(0).mintHAJIME
        '締日
        gint締日 = gobjSystm.mudtSYSTM(0).mintSIME
        With gobjSystm
            ' Both address parts are trimmed before joining, so "1-2 " and " Tower" become
            ' "1-2Tower" with no space between them.
            gstrSysADDR = .mudtSYSTM(0).mstrADDR1.Trim + .mudtSYSTM(0).mstrADDR2.Trim
            gstrSysNM = .mudtSYSTM(0).mstrNM
            gstrSysTel = .mudtSYSTM(0).mstrTEL
        End With
#End Region

#Region "日付管理クラス"
        '日付管理クラス
        '週開始曜日
        gobj日付管理.mint週開始 = gintIni週開始曜日
        '期首
        gobj日付管理.mint期首 = gint期首
        '締日
        gobj日付管理.mint締日 = gint締日
#End Region

        'バックアップ用に日時を取得
        '*********************
        gintSTART_Date = Format(Now, "yyyyMMdd")
        ' The start date and time are now taken from the local clock as digit strings, e.g.
        ' 9:05:07 in the morning becomes "090507".
        gintSTART_Time = Format(Now, "HHmmss")

        'メインproGRID初期値
        Call Subgdtbmain_Set()


    End Sub

#Region "<ユーザー処理>"
    '表示処理
    '****************************************************************
    Private Sub FrmMT1296_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The screen definition could not be read and subXml_画面定義_Read closed this form in Load,
        ' a close that Mono ignores while the form is disabled; it is carried out here.
        If mXml画面定義.Xmlタイトル Is Nothing Then
            Me.Enabled = True
            Me.Close()
            Exit Sub
        End If

        ' Each dialog event is routed to a handler on this form, so the work for display, output
        ' and input changes runs here while the dialog owns the screen.
        With gFrmプリント範囲
            AddHandler .Frmプリント範囲_ShownGo, AddressOf gFrmプリント範囲_ShownGo
            AddHandler .Frmプリント範囲_Disp_New_Go, AddressOf gFrmプリント範囲_Disp_New_Go
            AddHandler .Frmプリント範囲_Out, AddressOf gFrmプリント範囲_Out
            AddHandler .Frmプリント範囲_TxtIn, AddressOf gFrmプリント範囲_TxtIn
            AddHandler .Frmプリント範囲_Lost, AddressOf gFrmプリント範囲_Lost
            AddHandler .Frmプリント範囲_Got, AddressOf gFrmプリント範囲_Got
            AddHandler .Frmプリント範囲_Txtchg, AddressOf gFrmプリント範囲_TxtChg
            AddHandler .Frmプリント範囲_Rbn1Chg, AddressOf gFrmプリント範囲_Rbn1Chg
            AddHandler .Frmプリント範囲_Rbn2Chg, AddressOf gFrmプリント範囲_Rbn2Chg
            AddHandler .Frmプリント範囲_Rbn3Chg, AddressOf gFrmプリント範囲_Rbn3Chg

            AddHandler .Frmプリント範囲_Chk1Chg, AddressOf gFrmプリント範囲_Chk1Chg
            AddHandler .Frmプリント範囲_Chk2chg, AddressOf gFrmプリント範囲_Chk2Chg


            ' The dialog receives the same screen-definition path this form uses.
            .mstr画面定義_File = mstr画面定義_File

            ' After each ReDim the assignment points the dialog's field at this form's own array,
            ' so both sides refer to the same array object.
            ReDim .gudtCommandData(gudtCommandData.Length)
            .gudtCommandData = gudtCommandData

            ReDim .gudtチェックボックス項目Data(gudtチェックボックス項目Data.Length)
            .gudtチェックボックス項目Data = gudtチェックボックス項目Data

            ReDim .gudtラジオボックス項目Data(gudtラジオボックス項目Data.Length)
            .gudtラジオボックス項目Data = gudtラジオボックス項目Data

            ReDim .gudt項目Data(gudt項目Data.Length)
            .gudt項目Data = gudt項目Data

            'パラメーターの名前を取得
            '05 ヘッダー タイトル
            gHeaderTitle = gudt項目Data(0).mstrMemo1.TrimEnd

            '項目名を設定
            '::::::::::::::::::::::::::::::::::::::::::::
            .Text = gstrPGMID & Replace(Replace(gHeaderTitle, "　", ""), " ", "")

            'ヘッダーの設定
            '------------------------------------------------------------
            .CntHP.mcntHP_Init()
            ' Header slots 0 to 8 hold title, name, version and labelled store, terminal and staff
            ' numbers; "####0" shows 7 as "7" with no padding.
            .CntHP.mcntHP_NAME(0) = gHeaderTitle
            .CntHP.mcntHP_NAME(1) = gstrName
            .CntHP.mcntHP_NAME(2) = gstrVER
            .CntHP.mcntHP_NAME(3) = "店舗番号:"
            .CntHP.mcntHP_NAME(4) = Format(gintIni店舗, "####0")
            .CntHP.mcntHP_NAME(5) = "端末番号:"
            .CntHP.mcntHP_NAME(6) = Format(gintIni端末, "####0")
            .CntHP.mcntHP_NAME(7) = "担当者:"
            .CntHP.mcntHP_NAME(8) = Format(glngIni担当者, "####0")
            ' The printer slot is filled only when the screen definition names a non-blank
            ' printer; otherwise slot 11 keeps whatever mcntHP_Init left there.
            If Len(mXml画面定義.Xmlプリンター.Trim) > 0 Then
                .CntHP.mcntHP_NAME(11) = mXml画面定義.Xmlプリンター
            End If
            .CntHP.mcntHP_Disp()

            '初期処理
            '--------------------------------------------------
            '各機能操作ボタンの設定
            .CntFP.mcntFP_Init()

            ' Index 0 is enabled along with the keys below; entries 13 and 17 describe the shifted
            ' F1 and F5 keys, which is why their labels end in a space.
            .CntFP.mcntFPintF_FUNC(0) = True
            'F1
            .CntFP.mcntFPintF_FUNC(1) = True
            .CntFP.mcntFPstrL_NAME(1) = "F1"
            .CntFP.mcntFPstrB_NAME(1) = "終了"
            .CntFP.mcntFPcolBColor(1) = Color.LightCoral
            .CntFP.mcntFPcolFColor(1) = Color.Black
            'F3
            .CntFP.mcntFPintF_FUNC(3) = False
            .CntFP.mcntFPstrL_NAME(3) = "F3"
            .CntFP.mcntFPstrB_NAME(3) = "中止"
            .CntFP.mcntFPcolBColor(3) = Color.LightPink
            .CntFP.mcntFPcolFColor(3) = Color.Red
            'F5
            .CntFP.mcntFPintF_FUNC(5) = True
            .CntFP.mcntFPstrL_NAME(5) = "F5"
            .CntFP.mcntFPstrB_NAME(5) = "表示"
            .CntFP.mcntFPcolBColor(5) = gcolB表示
            .CntFP.mcntFPcolFColor(5) = gcolF表示
            'F6
            .CntFP.mcntFPintF_FUNC(6) = True
            .CntFP.mcntFPstrL_NAME(6) = "F6"
            .CntFP.mcntFPstrB_NAME(6) = "即印字"
            .CntFP.mcntFPcolBColor(6) = gcolB即印字
            .CntFP.mcntFPcolFColor(6) = gcolF即印字
            'F7
            .CntFP.mcntFPintF_FUNC(7) = True
            .CntFP.mcntFPstrL_NAME(7) = "F7"
            .CntFP.mcntFPstrB_NAME(7) = "ＰＤＦ"
            .CntFP.mcntFPcolBColor(7) = gcolBＰＤＦ
            .CntFP.mcntFPcolFColor(7) = gcolFＰＤＦ
            'F8
            .CntFP.mcntFPintF_FUNC(8) = True
            .CntFP.mcntFPstrL_NAME(8) = "F8"
            .CntFP.mcntFPstrB_NAME(8) = "ＣＳＶ"
            .CntFP.mcntFPcolBColor(8) = gcolBＣＳＶ
            .CntFP.mcntFPcolFColor(8) = gcolFＣＳＶ
            'F9
            .CntFP.mcntFPintF_FUNC(9) = False
            .CntFP.mcntFPstrL_NAME(9) = "F9"
            .CntFP.mcntFPstrB_NAME(9) = "再分析"
            .CntFP.mcntFPcolBColor(9) = gcolBＣＳＶ
            .CntFP.mcntFPcolFColor(9) = gcolFＣＳＶ
            'F11
            .CntFP.mcntFPintF_FUNC(11) = False
            .CntFP.mcntFPstrL_NAME(11) = "F11"
            .CntFP.mcntFPstrB_NAME(11) = "商品検索"
            .CntFP.mcntFPcolBColor(11) = gcolBＣＳＶ
            .CntFP.mcntFPcolFColor(11) = gcolFＣＳＶ
            'F12
            .CntFP.mcntFPintF_FUNC(12) = False
            .CntFP.mcntFPstrL_NAME(12) = "F12"
            .CntFP.mcntFPstrB_NAME(12) = "実行"
            .CntFP.mcntFPcolBColor(12) = Color.White
            .CntFP.mcntFPcolFColor(12) = Color.Black
            'SHIFT F1
            .CntFP.mcntFPintF_FUNC(13) = False
            .CntFP.mcntFPstrL_NAME(13) = "F1 "
            .CntFP.mcntFPstrB_NAME(13) = "担当者"
            .CntFP.mcntFPcolBColor(13) = Color.LightGray
            .CntFP.mcntFPcolFColor(13) = Color.Black
            'SHIFT F5
            .CntFP.mcntFPintF_FUNC(17) = False
            .CntFP.mcntFPstrL_NAME(17) = "F5 "
            .CntFP.mcntFPstrB_NAME(17) = "設定"
            .CntFP.mcntFPcolBColor(17) = Color.LightGray
            .CntFP.mcntFPcolFColor(17) = Color.Black

            '使用可否を同期
            For intCnt As Integer = 1 To 24
                ' The loop copies the enabled flags for keys 1 to 24 from the panel into Fkey, so
                ' any key not configured above takes the panel's initial value.
                .Fkey(intCnt) = .CntFP.mcntFPintF_FUNC(intCnt)
            Next
            'functionボタン表示
            .CntFP.cntsubFP_Disp(1)

            .mblnChk_Cancel = False

            'HPのセット
            .glngIni担当者 = glngIni担当者 '画面の担当者（F1で戻される）
            ' The staff number is rewritten zero-padded, e.g. 42 becomes "00042" instead of the
            ' "42" shown a few lines above, and the header is redrawn.
            .CntHP.mcntHP_NAME(8) = Format(glngIni担当者, "00000") 'HP担当
            .CntHP.mcntHP_Disp()  'HP再表示

            'ファンクションボタンを使える状態にする
            .Fkey(1) = True
            .Fkey(3) = True
            .Fkey(5) = False      '表示
            .Fkey(6) = False      'F6（即印字）はNG
            .Fkey(7) = False      'F7（PDF）はNG
            .Fkey(8) = False      'F8（CSV）はNG
            .Fkey(11) = True      'F11（商品検索）はOK
            .Fkey(12) = False      'F12（実行）はNG
            .Fkey(13) = True      'F1 担当者 はOK
            .Fkey(17) = True      'F5 設定 はOK


            ' The overridden Fkey states are applied only when subFkey_Function is called.
            .subFkey_Function()

            '初期表示設定
            Call Sub初期設定()

            'CSVコマンド処理
            Call subCommand_処理()


            ' The flag is raised just before the dialog opens, after all the other settings have
            ' been passed to it.
            .gblnSNAME_Home_get = True

            .ShowDialog()
            ' ShowDialog blocks until the print-range dialog is closed, so this hidden form closes
            ' right after it, and FormClosed then writes the settings and releases the shared
            ' objects. Under Mono the Close on F1 is ignored while this form is disabled (a main form
            ' closed inside the dialog's loop would leave its own loop running), so it is enabled
            ' here for this Close.
            Me.Enabled = True
            Me.Close()

        End With

    End Sub

    ''' <summary>
    ''' Called from Shown after Sub初期設定 and before the dialog opens, so the processing type is set
    ''' by the time the dialog's events reach this form.
    ''' </summary>
    Private Sub subCommand_処理()

        '起動時が2ならCSV=0付きでメニュー起動とする
        'CSV起動なし時に2はMT1296に来ない。付帯の選択が、2と3の場合にCSV出力の選択項目がない為
        If gudtCommandData(1).mstrConnand = "" Then
            'null処理
            gint処理タイプ = 0
        Else
            ' An empty or Nothing command value gives 0, because VB string comparison treats
            ' Nothing as "". Otherwise Val reads the leading number and CInt rounds it, so "2"
            ' gives 2, "3x" gives 3 and "x" gives 0.
            gint処理タイプ = CInt(Val(gudtCommandData(1).mstrConnand))
        End If

    End Sub

#End Region

End Class
