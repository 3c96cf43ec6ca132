Imports System.Data.OracleClient

''' <summary>
''' The program's shared state: the helper objects Load creates, the settings copied in Load, the
''' run's ranges and counters, and the definition tables the input screen is handed.
''' </summary>
Public Module mdlMT1296

#Region "共通オブジェクト"
    ''' <summary>
    ''' These objects stay Nothing until code assigns them, unlike the three below, which are built
    ''' with New when the module is first used; a call through one before that throws
    ''' NullReferenceException.
    ''' </summary>
    Public gobjCommDB As clsCommDB.mclsCommDB
    Public gobjTanto As clsTANTO.mclsTANTO
    Public gobjSystm As clsSYSTM.mclsSYSTM
    Public gobjSyohn As clsSYOHN.mclsSYOHN
    Public gobjSyohnPR As clsSYOHNPR.mclsSYOHNPR
    Public gobjSNAME As clsSNAME.mclsSNAME
    Public gobjZAITZ As clsZAITZ.mclsZAITZ
    Public gFrmプリント範囲 As Frmプリント範囲.mFrmプリント範囲
    Public gobjPassWord As New FrmPassWord
    Public gobj日付管理 As New mcls日付管理
    ''' <summary>
    ''' Built with no connection string, so one must be set before Open; as a single module field it
    ''' is the one connection that all code reaching it shares.
    ''' </summary>
    Public mcnnMate As New OracleConnection
#End Region

#Region "初期設定の写し"
    Public gintIni会社 As Integer
    Public gintIni店舗 As Integer
    Public gstrIni名称 As String
    Public gintIni端末 As Integer
    Public gstrIni端末名称 As String
    Public glngIni担当者 As Long
    Public gintInt複数起動 As Integer
    Public gstrIniオラクル As String
    Public gstrIniCSV_READ_PATH As String
    Public gstrIniCSV_READ_PATHLast As String
    Public gintIniCSV_READ_Last As Integer
    Public gstrIniCSV_WRITE_PATH As String
    Public gstrIniCSV_WRITE_PATHLast As String
    Public gintIniCSV_WRITE_Last As Integer
    Public gstrIniEXCEL_PATH As String
    Public gstrIniPDF_PATH As String
    Public gstrIniLOG_PATH As String
    Public gstrIniLOG As String
    Public gintIni端末Level As Integer
    Public gintIni担当Level As Integer
    Public gintIniメンテMode As Integer
    Public gblnIni実行chk As Boolean
    Public gintIniSuperPassWord As Integer
    Public gintIniPrintNo As Integer
    Public gintIni検索 As Integer
    Public gintIni処理店舗 As Integer
    Public gstrIniプリンター As String
    Public gintIni週開始曜日 As Integer
    Public gintIni下代表示 As Integer
    Public gintIniTotalPage As Integer
#End Region

#Region "実行状態"
    Public gstrVER As String
    Public gstrAPL_PATH As String
    Public gintSTART_Date As Integer
    Public gintSTART_Time As Integer
    Public gintSyohnTenpoLock As Integer
    Public gintCOLOR As Integer
    Public gintSIZE As Integer
    Public gint期首 As Integer
    Public gint締日 As Integer
    Public gstrSysADDR As String
    Public gstrSysNM As String
    Public gstrSysTel As String
    Public gHeaderTitle As String
    Public gstrPrinterNm As String
    Public gint処理タイプ As Integer
    Public gdtbMain As DataTable
    Public gintDate As Integer
    Public gintTime As Integer
    Public gintS_Date As Integer
    Public gintE_Date As Integer
    ''' <summary>
    ''' Long rather than Integer, so bounds above Integer's limit of 2,147,483,647 fit; a 13-digit
    ''' value such as 4,912,345,678,901 would overflow an Integer.
    ''' </summary>
    Public glngJAN_S As Long
    Public glngJAN_E As Long
    Public gintTENPO_S As Integer
    Public gintTENPO_E As Integer
    Public gintBUMON_S As Integer
    Public gintBUMON_E As Integer
    Public gintSIIRE_S As Integer
    Public gintSIIRE_E As Integer
    Public gintMAKER_S As Integer
    Public gintMAKER_E As Integer
    ''' <summary>
    ''' A VB bound of 8 gives nine entries, 0 to 8; gintExec_Co(100) likewise holds 101 entries, 0
    ''' to 100.
    ''' </summary>
    Public gblnSELECT(8) As Boolean
    Public gblnEXEC(8) As Boolean
    Public gintExec_Co(100) As Integer
#End Region

#Region "定数"
    ''' <summary>
    ''' Public Const values are copied into each assembly that reads them when that assembly is
    ''' compiled, so changing one needs those assemblies rebuilt too.
    ''' </summary>
    Public Const gstrPGMID As String = "MT1296"
    Public Const gstrName As String = "商品範囲明細再設定"

    ''' <summary>
    ''' ReadOnly and not Const, because VB allows Const only for built-in value types, strings and
    ''' enums, not the Color structure; each pair's F member is Black.
    ''' </summary>
    Public ReadOnly gcolB表示 As Color = Color.LightSkyBlue
    Public ReadOnly gcolF表示 As Color = Color.Black
    Public ReadOnly gcolB即印字 As Color = Color.LightGreen
    Public ReadOnly gcolF即印字 As Color = Color.Black
    Public ReadOnly gcolBＰＤＦ As Color = Color.Khaki
    Public ReadOnly gcolFＰＤＦ As Color = Color.Black
    Public ReadOnly gcolBＣＳＶ As Color = Color.PaleTurquoise
    Public ReadOnly gcolFＣＳＶ As Color = Color.Black
#End Region

#Region "画面定義"
    ''' <summary>
    ''' Each bound is the last index, so these hold 6, 27, 3, 4 and 5 entries; loops that run to
    ''' UBound reach the last entry.
    ''' </summary>
    Public gudtCommandData(5) As cls共通処理.udtCommandData
    Public gudt項目Data(26) As cls共通処理.udt項目Data
    Public gudtチェックボックス項目Data(2) As cls共通処理.udtボックス項目Data
    Public gudtラジオボックス項目Data(3) As cls共通処理.udtボックス項目Data
    Public gudt帳票ヘッダー項目Data(4) As cls共通処理.udt帳票ヘッダー項目Data
#End Region

End Module

''' <summary>The week start, the first month of the business year and the closing day.</summary>
Public Class mcls日付管理
    ''' <summary>
    ''' Plain fields with no checks: each starts at 0 and takes any Integer stored in it.
    ''' </summary>
    Public mint週開始 As Integer
    Public mint期首 As Integer
    Public mint締日 As Integer
End Class
