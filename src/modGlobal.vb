'****************************************************************************************************************************************************
' 共通変数定義モジュール
'   各フォーム・帳票から参照する共通オブジェクトと初期設定ファイル（初期設定.xml）の値
'****************************************************************************************************************************************************
Public Module modGlobal

    '----------------------------------------------------------------------
    ' 共通オブジェクト
    '----------------------------------------------------------------------
    Public gobjCommDB As New clsCommDB                      ' 共通ＤＢクラス
    ''' <summary>
    ''' This is the shared instance. Its own mobjcommDB is a separate clsCommDB from gobjCommDB
    ''' unless one is assigned to it.
    ''' </summary>
    Public gobjLbcnt As New clsLBCNT                        ' ラベルコントロールマスタ（LBCNT）クラス
    ''' <summary>
    ''' This is not created here, so it stays Nothing until a query result is assigned.
    ''' </summary>
    Public gDBTable As DataTable                            ' 抽出結果（一覧・帳票・ＣＳＶ）
    ''' <summary>
    ''' This stays Nothing until a form assigns its panel.
    ''' </summary>
    Public gcntFP As cntFkeyPanel86.cntFkeyPanel86          ' 操作中のファンクションキーパネル
    ''' <summary>
    ''' mFrmRptPrint reads this in both Load and Shown, so it must be set before the form opens and
    ''' left unchanged while the form is open.
    ''' </summary>
    Public gintPrintType As Integer                         ' 印刷種別（1:表示 2:即印字 3:ＰＤＦ）

    ''' <summary>
    ''' Every clsLBCNT log line includes this value, so log entries identify this program.
    ''' </summary>
    Public gstrPGMID As String = "FrmLBCNT_OUT"             ' プログラムＩＤ
    Public gstrVER As String = "1.00"                       ' プログラムバージョン
    Public gstrAPL_PATH As String                           ' アプリケーションのパス
    ''' <summary>
    ''' These use the same integer forms as mintSYSDATE and mintSYSDATE_Time in clsCommDB.
    ''' </summary>
    Public gintSTART_Date As Integer                        ' 開始日付（yyyymmdd）
    Public gintSTART_Time As Integer                        ' 開始時刻（hhmmss）

    '----------------------------------------------------------------------
    ' 初期設定ファイルの値
    '----------------------------------------------------------------------
    Public gintIni会社 As Integer                           ' 会社コード
    ''' <summary>
    ''' These Ini fields are typed counterparts of the String fields in clsXml初期設定. Whatever fills
    ''' them must convert the values, for example "0012" to 12 for an Integer.
    ''' </summary>
    Public gintIni店舗 As Integer                           ' 店舗コード
    Public gstrIni名称 As String                            ' 店舗名称
    Public gintIni端末 As Integer                           ' 端末番号
    Public gstrIni端末名称 As String                        ' 端末名称
    ''' <summary>
    ''' This is a Long, unlike the other codes, so it has a wider range.
    ''' </summary>
    Public glngIni担当者 As Long                            ' 担当者CD
    Public gintInt複数起動 As Integer                       ' 起動数
    Public gstrIniオラクル As String                        ' Oracle設定
    Public gstrIniCSV_READ_PATH As String                   ' ＣＳＶ読込パス
    Public gstrIniCSV_READ_PATHLast As String               ' ＣＳＶ読込パス（前回）
    Public gintIniCSV_READ_Last As Integer                  ' ＣＳＶ読込パス種別（1:前回）
    Public gstrIniCSV_WRITE_PATH As String                  ' ＣＳＶ出力パス
    Public gstrIniCSV_WRITE_PATHLast As String              ' ＣＳＶ出力パス（前回）
    Public gintIniCSV_WRITE_Last As Integer                 ' ＣＳＶ出力パス種別（1:前回）
    Public gstrIniEXCEL_PATH As String                      ' ＥＸＣＥＬパス
    Public gstrIniPDF_PATH As String                        ' ＰＤＦ出力パス
    Public gstrIniLOG_PATH As String                        ' ログファイル出力先パス
    Public gstrIniLOG As String                             ' ログファイル出力有無
    Public gintIni端末Level As Integer                      ' 端末レベル
    Public gintIni担当Level As Integer                      ' 担当者レベル
    Public gintIniメンテMode As Integer                     ' メンテモード
    ''' <summary>
    ''' This is the only Boolean here, so its string source must map to True or False.
    ''' </summary>
    Public gblnIni実行chk As Boolean                        ' 実行チェック
    Public gintIniSuperPassWord As Integer                  ' スーパーパスワード
    Public gintIniPrintNo As Integer                        ' プリンタ番号
    Public gintIni検索 As Integer                           ' 検索モード

End Module
