' Runs a search-and-output screen for the label control master (table LBCNT) of one company,
' either as a picker that returns a chosen code and name to its caller or as a stand-alone list
' screen with print, PDF and CSV output. Load starts the shared services, opens or adopts an
' Oracle connection and reads the XML settings into globals. Shown builds a SELECT from the
' enabled-item flags and range boxes and binds the result to dgvBody through fcGet_Exec. Function
' keys go through CntFP into one dispatcher, and the Fkey array holds which keys are enabled
' between redraws. The query result sits in the global gDBTable, and the grid, the print form and
' the CSV writer all read it.
Imports System.Data.OracleClient
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Public Class mFrmLBCNT_OUT

    '----------------------------------------------------------------------
    ' プロパティー設定
    '----------------------------------------------------------------------
    Public mcnnMate As New OracleConnection
    ''' <summary>
    ''' Caller-facing inputs follow: a calling form sets these before showing the form, and
    ''' mfrm_load_sub only fills defaults when mintInMaster is still 0.
    ''' </summary>
    Dim mcmdMate As New OracleCommand

    ''' <summary>
    ''' 0 makes the form a picker: F12 is enabled after a search and a selection closes the form.
    ''' Any other value keeps the form open after a selection and changes the title to the output
    ''' variant.
    ''' </summary>
    Public mintInMode As Integer = 0                ' 処理モード
    ''' <summary>
    ''' Only 26 is handled by every Select Case in this class; any other value leaves the SQL empty
    ''' and the grid without columns.
    ''' </summary>
    Public mintInMaster As Integer                  ' マスター
    ''' <summary>
    ''' Goes straight into the WHERE clause as KAISYA = value.
    ''' </summary>
    Public mintInKaisya As Integer                  ' 会社
    ''' <summary>
    ''' Indexes 0 to 50 are usable. Index 0 decides the output keys in subChangeState: False enables
    ''' F5 to F8. Indexes 2 to 34 switch individual columns on in the SELECT, the grid and the CSV
    ''' header, in that order.
    ''' </summary>
    Public mblnIn有効(50) As Boolean                ' 有効画面項目
    ''' <summary>
    ''' Each condition has a visibility flag, a label text and a From/To range that seeds the
    ''' matching text boxes; condition 1 filters CD, condition 2 filters LFILDNO.
    ''' </summary>
    Public mblnInCond1_Flag As Boolean              ' 検索条件項目１
    Public mstrInCond1_Name As String
    Public mlngInCond1_From As Long
    Public mlngInCond1_To As Long
    Public mblnInCond2_Flag As Boolean              ' 検索条件項目２
    Public mstrInCond2_Name As String
    Public mlngInCond2_From As Long
    Public mlngInCond2_To As Long
    Public mblnInCond3_Flag As Boolean              ' 検索条件項目３
    Public mstrInCond3_Name As String
    Public mlngInCond3_From As Long
    Public mlngInCond3_To As Long
    Public mlngInCd As Long                         ' 対象コード
    Public mbln選択 As Boolean = False              ' 出力

    ' 戻り値
    Public mblnOutFlag As Boolean                   ' 処理結果
    Public mlngOutCond1 As Long                     ' 結果項目１
    Public mlngOutCond2 As Long                     ' 結果項目２
    Public mlngOutCond3 As Long                     ' 結果項目３
    ''' <summary>
    ''' Outputs: mblnOutFlag is True only after subOutData_Set ran, and then mlngOutCD and mstrOutNM
    ''' hold the first two grid cells of the current row.
    ''' </summary>
    Public mlngOutCD As Long                        ' 結果コード
    Public mstrOutNM As String                      ' 結果名称

    '----------------------------------------------------------------------
    ' 内部変数
    '----------------------------------------------------------------------
    Dim mbln有効(50) As Boolean                     ' 有効画面項目

    Dim mstrCD As String                            ' 英数検索に対する内部保持変数（コード）
    ''' <summary>
    ''' Rewritten by subEdit_Selection before every filtered search: 1 for code search, 2 for name
    ''' search.
    ''' </summary>
    Dim mintSearchMode As Integer                   ' 検索モード

    ''' <summary>
    ''' Both keys arrive here with quotes doubled and % wildcards attached, ready to sit inside a
    ''' LIKE literal.
    ''' </summary>
    Dim mstrSearch1 As String                       ' コード検索キー１
    Dim mstrSearch2 As String                       ' 名称検索キー２

    ''' <summary>
    ''' mstrSQL is the statement fcGet_Exec runs; it is assembled from the SELECT/FROM/WHERE part,
    ''' an optional extra AND fragment and the ORDER BY.
    ''' </summary>
    Dim mstrSQL As String                           ' SQL文
    Dim mstrSQL_Main As String                      ' SQL文SELECT
    Dim mstrSQL_Where As String                     ' SQL文WHERE
    Dim mstrSQL_Order As String                     ' SQL文ORDER

    Dim mAryList As ArrayList                       ' 明細データ格納配列

    ''' <summary>
    ''' False forces fcGet_Exec to rebuild the grid columns; subDataGrid_Set_26 sets it True, and
    ''' only Shown clears it, so later searches reuse the same columns.
    ''' </summary>
    Dim blnDataGrid_set As Boolean                  ' データグリッド設定状態

    ''' <summary>
    ''' Parsed copies of the range text boxes, taken each time the SQL is rebuilt.
    ''' </summary>
    Dim mlngCond1_From As Long                      ' 条件値１
    Dim mlngCond1_To As Long
    Dim mlngCond2_From As Long                      ' 条件値２
    Dim mlngCond2_To As Long
    Dim mlngCond3_From As Long                      ' 条件値３
    Dim mlngCond3_To As Long
    ''' <summary>
    ''' Indexed by function-key number 1 to 24 (index 0 unused); subChangeState and fcGet_Exec edit
    ''' it, and subFkey_Function copies it into CntFP and redraws.
    ''' </summary>
    Dim Fkey(24) As Boolean                         ' 操作キー出し分け条件

    ''' <summary>
    ''' Row count of the last successful query; F5 to F8 refuse to run while it is 0.
    ''' </summary>
    Dim mdecRec_Cnt As Decimal = 0                  ' 該当件数

    '----------------------------------------------------------------------
    ' 定数設定
    '----------------------------------------------------------------------
    Const F終了 = 1
    ''' <summary>
    ''' These constants are function-key numbers as produced by mfrm_KeyDown (F1 gives 1, F12 gives
    ''' 12) and double as indexes into Fkey and the CntFP arrays.
    ''' </summary>
    Const F中止 = 3
    Const F印刷 = 5
    Const F即印刷 = 6
    Const FＰＤＦ = 7
    Const FＣＳＶ = 8
    Const F検索 = 11
    Const F選択 = 12
    Const mstrPGMID = "FrmLBCNT_OUT"

    '****************************************************************************************************************************************************
    'フォームダイヤログ終了処理
    '****************************************************************************************************************************************************
    '----------------------------------------------------------------------------------------------------------------
    '　機能：　ユーザー設定をファイルに記録し、フォームのリソースを解放します
    '----------------------------------------------------------------------------------------------------------------
    Private Sub mfrm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' 開始できずに閉じる時（未接続）は、読み込んでいない設定で初期設定ファイルを上書きしない
        If gobjCommDB.mcnnMate.State <> ConnectionState.Open Then Exit Sub

        ' 入力した担当者も終了表示
        gobjCommDB.Xml初期設定.Xml担当者 = Format(glngIni担当者, "000000")
        ' Stores the operator code as six digits (123 becomes "000123") and the level as one
        ' digit, so the next start reads back the operator entered during this run; these and the
        ' CSV path are assigned before psb共通終了 runs and the connection is closed.
        gobjCommDB.Xml初期設定.Xml担当Level = Format(gintIni担当Level, "0")

        ' ＣＳＶ出力デフォルトパスを表示
        gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast = gstrIniCSV_WRITE_PATHLast

        ' The early exit above keeps a form that never connected from reaching this point.
        Call gobjCommDB.psb共通終了()

        ''データベースの切断
        gobjCommDB.mcnnMate.Close()

    End Sub

    '****************************************************************************************************************************************************
    'フォームロード処理
    '****************************************************************************************************************************************************
    Private Sub mfrm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        '----------------------------------------------------------------
        ' アプリケーションのパス取得（DB接続の為）
        '----------------------------------------------------------------
        gstrAPL_PATH = Application.StartupPath
        ' The start folder is handed to the shared object before pfc共通開始, which sets up the log,
        ' message and parameter handling.
        gobjCommDB.mstrPATH = gstrAPL_PATH

        '----------------------------------------------------------------
        ' 共通変数初期設定（ログファイル、メッセージファイル、コマンドパラメ解析）
        '----------------------------------------------------------------
        If Not gobjCommDB.pfc共通開始(Nothing) Then

            ' プログラム開始できませんでした
            MsgBox("プログラム開始できませんでした。" & _
                    "強制終了いたします。")
            ' Close is followed by Exit Sub so nothing below runs; FormClosed then sees an
            ' unopened connection and skips writing settings, and Shown stops on IsDisposed.
            Me.Close()
            Exit Sub

        End If

        '----------------------------------------------------------------
        ' データベースオープン
        '----------------------------------------------------------------
        If mcnnMate.State = ConnectionState.Closed Then
            ' A Closed mcnnMate means no caller supplied a connection, so the shared object opens
            ' its own; otherwise the caller's connection is adopted as the shared one.
            If gobjCommDB.pfcDBOpen() = False Then

                ' データベースに接続できませんでした
                MsgBox("データベースに接続できませんでした。" & _
                        "強制終了いたします。")
                ' Same early exit as above, for a failed connection.
                Me.Close()
                Exit Sub

            Else

            End If
        Else
            gobjCommDB.mcnnMate = Me.mcnnMate
        End If
        ' From here on the shared connection is the single one used: the LBCNT helper runs
        ' fcGet_Exec's SQL on it and its own shared object logs to the same paths.
        gobjLbcnt.mcnnMate = gobjCommDB.mcnnMate

        gobjLbcnt.mobjcommDB.mcnnMate = gobjCommDB.mcnnMate
        gobjLbcnt.mobjcommDB.mstrLOG_Path = gobjCommDB.mstrLOG_Path
        gobjLbcnt.mobjcommDB.mstrMs_Log = gobjCommDB.mstrMs_Log
        '----------------------------------------------------------------
        ' システム日付取得
        '----------------------------------------------------------------
        ' 開始マスタシステム日付取得
        gobjCommDB.pfcGetSysdate()
        ' Start date and time are taken from the database clock through pfcGetSysdate, not from
        ' the PC.
        gintSTART_Date = gobjCommDB.mintSYSDATE
        gintSTART_Time = gobjCommDB.mintSYSDATE_Time

        '----------------------------------------------------------------
        ' 初期設定項目読込ＩｎｉファイルによるＸＭＬファイル作成
        '----------------------------------------------------------------
        gintIni会社 = CInt(gobjCommDB.Xml初期設定.Xml会社)                ' 会社コード
        ' The XML values must be numeric text; CInt, CLng and CBool raise an exception on anything
        ' else and stop the load here.
        gintIni店舗 = CInt(gobjCommDB.Xml初期設定.Xml店舗)                ' 店舗コード
        gstrIni名称 = gobjCommDB.Xml初期設定.Xml名称                     ' 店舗名称
        gintIni端末 = CInt(gobjCommDB.Xml初期設定.Xml端末)                ' 端末番号
        gstrIni端末名称 = gobjCommDB.Xml初期設定.Xml端末名称             ' 端末名称

        ' This value is written back, zero-padded, when the form closes.
        glngIni担当者 = CLng(gobjCommDB.Xml初期設定.Xml担当者)         ' 担当者CD
        gintInt複数起動 = CInt(gobjCommDB.Xml初期設定.Xml複数起動)         '   起動数　CD

        gstrIniオラクル = gobjCommDB.Xml初期設定.Xmlオラクル             ' Oracle設定

        gstrIniCSV_READ_PATH = gobjCommDB.Xml初期設定.XmlCSV_READ_PATH
        gstrIniCSV_READ_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_READ_PATHLast
        gintIniCSV_READ_Last = CInt(gobjCommDB.Xml初期設定.XmlCSV_READ_Last)
        gstrIniCSV_WRITE_PATH = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATH
        gstrIniCSV_WRITE_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast
        ' When this is 1, CSV output starts in the last used folder instead of the configured one.
        gintIniCSV_WRITE_Last = CInt(gobjCommDB.Xml初期設定.XmlCSV_WRITE_Last)  ' 出力先デフォルトタイプ設定
        gstrIniEXCEL_PATH = gobjCommDB.Xml初期設定.XmlEXCEL_PATH
        gstrIniPDF_PATH = gobjCommDB.Xml初期設定.XmlPDF_PATH

        gstrIniLOG_PATH = gobjCommDB.Xml初期設定.XmlLOG_PATH             ' ログファイル出力先パス
        gstrIniLOG = gobjCommDB.Xml初期設定.XmlLOG                       ' ログファイル出力有無

        gintIni端末Level = CInt(gobjCommDB.Xml初期設定.Xml端末Level)
        gintIni担当Level = CInt(gobjCommDB.Xml初期設定.Xml担当Level)

        gintIniメンテMode = CInt(gobjCommDB.Xml初期設定.XmlメンテMode)         ' メンテモード
        gblnIni実行chk = CBool(gobjCommDB.Xml初期設定.Xml実行チェック)         ' 実行チェック

        gintIniSuperPassWord = CInt(gobjCommDB.Xml初期設定.XmlSuperPassWord)
        gintIniPrintNo = CInt(gobjCommDB.Xml初期設定.XmlPrintNo)
        gintIni検索 = CInt(gobjCommDB.Xml初期設定.Xml検索)                     ' 検索モード

        ' Screen setup runs last, after the connection and settings are in place.
        Call mfrm_load_sub()

    End Sub

    '****************************************************************************************************************************************************
    'フォームロード処理 サブルーチン
    '****************************************************************************************************************************************************
    Private Sub mfrm_load_sub()

        ' Applies defaults when started without a caller, then shows or hides the three range
        ' rows, sets the title and puts the form into its initial state.
        Dim i As Integer

        ' インプットモードの時（マスター選択からの場合）
        If mintInMaster = 0 Then
            ' Stand-alone defaults: label control master, list mode, company 1, every item
            ' enabled, condition 1 shown as 0 to 9999 and condition 2 hidden.
            mintInMaster = 26                   ' ラベルコントロールマスター
            mintInMode = 1                      ' 一覧表示
            mintInKaisya = 1                    ' 会社コード
            For i = 1 To 50
                mblnIn有効(i) = True            ' 有効項目
            Next i
            mblnInCond1_Flag = True             ' 分類
            mstrInCond1_Name = "分類:"
            mlngInCond1_From = 0
            ' Condition 2 and 3 ranges are left at 0 here, so their boxes show "0" and "0" and the
            ' first query uses LFILDNO BETWEEN 0 AND 0 until subProc_Cancel resets them.
            mlngInCond1_To = 9999
            mblnInCond2_Flag = False            ' ブランク
        End If

        ' KeyPreview lets mfrm_KeyDown see function keys before the focused control does.
        With Me
            .KeyPreview = True
            .StartPosition = FormStartPosition.CenterScreen
            .MaximizeBox = False
            .MinimizeBox = False
            .FormBorderStyle = FormBorderStyle.Fixed3D
        End With

        ' Grid look only; the columns themselves are built later by subDataGrid_Set_26.
        With dgvBody
            .AllowUserToResizeRows = False
            .RowHeadersWidth = 21
            .RowHeadersVisible = False                    ' 行ヘッダーの列を表示しない
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AlternatingRowsDefaultCellStyle.BackColor = Color.LightCyan
        End With

        ' The mask "############0" prints at least one digit, so 0 shows as "0" and 9999 as
        ' "9999"; subNewSQL_Set later reads these boxes back with CLng.
        lblCond1.Text = mstrInCond1_Name
        txtCond1_From.Text = Format(mlngInCond1_From, "############0")
        txtCond1_To.Text = Format(mlngInCond1_To, "############0")

        lblCond2.Text = mstrInCond2_Name
        txtCond2_From.Text = Format(mlngInCond2_From, "############0")
        txtCond2_To.Text = Format(mlngInCond2_To, "############0")

        lblCond3.Text = mstrInCond3_Name
        txtCond3_From.Text = Format(mlngInCond3_From, "############0")
        txtCond3_To.Text = Format(mlngInCond3_To, "############0")

        ' Hidden range rows still feed the SQL, because subNewSQL_Set parses all six boxes
        ' whatever their visibility.
        If mblnInCond1_Flag = False Then
            lblCond1.Visible = False
            txtCond1_From.Visible = False
            Label1.Visible = False
            txtCond1_To.Visible = False
        Else
            lblCond1.Visible = True
            txtCond1_From.Visible = True
            Label1.Visible = True
            txtCond1_To.Visible = True
        End If

        If mblnInCond2_Flag = False Then
            lblCond2.Visible = False
            txtCond2_From.Visible = False
            Label2.Visible = False
            txtCond2_To.Visible = False
        Else
            lblCond2.Visible = True
            txtCond2_From.Visible = True
            Label2.Visible = True
            txtCond2_To.Visible = True
        End If

        If mblnInCond3_Flag = False Then
            lblCond3.Visible = False
            txtCond3_From.Visible = False
            Label3.Visible = False
            txtCond3_To.Visible = False
        Else
            lblCond3.Visible = True
            txtCond3_To.Visible = True
            Label3.Visible = True
            txtCond3_To.Visible = True
        End If

        ' Mode 0 gets the search title, any other mode the output title.
        Select Case mintInMaster
            Case 26 ' ラベルコントロールマスター
                If mintInMode = 0 Then
                    Me.lblTITLE.Text = "ラベルコントロールマスタ検索（　一覧表示　）"
                Else
                    Me.lblTITLE.Text = "ラベルコントロールマスタ出力処理"
                End If
        End Select

        ' Mode 0 hides the grid and resets the search box; mbln有効 is still the form's own
        ' all-False array at this point, so F5 to F8 are enabled.
        Call subChangeState(0)

    End Sub

    '****************************************************************************************************************************************************
    '初回表示時に明細部をデフォルト表示 commandbutton
    '****************************************************************************************************************************************************
    Private Sub mfrm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        ' Runs once the form is visible: defines the function-key panel, then performs the first
        ' search with the range defaults and an empty search text.
        Dim i As Integer                            ' FOR用

        ' 開始できずにフォームロードで閉じた時は、検索しない
        If Me.IsDisposed Then Exit Sub

        ' The panel is reset before its key arrays are filled, and cntsubFP_Disp draws it only
        ' after all keys are defined.
        Call CntFP.mcntFP_Init()

        ' 押下させるファンクションキー処理(-は同時に押下させない）

        CntFP.mcntFPintF_FUNC(0) = True
        ' Each key gets an enabled flag, its key label, button caption and colours; F3 and F12
        ' start disabled because there is no result to cancel or select yet.
        CntFP.mcntFPintF_FUNC(F終了) = True
        CntFP.mcntFPstrL_NAME(F終了) = "F1"
        CntFP.mcntFPstrB_NAME(F終了) = "終了"
        CntFP.mcntFPcolBColor(F終了) = Color.LightCoral
        CntFP.mcntFPcolFColor(F終了) = Color.Black

        CntFP.mcntFPintF_FUNC(F中止) = False
        CntFP.mcntFPstrL_NAME(F中止) = "F3"
        CntFP.mcntFPstrB_NAME(F中止) = "中止"
        CntFP.mcntFPcolBColor(F中止) = Color.LightPink
        CntFP.mcntFPcolFColor(F中止) = Color.Red

        ' F5 is captioned as display; its handler opens the print form with print type 1.
        CntFP.mcntFPintF_FUNC(F印刷) = True
        CntFP.mcntFPstrL_NAME(F印刷) = "F5"
        CntFP.mcntFPstrB_NAME(F印刷) = "表示"
        CntFP.mcntFPcolBColor(F印刷) = Color.LightGray
        CntFP.mcntFPcolFColor(F印刷) = Color.Black

        'F6：即印刷
        CntFP.mcntFPintF_FUNC(F即印刷) = True
        CntFP.mcntFPstrL_NAME(F即印刷) = "F6"
        CntFP.mcntFPstrB_NAME(F即印刷) = "即印字"
        CntFP.mcntFPcolBColor(F即印刷) = Color.LightGray
        CntFP.mcntFPcolFColor(F即印刷) = Color.Black

        CntFP.mcntFPintF_FUNC(FＰＤＦ) = True 'F7
        CntFP.mcntFPstrL_NAME(FＰＤＦ) = "F7"
        CntFP.mcntFPstrB_NAME(FＰＤＦ) = "ＰＤＦ"
        CntFP.mcntFPcolBColor(FＰＤＦ) = Color.LightGray
        CntFP.mcntFPcolFColor(FＰＤＦ) = Color.Black

        CntFP.mcntFPintF_FUNC(FＣＳＶ) = True 'F8
        CntFP.mcntFPstrL_NAME(FＣＳＶ) = "F8"
        CntFP.mcntFPstrB_NAME(FＣＳＶ) = "ＣＳＶ"
        CntFP.mcntFPcolBColor(FＣＳＶ) = Color.LightGray
        CntFP.mcntFPcolFColor(FＣＳＶ) = Color.Black

        CntFP.mcntFPintF_FUNC(F検索) = True
        CntFP.mcntFPstrL_NAME(F検索) = "F11"
        CntFP.mcntFPstrB_NAME(F検索) = "検索"
        CntFP.mcntFPcolBColor(F検索) = Color.LightGray
        CntFP.mcntFPcolFColor(F検索) = Color.Black

        CntFP.mcntFPintF_FUNC(F選択) = False
        CntFP.mcntFPstrL_NAME(F選択) = "F12"
        CntFP.mcntFPstrB_NAME(F選択) = "選択"
        CntFP.mcntFPcolBColor(F選択) = Color.WhiteSmoke
        CntFP.mcntFPcolFColor(F選択) = Color.DarkGreen

        ' Captures the initial enabled flags into Fkey, which later state changes edit and
        ' subFkey_Function pushes back into the panel.
        For i = 1 To 24
            Fkey(i) = CntFP.mcntFPintF_FUNC(i)
        Next i

        ' Same redraw argument as subFkey_Function uses.
        Call CntFP.cntsubFP_Disp(1) 'false  検索

        'DataGridView の初期状態設定
        Call subNewSQL_Set(mintInMaster)

        'DataGridView の初期状態設定
        blnDataGrid_set = False

        ' The first query runs without a search-text filter, using only the company and the two
        ' ranges.
        If fcGet_Exec() Then
            Call subChangeState(1)
            ' Rows(0) exists here because fcGet_Exec returns True only when the result has at
            ' least one row.
            dgvBody.Select()
            dgvBody.Rows(0).Cells(0).Selected = True
        Else
            ' With no data, focus goes to the search box so the operator can narrow the search.
            NnsTxtSearch.Focus()
        End If

    End Sub

    '****************************************************************************************************************************************************
    'ファンクションキー表示有効・無効設定
    '****************************************************************************************************************************************************
    Private Sub subFkey_Function()

        ' Copies all 24 enabled flags from Fkey into the panel and redraws it; callers edit Fkey
        ' first and then call this.
        Dim i As Integer                                    ' FOR用

        'フォームのファンクションキー設定
        For i = 1 To 24
            CntFP.mcntFPintF_FUNC(i) = Fkey(i)
        Next i
        'ファンクションキー表示
        Call CntFP.cntsubFP_Disp(1) 'false  検索

    End Sub

    '****************************************************************************************************************************************************
    'KeyDownでFunctionキーの処理 commandbutton
    '****************************************************************************************************************************************************
    Private Sub mfrm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        'プロジェクトプロパティのアプリケーションのシャットダウンモード：フォームを閉じることに設定すると、
        '先にこちらが動き先にFunctionキーが動かないため
        If e.KeyCode >= System.Windows.Forms.Keys.F1 And e.KeyCode <= System.Windows.Forms.Keys.F24 Then
            ' Keys.F1 is 112, so subtracting 111 gives the key number: F1 becomes 1, F5 becomes 5,
            ' F12 becomes 12, matching the constants above.
            Call Me.CntFP.cntFkey_Down_Chk(e.KeyCode - 111)
        End If

    End Sub

    '****************************************************************************************************************************************************
    'CntFkeyPanel86クリック処理
    '****************************************************************************************************************************************************
    Private Sub CntFP_cntFkey_Down(ByVal KeyCode As Integer) Handles CntFP.cntFkey_Down

        ' Runs for every function key the panel reports, whether it came from the keyboard or a
        ' click; the panel is published in gcntFP and its progress bar reset before the key is
        ' dispatched.
        gcntFP = CntFP
        CntFP.mcntFPintPbar(1) = 0
        CntFP.cntsubFP_Disp(6)

        ' Keys not listed below fall through with no action.
        If KeyCode = F終了 Then     '終了 F01
            '終了ボタンが押下したら、現在のインスタンスを削除する。
            mblnOutFlag = False
            ' mblnOutFlag is cleared first so a caller reading it after Close sees that nothing
            ' was selected.
            Me.Close()
        ElseIf KeyCode = F中止 Then 'F03
            Call subProc_Cancel()
        ElseIf KeyCode = F印刷 Then 'F05

            ' mdecRec_Cnt is the row count of the last query, so printing is refused when the last
            ' search found nothing.
            If mdecRec_Cnt > 0 Then
                ' The print form reads gintPrintType: 1 for F5, 2 for F6, 3 for F7.
                gintPrintType = 1
                My.Forms.mFrmRptPrint.ShowDialog()
                ' Setting the default instance to Nothing discards it, so the next print key
                ' builds a fresh print form.
                My.Forms.mFrmRptPrint = Nothing
            Else
                ' 対象データは見つかりませんでした
                MsgBox("対象データは見つかりませんでした")
            End If

        ElseIf KeyCode = F即印刷 Then ' F06

            If mdecRec_Cnt > 0 Then
                gintPrintType = 2
                My.Forms.mFrmRptPrint.ShowDialog()
                My.Forms.mFrmRptPrint = Nothing
            Else
                ' 対象データは見つかりませんでした
                MsgBox("対象データは見つかりませんでした")
            End If

        ElseIf KeyCode = FＰＤＦ Then ' F07 ＰＤＦ
            ' ＰＤＦデータ出力

            'プレビュー用処理
            If mdecRec_Cnt > 0 Then
                ' The print form is opened only when subPDFFile_Out returns status 0, meaning a
                ' file name was accepted; cancel or error has already shown its message.
                If subPDFFile_Out() = 0 Then
                    gintPrintType = 3
                    My.Forms.mFrmRptPrint.ShowDialog()
                    My.Forms.mFrmRptPrint = Nothing
                Else

                End If
            Else
                ' 対象データは見つかりませんでした
                MsgBox("対象データは見つかりませんでした")
            End If

        ElseIf KeyCode = FＣＳＶ Then 'F08
            ' ＣＳＶ出力

            If mdecRec_Cnt > 0 Then
                ' The row-count check also guards CSV output, since the writer walks gDBTable.
                Call subＣＳＶ書出処理()
            Else
                MsgBox("対象データは見つかりませんでした")
            End If

        ElseIf KeyCode = F検索 Then 'F11

            ' F11 does the same as the search button.
            Call subSearch_Syori()

        ElseIf KeyCode = F選択 Then 'F12

            Call subOutData_Set()
            ' subOutData_Set already sets this flag, and in mode 0 it has already closed the form.
            mblnOutFlag = True

        End If
        ' KeyCode is a ByVal parameter, so this assignment stays local to the handler.
        KeyCode = 0
    End Sub

    '****************************************************************************************************************************************************
    'ファイル出力（非表示）
    '****************************************************************************************************************************************************
    Private Function subPDFFile_Out() As Integer
        ' Prepares the shared file-save settings with the PDF folder, name and filter, runs the
        ' shared save routine and returns its status, showing a message for every non-zero result.
        subPDFFile_Out = 0

        '通常ファイル出力

        ' ＣＳＶ書出設定
        gobjCommDB.mstrCSV_Write_Title = "ラベルコントロールマスターＰＤＦ書出し"
        ' The PDF path is always the configured PDF folder, not the last-used CSV folder.
        gobjCommDB.mstrCSV_Write_Path = gstrIniPDF_PATH
        gobjCommDB.mstrCSV_Write_Name = "ラベルコントロールMF(LBCNT).PDF"
        gobjCommDB.mstrCSV_Write_Filter = "PDFファイル(*.pdf)|*.PDF"
        gobjCommDB.mstrCSV_Write_Filter_Chk = ".PDF"
        ' ＣＳＶ書込み処理
        Call gobjCommDB.pfcCSV_Write_Main()
        ' ＣＳＶデータセット
        Dim iStatus As Integer = gobjCommDB.mintCSV_Write_Status
        ' ＣＳＶ書込み結果
        Select Case iStatus
            ' Status meanings follow the shared writer: 0 accepted, 1 cancelled, 2 wrong
            ' extension, anything else an error.
            Case 0                                                  ' 変換ＯＫ
                subPDFFile_Out = 0
            Case 1                                                  ' キャンセル
                MsgBox("ＰＤＦ書込み　キャンセル　されました。 ", MsgBoxStyle.OkOnly, "キャンセル")
            Case 2                                                  ' ＣＳＶではない
                MsgBox("ＰＤＦ書込み　ＰＤＦではありません。 ", MsgBoxStyle.OkOnly, "キャンセル")
            Case Else                                               ' エラー検出
                MsgBox("ＰＤＦ書込み　エラーが検出されました。 ", MsgBoxStyle.OkOnly, "キャンセル")
        End Select
        ' The status itself is returned, so the F7 handler treats only 0 as success.
        subPDFFile_Out = iStatus

    End Function

    '****************************************************************************************************************************************************
    'SQL生成　検索結果_Set
    '****************************************************************************************************************************************************
    Private Sub subNewSQL_Set(ByVal intMaster As Integer)

        ' Rebuilds the full SELECT for the given master from the enabled-item flags and the range
        ' boxes, leaving the result in mstrSQL_Main and mstrSQL; subSearch_Syori may then add a
        ' search-text fragment.
        mstrSQL = ""
        mstrSQL_Main = ""
        mstrSQL_Where = ""

        Dim i As Integer

        ' For a master other than 26 nothing is built and mstrSQL stays empty.
        Select Case intMaster
            Case 26 ' ラベルコントロールマスター
                ' Array assignment copies the reference, so mbln有効 and mblnIn有効 are the same array
                ' after this line.
                mbln有効 = mblnIn有効

                ' All six boxes must hold numeric text; CLng raises an exception on empty or
                ' non-numeric input.
                mlngCond1_From = CLng(txtCond1_From.Text)
                mlngCond1_To = CLng(txtCond1_To.Text)
                mlngCond2_From = CLng(txtCond2_From.Text)
                mlngCond2_To = CLng(txtCond2_To.Text)
                mlngCond3_From = CLng(txtCond3_From.Text)
                mlngCond3_To = CLng(txtCond3_To.Text)

                ' Item number i maps to one column, from 2 (CD) to 34 (LDATA), and NVL turns NULLs
                ' into 0 or a single space so the grid and CSV never see DBNull.
                mstrSQL_Main = mstrSQL_Main & " SELECT "
                ' Only CD's entry lacks a leading comma, so the column list reads "CD, NM, ..."
                ' when CD is enabled.
                For i = 2 To 34
                    If mbln有効(i) = True Then
                        Select Case i
                            Case 2 : mstrSQL_Main = mstrSQL_Main & "  NVL(CD,0)         AS CD "
                            Case 3 : mstrSQL_Main = mstrSQL_Main & " ,NVL(NM,' ')       AS NM "
                            Case 4 : mstrSQL_Main = mstrSQL_Main & " ,NVL(FUGO0,' ')    AS FUGO0 "
                            Case 5 : mstrSQL_Main = mstrSQL_Main & " ,NVL(FUGO1,' ')    AS FUGO1 "
                            Case 6 : mstrSQL_Main = mstrSQL_Main & " ,NVL(FUGO2,' ')    AS FUGO2 "
                            Case 7 : mstrSQL_Main = mstrSQL_Main & " ,NVL(FUGO3,' ')    AS FUGO3 "
                            Case 8 : mstrSQL_Main = mstrSQL_Main & " ,NVL(FUGO4,' ')    AS FUGO4 "
                            Case 9 : mstrSQL_Main = mstrSQL_Main & " ,NVL(FUGO5,' ')    AS FUGO5 "
                            Case 10 : mstrSQL_Main = mstrSQL_Main & " ,NVL(FUGO6,' ')    AS FUGO6 "
                            Case 11 : mstrSQL_Main = mstrSQL_Main & " ,NVL(FUGO7,' ')    AS FUGO7 "
                            Case 12 : mstrSQL_Main = mstrSQL_Main & " ,NVL(FUGO8,' ')    AS FUGO8 "
                            Case 13 : mstrSQL_Main = mstrSQL_Main & " ,NVL(FUGO9,' ')    AS FUGO9 "
                            Case 14 : mstrSQL_Main = mstrSQL_Main & " ,NVL(LFLG1,0)      AS LFLG1 "
                            Case 15 : mstrSQL_Main = mstrSQL_Main & " ,NVL(LFLG2,0)      AS LFLG2 "
                            Case 16 : mstrSQL_Main = mstrSQL_Main & " ,NVL(LFLG3,0)      AS LFLG3 "
                            Case 17 : mstrSQL_Main = mstrSQL_Main & " ,NVL(LSIZE,0)      AS LSIZE "
                            Case 18 : mstrSQL_Main = mstrSQL_Main & " ,NVL(LKIJYUN,0)    AS LKIJYUN "
                            Case 19 : mstrSQL_Main = mstrSQL_Main & " ,NVL(LSYU1,0)      AS LSYU1 "
                            Case 20 : mstrSQL_Main = mstrSQL_Main & " ,NVL(LSYU2,0)      AS LSYU2 "
                            Case 21 : mstrSQL_Main = mstrSQL_Main & " ,NVL(LSYU3,0)      AS LSYU3 "
                            Case 22 : mstrSQL_Main = mstrSQL_Main & " ,NVL(LCAT,0)       AS LCAT "
                            Case 23 : mstrSQL_Main = mstrSQL_Main & " ,NVL(LFILDNO,0)    AS LFILDNO "
                            Case 24 : mstrSQL_Main = mstrSQL_Main & " ,NVL(LMOJI,0)      AS LMOJI "
                            Case 25 : mstrSQL_Main = mstrSQL_Main & " ,NVL(LTATE,0)      AS LTATE "
                            Case 26 : mstrSQL_Main = mstrSQL_Main & " ,NVL(LYOKO,0)      AS LYOKO "
                            Case 27 : mstrSQL_Main = mstrSQL_Main & " ,NVL(LKAITEN,0)    AS LKAITEN "
                            Case 28 : mstrSQL_Main = mstrSQL_Main & " ,NVL(LMOJIKAN,0)   AS LMOJIKAN "
                            Case 29 : mstrSQL_Main = mstrSQL_Main & " ,NVL(LTATEBAI,0)   AS LTATEBAI "
                            Case 30 : mstrSQL_Main = mstrSQL_Main & " ,NVL(LYOKOBAI,0)   AS LYOKOBAI "
                            Case 31 : mstrSQL_Main = mstrSQL_Main & " ,NVL(LBAR,0)       AS LBAR "
                            Case 32 : mstrSQL_Main = mstrSQL_Main & " ,NVL(LCHECK,0)     AS LCHECK "
                            Case 33 : mstrSQL_Main = mstrSQL_Main & " ,NVL(LDATNO,0)     AS LDATNO "
                            Case 34 : mstrSQL_Main = mstrSQL_Main & " ,NVL(LDATA,' ')    AS LDATA "

                        End Select
                    End If
                Next

                ' Example with company 1 and ranges 0–9999 and 0–9999: FROM LBCNT WHERE KAISYA = 1
                ' AND CD BETWEEN 0 AND 9999 AND LFILDNO BETWEEN 0 AND 9999.
                mstrSQL_Main = mstrSQL_Main & " FROM LBCNT"

                mstrSQL_Main = mstrSQL_Main & " WHERE KAISYA  = " & mintInKaisya
                mstrSQL_Main = mstrSQL_Main & "   AND CD      BETWEEN  " & mlngCond1_From & " AND " & mlngCond1_To
                ' The condition 3 values are parsed above but take no part in this WHERE clause.
                mstrSQL_Main = mstrSQL_Main & "   AND LFILDNO BETWEEN  " & mlngCond2_From & " AND " & mlngCond2_To

                ' ORDER BY 1 sorts by the first selected column, which is CD when item 2 is
                ' enabled.
                mstrSQL_Order = " ORDER BY 1 "
                mstrSQL = mstrSQL_Main & mstrSQL_Order
        End Select

    End Sub

    '****************************************************************************************************************************************************
    '検索ボタン処理
    '****************************************************************************************************************************************************
    Private Sub cmdSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSearch.Click

        ' The button and F11 share subSearch_Syori.
        Call subSearch_Syori()

    End Sub

    '****************************************************************************************************************************************************
    '検索処理 サブルーチン
    '****************************************************************************************************************************************************
    Private Sub subSearch_Syori()
        ' 有効項目
        mbln有効 = mblnIn有効

        ' Rebuilds the SQL from scratch on every search, so range edits made since the last search
        ' take effect.
        mstrSQL = ""
        mstrSQL_Where = ""

        ' SQL文の生成
        Call subNewSQL_Set(mintInMaster)

        ' 検索文字が未入力の時の処理
        If NnsTxtSearch.Text.Length = 0 Then
            ' With an empty search box the statement is the base SELECT and its ordering only.
            mstrSQL = mstrSQL_Main & mstrSQL_Order
        Else
            ' 検索文字に対する処理
            Call subEdit_Selection()
            ' The fragment from subEdit_Selection starts with AND, so it extends the WHERE clause
            ' before ORDER BY.
            mstrSQL = mstrSQL_Main & " " & mstrSQL_Where & mstrSQL_Order
        End If

        ' On failure or no rows the grid keeps its previous state; fcGet_Exec has already shown
        ' the message.
        If fcGet_Exec() Then
            Call subChangeState(1)
            dgvBody.Select()
            ' Selects the top-left cell so keyboard selection with Enter starts on the first row.
            dgvBody.Rows(0).Cells(0).Selected = True
        End If

    End Sub

    '****************************************************************************************************************************************************
    '終了ボタン処理
    '****************************************************************************************************************************************************
    Private Sub cmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        '中止ボタンが押下したら、現在のインスタンスを削除する。
        mblnOutFlag = False
        ' Clears the output flag before closing so the caller sees no selection, as F1 does.
        Me.Close()

    End Sub

    '****************************************************************************************************************************************************
    '中止ボタン処理
    '****************************************************************************************************************************************************
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        'Button押下したら、コントロールの内容とortbClick_Okの状態をモードに対する初期状態に設定する。
        Call subProc_Cancel()

    End Sub

    '****************************************************************************************************************************************************
    'テキストボックスの検証　Validated
    '****************************************************************************************************************************************************
    Private Sub NnsTxtSearch_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles NnsTxtSearch.Validated

        '「0」のデータが入力されてもクリアする
        If 0 < NnsTxtSearch.Text.Trim.Length AndAlso _
           NnsTxtSearch.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.NUMERIC_ONLY AndAlso _
           0 >= CInt(NnsTxtSearch.Text.TrimEnd) Then
            ' In numeric-only mode a value of 0 or less is treated as no input, so "0" or "-5" is
            ' cleared and the next search runs unfiltered.
            NnsTxtSearch.Text = ""
        End If
    End Sub

    '****************************************************************************************************************************************************
    'ラジオボタンの状態が変わったときの処理：rdbCode
    '****************************************************************************************************************************************************
    Private Sub rdbCd_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbCd.CheckedChanged
        '検索方法（コードor名称）が変わった時の処理
        Call pnlCd_Kana_Ctrl()
        ' Both radio handlers run the same reset, so switching mode always clears the search text
        ' and refocuses it.
        NnsTxtSearch.Focus()
    End Sub

    '****************************************************************************************************************************************************
    'ラジオボタンの状態が変わったときの処理：rdbNm
    '****************************************************************************************************************************************************
    Private Sub rdbNm_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbNm.CheckedChanged
        '検索方法（コードor名称）が変わった時の処理
        Call pnlCd_Kana_Ctrl()
        ' Fires for the radio that is being unchecked as well, so the reset can run twice on one
        ' switch with the same result.
        NnsTxtSearch.Focus()

    End Sub

    '****************************************************************************************************************************************************
    '検索方法（コードor名称）を選択するラジオボタンの初期化
    '****************************************************************************************************************************************************
    Private Sub pnlCd_Kana_Ctrl()

        ' Code mode clears the text, disables the IME, allows digits only up to 2 characters and
        ' selects partial match; name mode allows any text up to 20 characters or 20 bytes with
        ' hiragana input and selects front match.
        If rdbCd.Checked = True Then
            ' Code search therefore defaults to partial match, so typing 2 also finds 12 and 20 to
            ' 29.
            rdbFront.Checked = False        'ラベルの前方一致を未選択
            rdbPart.Visible = True          '一致不一致ラベルの表示をする
            rdbPart.Checked = True          'ラベルの一致を選択

            NnsTxtSearch.Text = ""          '入力文字列のクリア
            NnsTxtSearch.ImeMode = ImeMode.Disable      '入力モード「無効」
            NnsTxtSearch.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.NUMERIC_ONLY

            Select Case mintInMaster

                Case 26 ' ラベルコントロールマスター
                    ' Two digits is the input limit for a label code search.
                    NnsTxtSearch.MaxLength = 2
                    ' Both branches reset this to 0; subEdit_Selection sets the real mode just
                    ' before building the filter.
                    mintSearchMode = 0

            End Select

        Else
            rdbFront.Checked = True         'ラベルの前方一致を選択
            rdbPart.Checked = False         'ラベルの一致を未選択
            rdbPart.Visible = True          '一致不一致ラベルの表示をする

            NnsTxtSearch.Text = ""          '入力文字列のクリア
            ' Hiragana input mode is set because names are searched by their stored text.
            NnsTxtSearch.ImeMode = ImeMode.Hiragana      '入力モード　ひらがな
            NnsTxtSearch.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.ALL

            Select Case mintInMaster

                Case 26 ' ラベルコントロールマスター
                    NnsTxtSearch.NnsFormat = ""
                    NnsTxtSearch.MaxLength = 20
                    ' The byte limit on top of the character limit caps double-byte input at 20
                    ' bytes, for example 10 full-width characters.
                    NnsTxtSearch.NnsMaxByte = 20
                    mintSearchMode = 0

            End Select

        End If

    End Sub

    '****************************************************************************************************************************************************
    'ボタン、テキストなどの状態　サブルーチン
    '****************************************************************************************************************************************************
    Private Sub subChangeState(ByVal mode As Integer)

        ' Mode 0 is the initial or reset state; mode 1 is after a successful search. F5 to F8 then
        ' follow mbln有効(0) in both modes, and the panel is redrawn at the end.
        If mode = 0 Then
            ' Hiding the grid and disabling F3 and F12 means nothing can be cancelled or selected
            ' without a result.
            dgvBody.Visible = False
            Fkey(F中止) = False
            Fkey(F選択) = False
            ' Checking rdbCd fires its CheckedChanged handler when the value changes, which clears
            ' the text and selects partial match.
            rdbCd.Checked = True
            ' Runs after that handler, so the reset state ends up with front match selected.
            rdbFront.Checked = True
            NnsTxtSearch.Text = ""
            NnsTxtSearch.Focus()
        Else
            ' F12 is enabled only for picker mode 0; in list mode a selection still fills the
            ' outputs through double-click or Enter.
            dgvBody.Visible = True
            Fkey(F中止) = True
            If mintInMode = 0 Then
                Fkey(F選択) = True
            End If
        End If

        ' 処理モードにより、表示を制御（ 0：データ検索・更新処理　1：一覧表示のみ ）
        If mbln有効(0) = False Then
            'フォームのファンクションキー及びボタンの設定
            Fkey(F印刷) = True          'F5は表示
            ' With the default all-False index 0 the output keys stay available; a caller can turn
            ' all four off by setting mblnIn有効(0) to True.
            Fkey(F即印刷) = True          'F6は即印刷
            Fkey(FＰＤＦ) = True          'F7はPDF
            Fkey(FＣＳＶ) = True          'F8はCSV

        Else
            Fkey(F印刷) = False         'F5
            Fkey(F即印刷) = False         'F6
            Fkey(FＰＤＦ) = False         'F7
            Fkey(FＣＳＶ) = False         'F8
        End If

        'ファンクションキー表示有効無効
        Call subFkey_Function()

    End Sub

    '****************************************************************************************************************************************************
    '条件クリアボタン処理　または、検索クリアボタン処理
    '****************************************************************************************************************************************************
    Private Sub subProc_Cancel()

        ' 明細部を非表示にする
        dgvBody.Visible = False

        ' 初期表示状態へコントロールをセット
        NnsTxtSearch.Text = ""
        ' Only the search text and F12 are reset here; F3 stays enabled, and the grid's data stays
        ' bound in gDBTable.
        Fkey(F選択) = False

        ' 初期表示状態を指定するコントロールもクリア

        ' 検索キーのデフォルト（開始）
        txtCond1_From.Text = "0"
        ' 検索キーのデフォルト（終了）
        txtCond1_To.Text = "999999999999"      ' 一旦12桁ぐらいにしておく

        ' These reset values differ from the startup ones: condition 1 becomes 0 to 999999999999
        ' and conditions 2 and 3 become 0 to 9999, so the next search no longer limits LFILDNO to
        ' 0.
        txtCond2_From.Text = "0"
        txtCond2_To.Text = "9999"

        txtCond3_From.Text = "0"
        txtCond3_To.Text = "9999"

        '検索文字にフォーカスを持っていく
        NnsTxtSearch.Focus()

        'ファンクションキー作りなおし
        Call subFkey_Function()

        'プログレスバー表示初期化
        CntFP.mcntFPintPbar(0) = 0
        ' The progress total is set to 0 and redrawn with argument 6, the same redraw the key
        ' dispatcher and CSV writer use for the bar.
        CntFP.cntsubFP_Disp(6)

        'エラーメッセージ内容抹消
        CntFP.mcntFPstrMsg = ""
        ' Argument 5 redraws the message area, here with an empty message.
        CntFP.cntsubFP_Disp(5)

    End Sub

    '****************************************************************************************************************************************************
    '検索文字編集処理
    '****************************************************************************************************************************************************
    Private Sub subEdit_Selection()
        ' Turns the search box text into one extra AND condition in mstrSQL_Where, choosing the
        ' column from the code/name radio and the wildcard pattern from the front/partial radio.
        mintSearchMode = 0
        mstrSearch1 = ""                                                ' 検索文字１
        mstrSearch2 = ""                                                ' 検索文字２

        ' Only one of the two keys receives the text; the other stays empty and only gets
        ' wildcards attached.
        If rdbCd.Checked = True Then
            mintSearchMode = 1                                          ' 検索モード
            ' Doubling single quotes keeps the text inside the SQL literal: O'NE becomes O''NE.
            mstrSearch1 = NnsTxtSearch.Text.Trim.Replace("'", "''")
        Else
            mintSearchMode = 2                                          ' 検索モード
            mstrSearch2 = NnsTxtSearch.Text.Trim.Replace("'", "''")
        End If

        ' Front match appends %; partial match wraps the text in %, so "AB" gives AB% or %AB%.
        If rdbFront.Checked = True Then                                 '前方一致
            mstrSearch1 = mstrSearch1 & "%"
            mstrSearch2 = mstrSearch2 & "%"
        Else                                                            '部分一致
            mstrSearch1 = "%" & mstrSearch1 & "%"
            mstrSearch2 = "%" & mstrSearch2 & "%"
        End If

        If mintSearchMode = 1 Then                                      ' コードサーチ
            Select Case mintInMaster
                Case 26 ' ラベルコントロールマスター
                    ' CD is compared as text without leading zeros. With input "12", front match
                    ' gives LIKE '12%' and matches 12, 120–129 and 1200–1299, while partial match
                    ' gives '%12%' and also matches 112. The fragment begins with AND, so it
                    ' extends the WHERE built in subNewSQL_Set.
                    mstrSQL_Where = " AND TO_CHAR(CD,'FM9999') LIKE '" & mstrSearch1 & "'   "

            End Select
        Else                                                            ' 名称サーチ
            ' Name search compares NM directly against the pattern, so a name "ABC" matches AB%
            ' and %B% alike.
            Select Case mintInMaster
                Case 26 ' ラベルコントロールマスター
                    mstrSQL_Where = " AND NM  LIKE  '" & mstrSearch2 & "' "

            End Select
        End If

    End Sub

    '****************************************************************************************************************************************************
    'データ取得処理
    '****************************************************************************************************************************************************
    Private Function fcGet_Exec() As Boolean

        ' Refresh repaints the form before the query blocks the UI thread.
        Me.Refresh()

        ' Runs mstrSQL through the LBCNT helper on the shared connection and returns True only
        ' when it succeeded and found rows; the result is kept in gDBTable for the grid, the print
        ' form and the CSV writer.
        If gobjLbcnt.fncSQL_DataTable_EXEC(mstrSQL) = True Then

            ' The helper's table becomes the shared table that every later output reads.
            gDBTable = gobjLbcnt.mDBTable

            ''データセット生成

            dgvBody.Visible = False
            ' Only Fkey is changed here; the caller's subChangeState(1) pushes it to the panel.
            If mintInMode = 0 Then
                Fkey(F選択) = True
            End If

            ' 抽出結果を取得
            mdecRec_Cnt = gDBTable.Rows.Count

            ' mdecRec_Cnt is set before this check, so an empty result also disables printing, PDF
            ' and CSV through the 0 guard.
            If gDBTable.Rows.Count = 0 Then
                ' 該当する資料は見つかりません。
                Fkey(F選択) = False
                MsgBox("対象データは見つかりませんでした")

                NnsTxtSearch.Focus()
                Return False

            ElseIf gDBTable.Rows.Count >= 1000 Then
                ' 1000 rows or more asks for confirmation; for 1234 rows the message shows
                ' "0001234".
                If MsgBoxResult.Yes <> MsgBox("対象データが多すぎます。" & vbCrLf & vbCrLf & _
                                              "抽出データ数は  : " & Format(gDBTable.Rows.Count, "0000000") & vbCrLf & _
                                              "１０００行を超えました。 絞込みを適切に行ってください。" & vbCrLf & vbCrLf & _
                                              "このまま表示しますか？？  ", MsgBoxStyle.YesNo, "！！警告！！") Then

                    Call subProc_Cancel()
                    ' Exit Function returns the default False, so callers skip selecting Rows(0).
                    Exit Function
                End If
            End If

            ' 登録モードの時にはグリッドビューの再セットを行う
            If blnDataGrid_set = False Then
                ' Columns are built only once per form life; later searches bind new data to the
                ' same columns.
                Select Case mintInMaster
                    Case 26 ' ラベルコントロールマスター
                        Call subDataGrid_Set_26()
                End Select
            End If

            ' rowの数が少ない場合はグリッドのサイズを少し小さくする。その分、カラムのwidth設定を小さく変更できる！
            If mdecRec_Cnt <= 10 Then
                ' Ten rows or fewer get the narrower width, 760 against 780.
                dgvBody.Width = 760
            Else
                dgvBody.Width = 780
            End If

            ' Binding comes after the columns exist, so each DataPropertyName finds its field in
            ' gDBTable.
            dgvBody.DataSource = gDBTable
            dgvBody.Focus()
            ' True is reached only with at least one row, which callers rely on when selecting
            ' Rows(0).
            Return True

        Else
            Return False                        ' SQL文エラー
        End If
    End Function

    '****************************************************************************************************************************************************
    ''ラベルコントロールマスター用のグリッドビュー設定
    '****************************************************************************************************************************************************
    Private Sub subDataGrid_Set_26()

        ' ic is the next grid position; rc walks item numbers 2 to 34 in the same order as the
        ' SELECT list, so grid column order matches query column order.
        Dim ic As Integer
        Dim rc As Integer

        Dim dtCol_Text As New DataGridViewTextBoxColumn


        ' Removes from the last index down so each RemoveAt leaves the remaining indexes valid.
        For rc = dgvBody.Columns.Count - 1 To 0 Step -1
            dgvBody.Columns.RemoveAt(rc)
        Next rc

        ' Each enabled item gets a fresh column object, inserted at ic and then released so the
        ' next iteration cannot reuse it.
        ic = 0
        dtCol_Text = Nothing

        For rc = 2 To 34
            If mbln有効(rc) = True Then
                Select Case rc

                    ' CD must be enabled for subOutData_Set, which reads the code from cell 0 and
                    ' the name from cell 1.
                    Case 2 ' ラベルコード
                        dtCol_Text = New DataGridViewTextBoxColumn
                        dtCol_Text.Name = "CD"
                        dtCol_Text.DataPropertyName = "CD"
                        dtCol_Text.SortMode = DataGridViewColumnSortMode.Automatic
                        dtCol_Text.Width = 60
                        ' Format "00" pads the code to two digits, so code 5 shows as 05.
                        dtCol_Text.DefaultCellStyle.Format = "00"
                        dtCol_Text.HeaderText = "ラベルコード*"
                        dtCol_Text.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                    Case 3 ' ラベル名
                        dtCol_Text = New DataGridViewTextBoxColumn
                        dtCol_Text.Name = "NM"
                        dtCol_Text.DataPropertyName = "NM"
                        dtCol_Text.SortMode = DataGridViewColumnSortMode.Automatic
                        dtCol_Text.Width = 130
                        dtCol_Text.HeaderText = "ラベル名*"
                        dtCol_Text.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                    Case 4 ' 符号0
                        dtCol_Text = New DataGridViewTextBoxColumn
                        dtCol_Text.Name = "FUGO0"
                        dtCol_Text.DataPropertyName = "FUGO0"
                        dtCol_Text.SortMode = DataGridViewColumnSortMode.NotSortable
                        dtCol_Text.Width = 60
                        dtCol_Text.DefaultCellStyle.Format = "0"
                        dtCol_Text.HeaderText = "符号0"
                        dtCol_Text.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                    Case 5 ' 符号1
                        dtCol_Text = New DataGridViewTextBoxColumn
                        dtCol_Text.Name = "FUGO1"
                        dtCol_Text.DataPropertyName = "FUGO1"
                        dtCol_Text.SortMode = DataGridViewColumnSortMode.NotSortable
                        dtCol_Text.Width = 60
                        dtCol_Text.DefaultCellStyle.Format = "0"
                        dtCol_Text.HeaderText = "符号1"
                        dtCol_Text.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                    Case 6 ' 符号2
                        dtCol_Text = New DataGridViewTextBoxColumn
                        dtCol_Text.Name = "FUGO2"
                        dtCol_Text.DataPropertyName = "FUGO2"
                        dtCol_Text.SortMode = DataGridViewColumnSortMode.NotSortable
                        dtCol_Text.Width = 60
                        dtCol_Text.DefaultCellStyle.Format = "0"
                        dtCol_Text.HeaderText = "符号2"
                        dtCol_Text.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                    Case 7 ' 符号3
                        dtCol_Text = New DataGridViewTextBoxColumn
                        dtCol_Text.Name = "FUGO3"
                        dtCol_Text.DataPropertyName = "FUGO3"
                        dtCol_Text.SortMode = DataGridViewColumnSortMode.NotSortable
                        dtCol_Text.Width = 60
                        dtCol_Text.DefaultCellStyle.Format = "0"
                        dtCol_Text.HeaderText = "符号3"
                        dtCol_Text.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                    Case 8 ' 符号4
                        dtCol_Text = New DataGridViewTextBoxColumn
                        dtCol_Text.Name = "FUGO4"
                        dtCol_Text.DataPropertyName = "FUGO4"
                        dtCol_Text.SortMode = DataGridViewColumnSortMode.NotSortable
                        dtCol_Text.Width = 60
                        dtCol_Text.DefaultCellStyle.Format = "0"
                        dtCol_Text.HeaderText = "符号4"
                        dtCol_Text.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                    Case 9 ' 符号5
                        dtCol_Text = New DataGridViewTextBoxColumn
                        dtCol_Text.Name = "FUGO5"
                        dtCol_Text.DataPropertyName = "FUGO5"
                        dtCol_Text.SortMode = DataGridViewColumnSortMode.NotSortable
                        dtCol_Text.Width = 60
                        dtCol_Text.DefaultCellStyle.Format = "0"
                        dtCol_Text.HeaderText = "符号5"
                        dtCol_Text.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                    Case 10 ' 符号6
                        dtCol_Text = New DataGridViewTextBoxColumn
                        dtCol_Text.Name = "FUGO6"
                        dtCol_Text.DataPropertyName = "FUGO6"
                        dtCol_Text.SortMode = DataGridViewColumnSortMode.NotSortable
                        dtCol_Text.Width = 60
                        dtCol_Text.DefaultCellStyle.Format = "0"
                        dtCol_Text.HeaderText = "符号6"
                        dtCol_Text.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                    Case 11 ' 符号7
                        dtCol_Text = New DataGridViewTextBoxColumn
                        dtCol_Text.Name = "FUGO7"
                        dtCol_Text.DataPropertyName = "FUGO7"
                        dtCol_Text.SortMode = DataGridViewColumnSortMode.NotSortable
                        dtCol_Text.Width = 60
                        dtCol_Text.DefaultCellStyle.Format = "0"
                        dtCol_Text.HeaderText = "符号7"
                        dtCol_Text.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                    Case 12 ' 符号8
                        dtCol_Text = New DataGridViewTextBoxColumn
                        dtCol_Text.Name = "FUGO8"
                        dtCol_Text.DataPropertyName = "FUGO8"
                        dtCol_Text.SortMode = DataGridViewColumnSortMode.NotSortable
                        dtCol_Text.Width = 60
                        dtCol_Text.DefaultCellStyle.Format = "0"
                        dtCol_Text.HeaderText = "符号8"
                        dtCol_Text.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                    Case 13 ' 符号9
                        dtCol_Text = New DataGridViewTextBoxColumn
                        dtCol_Text.Name = "FUGO9"
                        dtCol_Text.DataPropertyName = "FUGO9"
                        dtCol_Text.SortMode = DataGridViewColumnSortMode.NotSortable
                        dtCol_Text.Width = 60
                        dtCol_Text.DefaultCellStyle.Format = "0"
                        dtCol_Text.HeaderText = "符号9"
                        dtCol_Text.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                    Case 14 ' フラグ1
                        dtCol_Text = New DataGridViewTextBoxColumn
                        dtCol_Text.Name = "LFLG1"
                        dtCol_Text.DataPropertyName = "LFLG1"
                        dtCol_Text.SortMode = DataGridViewColumnSortMode.NotSortable
                        dtCol_Text.Width = 60
                        dtCol_Text.DefaultCellStyle.Format = "00"
                        dtCol_Text.HeaderText = "フラグ1"
                        dtCol_Text.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                    Case 15 ' フラグ2
                        dtCol_Text = New DataGridViewTextBoxColumn
                        dtCol_Text.Name = "LFLG2"
                        dtCol_Text.DataPropertyName = "LFLG2"
                        dtCol_Text.SortMode = DataGridViewColumnSortMode.NotSortable
                        dtCol_Text.Width = 60
                        dtCol_Text.DefaultCellStyle.Format = "00"
                        dtCol_Text.HeaderText = "フラグ2"
                        dtCol_Text.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                    Case 16 ' フラグ3
                        dtCol_Text = New DataGridViewTextBoxColumn
                        dtCol_Text.Name = "LFLG3"
                        dtCol_Text.DataPropertyName = "LFLG3"
                        dtCol_Text.SortMode = DataGridViewColumnSortMode.NotSortable
                        dtCol_Text.Width = 60
                        dtCol_Text.DefaultCellStyle.Format = "00"
                        dtCol_Text.HeaderText = "フラグ3"
                        dtCol_Text.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                    Case 17 ' ラベルサイズ
                        dtCol_Text = New DataGridViewTextBoxColumn
                        dtCol_Text.Name = "LSIZE"
                        dtCol_Text.DataPropertyName = "LSIZE"
                        dtCol_Text.SortMode = DataGridViewColumnSortMode.NotSortable
                        dtCol_Text.Width = 60
                        dtCol_Text.DefaultCellStyle.Format = "000"
                        dtCol_Text.HeaderText = "ラベルサイズ"
                        dtCol_Text.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                    Case 18 ' 基準位置
                        dtCol_Text = New DataGridViewTextBoxColumn
                        dtCol_Text.Name = "LKIJYUN"
                        dtCol_Text.DataPropertyName = "LKIJYUN"
                        dtCol_Text.SortMode = DataGridViewColumnSortMode.NotSortable
                        dtCol_Text.Width = 60
                        dtCol_Text.DefaultCellStyle.Format = "0000"
                        dtCol_Text.HeaderText = "基準位置"
                        dtCol_Text.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                    Case 19 ' 用紙情報①
                        dtCol_Text = New DataGridViewTextBoxColumn
                        dtCol_Text.Name = "LSYU1"
                        dtCol_Text.DataPropertyName = "LSYU1"
                        dtCol_Text.SortMode = DataGridViewColumnSortMode.NotSortable
                        dtCol_Text.Width = 60
                        dtCol_Text.DefaultCellStyle.Format = "0"
                        dtCol_Text.HeaderText = "用紙情報①"
                        dtCol_Text.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                    Case 20 ' 用紙情報②
                        dtCol_Text = New DataGridViewTextBoxColumn
                        dtCol_Text.Name = "LSYU2"
                        dtCol_Text.DataPropertyName = "LSYU2"
                        dtCol_Text.SortMode = DataGridViewColumnSortMode.NotSortable
                        dtCol_Text.Width = 60
                        dtCol_Text.DefaultCellStyle.Format = "0"
                        dtCol_Text.HeaderText = "用紙情報②"
                        dtCol_Text.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                    Case 21 ' 用紙情報③
                        dtCol_Text = New DataGridViewTextBoxColumn
                        dtCol_Text.Name = "LSYU3"
                        dtCol_Text.DataPropertyName = "LSYU3"
                        dtCol_Text.SortMode = DataGridViewColumnSortMode.NotSortable
                        dtCol_Text.Width = 60
                        dtCol_Text.DefaultCellStyle.Format = "0"
                        dtCol_Text.HeaderText = "用紙情報③"
                        dtCol_Text.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                    Case 22 ' 排出カット
                        dtCol_Text = New DataGridViewTextBoxColumn
                        dtCol_Text.Name = "LCAT"
                        dtCol_Text.DataPropertyName = "LCAT"
                        dtCol_Text.SortMode = DataGridViewColumnSortMode.NotSortable
                        dtCol_Text.Width = 60
                        dtCol_Text.DefaultCellStyle.Format = "0"
                        dtCol_Text.HeaderText = "排出カット"
                        dtCol_Text.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                    Case 23 ' フィールド番号
                        dtCol_Text = New DataGridViewTextBoxColumn
                        dtCol_Text.Name = "LFILDNO"
                        dtCol_Text.DataPropertyName = "LFILDNO"
                        ' Like CD and NM, LFILDNO is sortable, and these three are the ones with
                        ' an asterisk in their header.
                        dtCol_Text.SortMode = DataGridViewColumnSortMode.Automatic
                        dtCol_Text.Width = 60
                        dtCol_Text.DefaultCellStyle.Format = "00"
                        dtCol_Text.HeaderText = "フィールド番号*"
                        dtCol_Text.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                    Case 24 ' 文字種
                        dtCol_Text = New DataGridViewTextBoxColumn
                        dtCol_Text.Name = "LMOJI"
                        dtCol_Text.DataPropertyName = "LMOJI"
                        dtCol_Text.SortMode = DataGridViewColumnSortMode.NotSortable
                        dtCol_Text.Width = 60
                        dtCol_Text.DefaultCellStyle.Format = "000"
                        dtCol_Text.HeaderText = "文字種"
                        dtCol_Text.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                    Case 25 ' 縦位置
                        dtCol_Text = New DataGridViewTextBoxColumn
                        dtCol_Text.Name = "LTATE"
                        dtCol_Text.DataPropertyName = "LTATE"
                        dtCol_Text.SortMode = DataGridViewColumnSortMode.NotSortable
                        dtCol_Text.Width = 60
                        dtCol_Text.DefaultCellStyle.Format = "0000"
                        dtCol_Text.HeaderText = "縦位置"
                        dtCol_Text.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                    Case 26 ' 横位置
                        dtCol_Text = New DataGridViewTextBoxColumn
                        dtCol_Text.Name = "LYOKO"
                        dtCol_Text.DataPropertyName = "LYOKO"
                        dtCol_Text.SortMode = DataGridViewColumnSortMode.NotSortable
                        dtCol_Text.Width = 60
                        dtCol_Text.DefaultCellStyle.Format = "000"
                        dtCol_Text.HeaderText = "横位置"
                        dtCol_Text.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                    Case 27 ' 回転
                        dtCol_Text = New DataGridViewTextBoxColumn
                        dtCol_Text.Name = "LKAITEN"
                        dtCol_Text.DataPropertyName = "LKAITEN"
                        dtCol_Text.SortMode = DataGridViewColumnSortMode.NotSortable
                        dtCol_Text.Width = 60
                        dtCol_Text.DefaultCellStyle.Format = "0"
                        dtCol_Text.HeaderText = "回転"
                        dtCol_Text.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                    Case 28 ' 文字間
                        dtCol_Text = New DataGridViewTextBoxColumn
                        dtCol_Text.Name = "LMOJIKAN"
                        dtCol_Text.DataPropertyName = "LMOJIKAN"
                        dtCol_Text.SortMode = DataGridViewColumnSortMode.NotSortable
                        dtCol_Text.Width = 60
                        dtCol_Text.DefaultCellStyle.Format = "00"
                        dtCol_Text.HeaderText = "文字間"
                        dtCol_Text.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                    Case 29 ' 縦倍数
                        dtCol_Text = New DataGridViewTextBoxColumn
                        dtCol_Text.Name = "LTATEBAI"
                        dtCol_Text.DataPropertyName = "LTATEBAI"
                        dtCol_Text.SortMode = DataGridViewColumnSortMode.NotSortable
                        dtCol_Text.Width = 60
                        dtCol_Text.DefaultCellStyle.Format = "0"
                        dtCol_Text.HeaderText = "縦倍数"
                        dtCol_Text.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                    Case 30 ' 横倍数
                        dtCol_Text = New DataGridViewTextBoxColumn
                        dtCol_Text.Name = "LYOKOBAI"
                        dtCol_Text.DataPropertyName = "LYOKOBAI"
                        dtCol_Text.SortMode = DataGridViewColumnSortMode.NotSortable
                        dtCol_Text.Width = 60
                        dtCol_Text.DefaultCellStyle.Format = "0"
                        dtCol_Text.HeaderText = "横倍数"
                        dtCol_Text.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                    Case 31 ' バーコード高
                        dtCol_Text = New DataGridViewTextBoxColumn
                        dtCol_Text.Name = "LBAR"
                        dtCol_Text.DataPropertyName = "LBAR"
                        dtCol_Text.SortMode = DataGridViewColumnSortMode.NotSortable
                        dtCol_Text.Width = 60
                        dtCol_Text.DefaultCellStyle.Format = "000"
                        dtCol_Text.HeaderText = "バーコード高"
                        dtCol_Text.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                    Case 32 ' チェックコード
                        dtCol_Text = New DataGridViewTextBoxColumn
                        dtCol_Text.Name = "LCHECK"
                        dtCol_Text.DataPropertyName = "LCHECK"
                        dtCol_Text.SortMode = DataGridViewColumnSortMode.NotSortable
                        dtCol_Text.Width = 60
                        dtCol_Text.DefaultCellStyle.Format = "0"
                        dtCol_Text.HeaderText = "チェックコード"
                        dtCol_Text.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                    Case 33 ' データ番号
                        dtCol_Text = New DataGridViewTextBoxColumn
                        dtCol_Text.Name = "LDATNO"
                        dtCol_Text.DataPropertyName = "LDATNO"
                        dtCol_Text.SortMode = DataGridViewColumnSortMode.NotSortable
                        dtCol_Text.Width = 60
                        dtCol_Text.DefaultCellStyle.Format = "00"
                        dtCol_Text.HeaderText = "データ番号"
                        dtCol_Text.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                    Case 34 ' データ
                        dtCol_Text = New DataGridViewTextBoxColumn
                        dtCol_Text.Name = "LDATA"
                        dtCol_Text.DataPropertyName = "LDATA"
                        dtCol_Text.SortMode = DataGridViewColumnSortMode.NotSortable
                        dtCol_Text.Width = 130
                        dtCol_Text.HeaderText = "データ"
                        dtCol_Text.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                End Select

                ' Insert at ic keeps columns in item order even when some items are disabled; with
                ' items 2, 3 and 23 enabled they land at 0, 1 and 2.
                dgvBody.Columns.Insert(ic, dtCol_Text)
                dtCol_Text = Nothing
                ic = ic + 1

            End If

        Next rc

        ' Marks the columns as built so fcGet_Exec does not rebuild them on the next search.
        blnDataGrid_set = True

    End Sub


    ''' <summary>
    ''' Double-clicking any cell returns the current row's code and name.
    ''' </summary>
    Private Sub dgvbody_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvBody.CellDoubleClick

        Call subOutData_Set()

    End Sub

    ''' <summary>
    ''' Enter in the grid has the same effect as a double-click.
    ''' </summary>
    Private Sub dgvbody_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvBody.KeyDown

        ' Only Enter is handled; other keys keep their normal grid behaviour.
        If e.KeyCode = Keys.Enter Then
            Call subOutData_Set()
        End If

    End Sub

    '****************************************************************************************************************************************************
    '選択ボタン処理（戻る）
    '****************************************************************************************************************************************************
    Private Sub cmdSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Shares subOutData_Set with F12, double-click and Enter.
        Call subOutData_Set()

    End Sub

    '****************************************************************************************************************************************************
    ' 行選択（戻る処理） commandbutton
    '****************************************************************************************************************************************************
    Private Sub dgvBody_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvBody.CellContentClick

        ' Only clicks on content in the first column, the code, count as a selection.
        If e.ColumnIndex = 0 Then
            Call subOutData_Set()
        End If

    End Sub

    '****************************************************************************************************************************************************
    ' 行選択処理
    '****************************************************************************************************************************************************
    Private Sub subOutData_Set()

        ' Copies the current row's code and name into the output fields and, in picker mode 0,
        ' closes the form so the caller can read them; only master 26 is handled.
        Select Case mintInMaster

            Case 26 ' ラベルコントロールマスター
                mblnOutFlag = True
                ' Cell 0 is the code column; CInt turns the bound value, for example 5, into the
                ' Long output.
                mlngOutCD = CInt(dgvBody.CurrentRow.Cells(0).Value)
                ' Cell 1 is the name; NVL in the SELECT makes it at least a single space rather
                ' than DBNull.
                mstrOutNM = dgvBody.CurrentRow.Cells(1).Value.ToString()
                ' In list mode the form stays open and the outputs are overwritten on each later
                ' selection.
                If mintInMode = 0 Then
                    Close()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' InitializeComponent creates the designer controls, which Load, load_sub and Shown then
    ''' configure.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    '****************************************************************************************************************************************************
    ' ＣＳＶ出力
    '****************************************************************************************************************************************************
    Private Sub subＣＳＶ書出処理()

        ' ＣＳＶ書出設定
        gobjCommDB.mstrCSV_Write_Title = "ラベルコントロールマスターＣＳＶ書出し"
        ' Picks the last used folder when the settings ask for it, otherwise the configured CSV
        ' folder.
        If gintIniCSV_WRITE_Last = 1 Then
            gobjCommDB.mstrCSV_Write_Path = gstrIniCSV_WRITE_PATHLast
        Else
            gobjCommDB.mstrCSV_Write_Path = gstrIniCSV_WRITE_PATH
        End If

        ' The suggested name is fixed; the shared routine lets the user change it and reports the
        ' outcome in mintCSV_Write_Status.
        gobjCommDB.mstrCSV_Write_Name = "ラベルコントロールMF(LBCNT).csv"
        gobjCommDB.mstrCSV_Write_Filter = "CSVファイル(*.csv)|*.CSV"
        gobjCommDB.mstrCSV_Write_Filter_Chk = ".CSV"
        ' ＣＳＶ書込み処理
        Call gobjCommDB.pfcCSV_Write_Main()
        ' ＣＳＶデータセット
        Dim iStatus As Integer = gobjCommDB.mintCSV_Write_Status
        ' ＣＳＶ書込み結果
        Select Case iStatus
            ' Only status 0 writes data: title, header and every row of gDBTable, with messages
            ' before and after.
            Case 0                                                  ' 変換ＯＫ

                ' ＣＳＶ書込み中です！
                CntFP.mcntFPstrMsg = "ＣＳＶ書出し中です。"
                ' Shows the progress message before the row loop so it is visible during the
                ' write.
                CntFP.cntsubFP_Disp(5)
                ' ＣＳＶ書込み
                If fncCSV_Write_Head() Then
                    ' Rows are written only after the title and header succeeded; the folder is
                    ' remembered only when all rows succeeded, and FormClosed saves it to the
                    ' settings.
                    If fncCSV_Write_Item() Then
                        ' ＣＳＶ書込み終了しました。
                        CntFP.mcntFPstrMsg = "ＣＳＶ書出し終了しました。"
                        CntFP.cntsubFP_Disp(5)
                        ' デフォルトタイプ指定の場合、ディレクトリを記憶する
                        gstrIniCSV_WRITE_PATHLast = gobjCommDB.mstrCSV_Write_Path
                    End If
                End If
            ' Statuses 1, 2 and the rest only report; nothing is written.
            Case 1                                                  ' キャンセル
                MsgBox("ＣＳＶ書込み　キャンセル　されました。 ", MsgBoxStyle.OkOnly, "キャンセル")
            Case 2                                                  ' ＣＳＶではない
                MsgBox("ＣＳＶ書込み　ＣＳＶではありません。 ", MsgBoxStyle.OkOnly, "キャンセル")
            Case Else                                               ' エラー検出
                MsgBox("ＣＳＶ書込み　エラーが検出されました。 ", MsgBoxStyle.OkOnly, "キャンセル")
        End Select

    End Sub

    '****************************************************************************************************************************************************
    ' ＣＳＶ書出処理
    '****************************************************************************************************************************************************
    Private Function fncCSV_Write_Head() As Boolean
        ' Writes the title line and then the header line; returns True only when both writes
        ' succeeded, and shows a message when the title write fails.
        Dim strWORK As String

        '*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-
        ' ＣＳＶ項目の設定
        '*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-
        ' タイトル　行書込み
        strWORK = "ラベルコントロールマスター(LBCNT)" & vbCrLf
        ' The title line is the only write that passes False as the second argument; all header
        ' and data lines pass True.
        If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, False, strWORK) Then
            ' フォーマット行書込み
            If fncCSV_Write_Title() Then
                Return True
            Else
                Return False
            End If
        Else
            MsgBox("ＣＳＶ書込みでエラーが発生しました")
            Return False
        End If

    End Function

    '****************************************************************************************************************************************************
    'ＣＳＶ　Titleライン　設定処理
    '****************************************************************************************************************************************************
    Private Function fncCSV_Write_Title() As Boolean

        ' Builds the header from the fixed list of 33 column names, keeping only the names of
        ' enabled items 2 to 34 so the header matches the data columns.
        Dim strWORK As String
        Dim strName() As String
        Dim i As Integer

        ' フォーマット行の書込み
        strWORK = " CD,NM,FUGO0,FUGO1,FUGO2,FUGO3,FUGO4,FUGO5,FUGO6,FUGO7,FUGO8,FUGO9,LFLG1,LFLG2,LFLG3,LSIZE,LKIJYUN,LSYU1,LSYU2,LSYU3,LCAT,LFILDNO,LMOJI,LTATE,LYOKO,LKAITEN,LMOJIKAN,LTATEBAI,LYOKOBAI,LBAR,LCHECK,LDATNO,LDATA"
        ' 明細と合わせて、有効項目（2～34）の見出しだけを書き出す
        strName = strWORK.Split(","c)
        ' The fixed list is now split into strName, and strWORK is reused for the header being
        ' built.
        strWORK = ""
        ' Item i maps to strName(i - 2): item 2 is CD, item 23 is strName(21), LFILDNO.
        For i = 2 To 34
            If mbln有効(i) = True Then
                ' A comma goes before every name but the first; items 2, 3 and 23 give CD, NM and
                ' LFILDNO joined by commas, with the CD entry keeping the leading space of the
                ' fixed list.
                strWORK = strWORK & If(strWORK = "", "", ",") & strName(i - 2)
            End If
        Next i

        ' Returns the write result and shows a message on failure.
        If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, True, strWORK) Then
            Return True
        Else
            MsgBox("ＣＳＶ書込みでエラーが発生しました")
            Return False
        End If

    End Function


    '****************************************************************************************************************************************************
    'ＣＳＶ　詳細ライン設定処理
    '****************************************************************************************************************************************************
    Private Function fncCSV_Write_Item() As Boolean

        ' Writes one line per gDBTable row, taking every column in table order, which is the
        ' SELECT order and so the header order; stops on the first failed write.
        Dim i As Integer
        Dim iColcount As Integer
        Dim li As Integer
        Dim strVal As String

        ' 列数を取得
        iColcount = gDBTable.Columns.Count

        ' プログレスバー設定
        li = 0
        ' Progress total is the row count and the current position starts at 0; each row advances
        ' it by one and redraws.
        CntFP.mcntFPintPbar(0) = gDBTable.Rows.Count
        CntFP.mcntFPintPbar(1) = li

        ' The function name holds the result, so finishing the loop without a failed write returns
        ' True.
        fncCSV_Write_Item = True

        ' Walks the result of the last query, so the CSV always reflects what the grid shows.
        For Each dr As DataRow In gDBTable.Rows      ' 処理単位毎行数
            ' プログレスバー更新
            li = li + 1
            CntFP.mcntFPintPbar(1) = li
            CntFP.cntsubFP_Disp(6)

            Dim strWORK As String = ""

            ' iColcount comes from the table, so disabled items, which were never selected,
            ' produce no fields.
            For i = 0 To iColcount - 1               ' 出力項目の数

                ' Every value gets a trailing comma, so each line ends with one; a row holding
                ' only CD 5 and NM "A" is written as "5,A,".
                ' カンマ・引用符・改行を含む値は引用符で囲む（引用符は二重にする）
                strVal = dr(i).ToString
                ' A value containing a comma, a quote, CR or LF is wrapped in quotes.
                If strVal.IndexOfAny(New Char() {","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then
                    ' Inner quotes are doubled inside the wrapper: the value A"B becomes "A""B".
                    strVal = """" & strVal.Replace("""", """""") & """"
                End If
                ' Values are joined with a comma after each one, including the last.
                strWORK = strWORK & strVal & ","

            Next

            ' 書込み
            If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, True, strWORK) Then

            Else
                MsgBox("ＣＳＶ書込みでエラーが発生しました")
                ' Returns False at once, so rows after the failing one are not written and the
                ' caller skips the finishing message.
                Return False
            End If
        Next

    End Function

End Class
