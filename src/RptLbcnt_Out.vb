' Prints an unbound ActiveReports list, one detail row per record. The constructor loads the
' report layout and binds its sections and controls by position. DataInitialize then declares
' every field, copies the shared gDBTable into mDBTable with any missing columns added, fills the
' header fields and sets the progress total. The engine calls FetchData repeatedly; each call
' reads the row at mintI into the fields and advances the progress count, until mintI reaches the
' row count taken at construction. Detail_Format runs for each printed row to add a bookmark and
' alternate the shading, keeping its own counter.
Imports System.Math
Imports System.Drawing.Printing
Imports DataDynamics.ActiveReports

''' <summary>
''' Report listing one row per label code from gDBTable, with its symbols, flags and label layout
''' settings. Rows are pulled one at a time in FetchData rather than through a bound data source.
''' </summary>
Public Class RptLbcnt_Out
    Inherits DataDynamics.ActiveReports.ActiveReport

    ''' <summary>
    ''' Zero-based index of the next mDBTable row that FetchData will read. It starts at zero as an
    ''' Integer field and only FetchData advances it.
    ''' </summary>
    Private mintI As Integer
    ''' <summary>
    ''' Counts formatted detail rows, starting at 1, so Detail_Format leaves the first row unshaded
    ''' and shades the second.
    ''' </summary>
    Dim mintDetailCnt As Integer = 1

    Private mintGyo As Integer

    Private mintDataMax As Integer                      '集計データ総数

    ''' <summary>
    ''' The row count is read from gDBTable when the instance is created, before the constructor
    ''' body runs. FetchData stops at this count and the progress total uses it, so rows added to
    ''' gDBTable after construction are not printed.
    ''' </summary>
    Private mintDitailMax As Integer = gDBTable.Rows.Count

    Private mintMaxPage As Integer                      '総ページ数
    Private mbln1LinePrint As Boolean                   '改行出力判定
    Private mDBTable As DataTable                       '出力データ（無い項目を空の列で補ったもの）
    Private mintPage As Integer                         '現在ページ数


    ''' <summary>
    ''' Layout loading must come after MyBase.New, because InitializeReport fills the Sections
    ''' collection that every section and control field below is read from.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        '
        ' この呼び出しは、Visual Basicでの
        ' ユーザー定義のコンポーネントのサポートに必要です。
        '
        InitializeReport()
        mintGyo = 0
    End Sub

#Region " ActiveReports Component Designer generated code "
    ''' <summary>
    ''' WithEvents on these section fields is what lets handlers such as Detail_Format attach with a
    ''' Handles clause.
    ''' </summary>
    Private WithEvents ReportHeader As DataDynamics.ActiveReports.ReportHeader
    Public WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader
    Private WithEvents GroupHeader1 As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail
    Private WithEvents GroupKUBN As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter
    Private WithEvents ReportFooter As DataDynamics.ActiveReports.ReportFooter
    Dim LineHead As DataDynamics.ActiveReports.Line
    Dim txtHead As DataDynamics.ActiveReports.TextBox
    Dim lblDATE As DataDynamics.ActiveReports.Label
    Dim Label1 As DataDynamics.ActiveReports.Label
    Private Label3 As DataDynamics.ActiveReports.Label
    Private Label4 As DataDynamics.ActiveReports.Label
    Private txtPGMID As DataDynamics.ActiveReports.TextBox
    Private txtVer As DataDynamics.ActiveReports.TextBox
    Private txtSEQ As DataDynamics.ActiveReports.TextBox
    Private txtPage As DataDynamics.ActiveReports.TextBox
    Private txtTotalPage As DataDynamics.ActiveReports.TextBox
    Private Label5 As DataDynamics.ActiveReports.Label
    Private Label6 As DataDynamics.ActiveReports.Label
    Private Line1 As DataDynamics.ActiveReports.Line
    Private Label40 As DataDynamics.ActiveReports.Label
    Private Label41 As DataDynamics.ActiveReports.Label
    Private Label42 As DataDynamics.ActiveReports.Label
    Private Label43 As DataDynamics.ActiveReports.Label
    Private Label44 As DataDynamics.ActiveReports.Label
    Private Label45 As DataDynamics.ActiveReports.Label
    Private Label46 As DataDynamics.ActiveReports.Label
    Private Label47 As DataDynamics.ActiveReports.Label
    Private Label48 As DataDynamics.ActiveReports.Label
    Private Label49 As DataDynamics.ActiveReports.Label
    Private Label50 As DataDynamics.ActiveReports.Label
    Private Label51 As DataDynamics.ActiveReports.Label
    Private Label52 As DataDynamics.ActiveReports.Label
    Private Label53 As DataDynamics.ActiveReports.Label
    Private Label54 As DataDynamics.ActiveReports.Label
    Private Label55 As DataDynamics.ActiveReports.Label
    Private Label56 As DataDynamics.ActiveReports.Label
    Private Label57 As DataDynamics.ActiveReports.Label
    Private Label58 As DataDynamics.ActiveReports.Label
    Private Label59 As DataDynamics.ActiveReports.Label
    Private Label60 As DataDynamics.ActiveReports.Label
    Private Label61 As DataDynamics.ActiveReports.Label
    Private Label62 As DataDynamics.ActiveReports.Label
    Private Label63 As DataDynamics.ActiveReports.Label
    Private Label64 As DataDynamics.ActiveReports.Label
    Private Label65 As DataDynamics.ActiveReports.Label
    Private Label66 As DataDynamics.ActiveReports.Label
    Private Label67 As DataDynamics.ActiveReports.Label
    Private Label68 As DataDynamics.ActiveReports.Label
    Private Label69 As DataDynamics.ActiveReports.Label
    Private Label70 As DataDynamics.ActiveReports.Label
    Private Label71 As DataDynamics.ActiveReports.Label
    Private Label72 As DataDynamics.ActiveReports.Label
    Private Label7 As DataDynamics.ActiveReports.Label
    Private Label8 As DataDynamics.ActiveReports.Label
    Private Label9 As DataDynamics.ActiveReports.Label
    Private Label10 As DataDynamics.ActiveReports.Label
    Private Label11 As DataDynamics.ActiveReports.Label
    Private Label12 As DataDynamics.ActiveReports.Label
    Private Label13 As DataDynamics.ActiveReports.Label
    Private Label14 As DataDynamics.ActiveReports.Label
    Private Label15 As DataDynamics.ActiveReports.Label
    Private Label16 As DataDynamics.ActiveReports.Label
    Private Label17 As DataDynamics.ActiveReports.Label
    Private Label18 As DataDynamics.ActiveReports.Label
    Private Label19 As DataDynamics.ActiveReports.Label
    Private Label20 As DataDynamics.ActiveReports.Label
    Private Label21 As DataDynamics.ActiveReports.Label
    Private Label22 As DataDynamics.ActiveReports.Label
    Private Label23 As DataDynamics.ActiveReports.Label
    Private Label24 As DataDynamics.ActiveReports.Label
    Private Label25 As DataDynamics.ActiveReports.Label
    Private Label26 As DataDynamics.ActiveReports.Label
    Private Label27 As DataDynamics.ActiveReports.Label
    Private Label28 As DataDynamics.ActiveReports.Label
    Private Label29 As DataDynamics.ActiveReports.Label
    Private Label30 As DataDynamics.ActiveReports.Label
    Private Label31 As DataDynamics.ActiveReports.Label
    Private Label32 As DataDynamics.ActiveReports.Label
    Private Label33 As DataDynamics.ActiveReports.Label
    Private Label34 As DataDynamics.ActiveReports.Label
    Private Label35 As DataDynamics.ActiveReports.Label
    Private Label36 As DataDynamics.ActiveReports.Label
    Private Label37 As DataDynamics.ActiveReports.Label
    Private Label38 As DataDynamics.ActiveReports.Label
    Private Label39 As DataDynamics.ActiveReports.Label
    Private lblCD As DataDynamics.ActiveReports.Label
    Private lblNM As DataDynamics.ActiveReports.Label
    Private lblFUGO0 As DataDynamics.ActiveReports.Label
    Private lblFUGO1 As DataDynamics.ActiveReports.Label
    Private lblFUGO2 As DataDynamics.ActiveReports.Label
    Private lblFUGO3 As DataDynamics.ActiveReports.Label
    Private lblFUGO4 As DataDynamics.ActiveReports.Label
    Private lblFUGO5 As DataDynamics.ActiveReports.Label
    Private lblFUGO6 As DataDynamics.ActiveReports.Label
    Private lblFUGO7 As DataDynamics.ActiveReports.Label
    Private lblFUGO8 As DataDynamics.ActiveReports.Label
    Private lblFUGO9 As DataDynamics.ActiveReports.Label
    Private lblFLAG1 As DataDynamics.ActiveReports.Label
    Private lblFLAG2 As DataDynamics.ActiveReports.Label
    Private lblFLAG3 As DataDynamics.ActiveReports.Label
    Private lblLSIZE As DataDynamics.ActiveReports.Label
    Private lblLKIJYUN As DataDynamics.ActiveReports.Label
    Private lblLSYU1 As DataDynamics.ActiveReports.Label
    Private lblLSYU2 As DataDynamics.ActiveReports.Label
    Private lblLSYU3 As DataDynamics.ActiveReports.Label
    Private lblLCAT As DataDynamics.ActiveReports.Label
    Private lblLFILDNO As DataDynamics.ActiveReports.Label
    Private lblLMOJI As DataDynamics.ActiveReports.Label
    Private lblLTATE As DataDynamics.ActiveReports.Label
    Private lblLYOKO As DataDynamics.ActiveReports.Label
    Private lblLKAITEN As DataDynamics.ActiveReports.Label
    Private lblLMOJIKAN As DataDynamics.ActiveReports.Label
    Private lblLTATEBAI As DataDynamics.ActiveReports.Label
    Private lblLYOKOBAI As DataDynamics.ActiveReports.Label
    Private lblLBAR As DataDynamics.ActiveReports.Label
    Private lblLCHECK As DataDynamics.ActiveReports.Label
    Private lblLDATNO As DataDynamics.ActiveReports.Label
    Private lblLDATA As DataDynamics.ActiveReports.Label
    Private txtGURKEI As DataDynamics.ActiveReports.TextBox
    Private Label2 As DataDynamics.ActiveReports.Label
    Private TextBox As DataDynamics.ActiveReports.TextBox
    Dim TextBox1 As DataDynamics.ActiveReports.TextBox
    Private Label As DataDynamics.ActiveReports.Label
    Private TextBox2 As DataDynamics.ActiveReports.TextBox

    'メモ: 以下のプロシージャは ActiveReports デザイナで必要です。
    '修正には ActiveReports デザイナを使用してください。
    Public Sub InitializeReport()
        ' The layout is read from the embedded resource with this exact name, so renaming the rpx
        ' file or its namespace breaks report creation.
        Me.LoadLayout(Me.GetType, "frmLBCNT_Out.RptLbcnt_Out.rpx")

        ' Sections are looked up by name, so every name here must match a section name in the rpx
        ' layout.
        Me.ReportHeader = CType(Me.Sections("ReportHeader"), DataDynamics.ActiveReports.ReportHeader)
        Me.PageHeader = CType(Me.Sections("PageHeader"), DataDynamics.ActiveReports.PageHeader)
        Me.GroupHeader1 = CType(Me.Sections("GroupHeader1"), DataDynamics.ActiveReports.GroupHeader)
        Me.Detail = CType(Me.Sections("Detail"), DataDynamics.ActiveReports.Detail)
        Me.GroupKUBN = CType(Me.Sections("GroupKUBN"), DataDynamics.ActiveReports.GroupFooter)
        Me.PageFooter = CType(Me.Sections("PageFooter"), DataDynamics.ActiveReports.PageFooter)
        Me.ReportFooter = CType(Me.Sections("ReportFooter"), DataDynamics.ActiveReports.ReportFooter)
        ' Controls are bound by their position in the section's control list, not by name. If
        ' controls in the layout are added, removed or reordered, these casts either bind the
        ' wrong control or throw, so this list must follow the layout's order.
        Me.LineHead = CType(PageHeader.Controls(0), DataDynamics.ActiveReports.Line)
        Me.txtHead = CType(PageHeader.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.lblDATE = CType(PageHeader.Controls(2), DataDynamics.ActiveReports.Label)
        Me.Label1 = CType(PageHeader.Controls(3), DataDynamics.ActiveReports.Label)
        Me.Label3 = CType(PageHeader.Controls(4), DataDynamics.ActiveReports.Label)
        Me.Label4 = CType(PageHeader.Controls(5), DataDynamics.ActiveReports.Label)
        Me.txtPGMID = CType(PageHeader.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.txtVer = CType(PageHeader.Controls(7), DataDynamics.ActiveReports.TextBox)
        Me.txtSEQ = CType(PageHeader.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.txtPage = CType(PageHeader.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.txtTotalPage = CType(PageHeader.Controls(10), DataDynamics.ActiveReports.TextBox)
        Me.Label5 = CType(PageHeader.Controls(11), DataDynamics.ActiveReports.Label)
        Me.Label6 = CType(PageHeader.Controls(12), DataDynamics.ActiveReports.Label)
        Me.Line1 = CType(PageHeader.Controls(13), DataDynamics.ActiveReports.Line)
        Me.Label40 = CType(PageHeader.Controls(14), DataDynamics.ActiveReports.Label)
        Me.Label41 = CType(PageHeader.Controls(15), DataDynamics.ActiveReports.Label)
        Me.Label42 = CType(PageHeader.Controls(16), DataDynamics.ActiveReports.Label)
        Me.Label43 = CType(PageHeader.Controls(17), DataDynamics.ActiveReports.Label)
        Me.Label44 = CType(PageHeader.Controls(18), DataDynamics.ActiveReports.Label)
        Me.Label45 = CType(PageHeader.Controls(19), DataDynamics.ActiveReports.Label)
        Me.Label46 = CType(PageHeader.Controls(20), DataDynamics.ActiveReports.Label)
        Me.Label47 = CType(PageHeader.Controls(21), DataDynamics.ActiveReports.Label)
        Me.Label48 = CType(PageHeader.Controls(22), DataDynamics.ActiveReports.Label)
        Me.Label49 = CType(PageHeader.Controls(23), DataDynamics.ActiveReports.Label)
        Me.Label50 = CType(PageHeader.Controls(24), DataDynamics.ActiveReports.Label)
        Me.Label51 = CType(PageHeader.Controls(25), DataDynamics.ActiveReports.Label)
        Me.Label52 = CType(PageHeader.Controls(26), DataDynamics.ActiveReports.Label)
        Me.Label53 = CType(PageHeader.Controls(27), DataDynamics.ActiveReports.Label)
        Me.Label54 = CType(PageHeader.Controls(28), DataDynamics.ActiveReports.Label)
        Me.Label55 = CType(PageHeader.Controls(29), DataDynamics.ActiveReports.Label)
        Me.Label56 = CType(PageHeader.Controls(30), DataDynamics.ActiveReports.Label)
        Me.Label57 = CType(PageHeader.Controls(31), DataDynamics.ActiveReports.Label)
        Me.Label58 = CType(PageHeader.Controls(32), DataDynamics.ActiveReports.Label)
        Me.Label59 = CType(PageHeader.Controls(33), DataDynamics.ActiveReports.Label)
        Me.Label60 = CType(PageHeader.Controls(34), DataDynamics.ActiveReports.Label)
        Me.Label61 = CType(PageHeader.Controls(35), DataDynamics.ActiveReports.Label)
        Me.Label62 = CType(PageHeader.Controls(36), DataDynamics.ActiveReports.Label)
        Me.Label63 = CType(PageHeader.Controls(37), DataDynamics.ActiveReports.Label)
        Me.Label64 = CType(PageHeader.Controls(38), DataDynamics.ActiveReports.Label)
        Me.Label65 = CType(PageHeader.Controls(39), DataDynamics.ActiveReports.Label)
        Me.Label66 = CType(PageHeader.Controls(40), DataDynamics.ActiveReports.Label)
        Me.Label67 = CType(PageHeader.Controls(41), DataDynamics.ActiveReports.Label)
        Me.Label68 = CType(PageHeader.Controls(42), DataDynamics.ActiveReports.Label)
        Me.Label69 = CType(PageHeader.Controls(43), DataDynamics.ActiveReports.Label)
        Me.Label70 = CType(PageHeader.Controls(44), DataDynamics.ActiveReports.Label)
        Me.Label71 = CType(PageHeader.Controls(45), DataDynamics.ActiveReports.Label)
        Me.Label72 = CType(PageHeader.Controls(46), DataDynamics.ActiveReports.Label)
        ' The GroupHeader1 labels occupy indexes 0 to 32 in the same positional order.
        Me.Label7 = CType(GroupHeader1.Controls(0), DataDynamics.ActiveReports.Label)
        Me.Label8 = CType(GroupHeader1.Controls(1), DataDynamics.ActiveReports.Label)
        Me.Label9 = CType(GroupHeader1.Controls(2), DataDynamics.ActiveReports.Label)
        Me.Label10 = CType(GroupHeader1.Controls(3), DataDynamics.ActiveReports.Label)
        Me.Label11 = CType(GroupHeader1.Controls(4), DataDynamics.ActiveReports.Label)
        Me.Label12 = CType(GroupHeader1.Controls(5), DataDynamics.ActiveReports.Label)
        Me.Label13 = CType(GroupHeader1.Controls(6), DataDynamics.ActiveReports.Label)
        Me.Label14 = CType(GroupHeader1.Controls(7), DataDynamics.ActiveReports.Label)
        Me.Label15 = CType(GroupHeader1.Controls(8), DataDynamics.ActiveReports.Label)
        Me.Label16 = CType(GroupHeader1.Controls(9), DataDynamics.ActiveReports.Label)
        Me.Label17 = CType(GroupHeader1.Controls(10), DataDynamics.ActiveReports.Label)
        Me.Label18 = CType(GroupHeader1.Controls(11), DataDynamics.ActiveReports.Label)
        Me.Label19 = CType(GroupHeader1.Controls(12), DataDynamics.ActiveReports.Label)
        Me.Label20 = CType(GroupHeader1.Controls(13), DataDynamics.ActiveReports.Label)
        Me.Label21 = CType(GroupHeader1.Controls(14), DataDynamics.ActiveReports.Label)
        Me.Label22 = CType(GroupHeader1.Controls(15), DataDynamics.ActiveReports.Label)
        Me.Label23 = CType(GroupHeader1.Controls(16), DataDynamics.ActiveReports.Label)
        Me.Label24 = CType(GroupHeader1.Controls(17), DataDynamics.ActiveReports.Label)
        Me.Label25 = CType(GroupHeader1.Controls(18), DataDynamics.ActiveReports.Label)
        Me.Label26 = CType(GroupHeader1.Controls(19), DataDynamics.ActiveReports.Label)
        Me.Label27 = CType(GroupHeader1.Controls(20), DataDynamics.ActiveReports.Label)
        Me.Label28 = CType(GroupHeader1.Controls(21), DataDynamics.ActiveReports.Label)
        Me.Label29 = CType(GroupHeader1.Controls(22), DataDynamics.ActiveReports.Label)
        Me.Label30 = CType(GroupHeader1.Controls(23), DataDynamics.ActiveReports.Label)
        Me.Label31 = CType(GroupHeader1.Controls(24), DataDynamics.ActiveReports.Label)
        Me.Label32 = CType(GroupHeader1.Controls(25), DataDynamics.ActiveReports.Label)
        Me.Label33 = CType(GroupHeader1.Controls(26), DataDynamics.ActiveReports.Label)
        Me.Label34 = CType(GroupHeader1.Controls(27), DataDynamics.ActiveReports.Label)
        Me.Label35 = CType(GroupHeader1.Controls(28), DataDynamics.ActiveReports.Label)
        Me.Label36 = CType(GroupHeader1.Controls(29), DataDynamics.ActiveReports.Label)
        Me.Label37 = CType(GroupHeader1.Controls(30), DataDynamics.ActiveReports.Label)
        Me.Label38 = CType(GroupHeader1.Controls(31), DataDynamics.ActiveReports.Label)
        Me.Label39 = CType(GroupHeader1.Controls(32), DataDynamics.ActiveReports.Label)
        ' Index 0 must stay lblCD and index 1 lblNM, because Detail_Format reads these two labels
        ' to build each row's bookmark.
        Me.lblCD = CType(Detail.Controls(0), DataDynamics.ActiveReports.Label)
        Me.lblNM = CType(Detail.Controls(1), DataDynamics.ActiveReports.Label)
        Me.lblFUGO0 = CType(Detail.Controls(2), DataDynamics.ActiveReports.Label)
        Me.lblFUGO1 = CType(Detail.Controls(3), DataDynamics.ActiveReports.Label)
        Me.lblFUGO2 = CType(Detail.Controls(4), DataDynamics.ActiveReports.Label)
        Me.lblFUGO3 = CType(Detail.Controls(5), DataDynamics.ActiveReports.Label)
        Me.lblFUGO4 = CType(Detail.Controls(6), DataDynamics.ActiveReports.Label)
        Me.lblFUGO5 = CType(Detail.Controls(7), DataDynamics.ActiveReports.Label)
        Me.lblFUGO6 = CType(Detail.Controls(8), DataDynamics.ActiveReports.Label)
        Me.lblFUGO7 = CType(Detail.Controls(9), DataDynamics.ActiveReports.Label)
        Me.lblFUGO8 = CType(Detail.Controls(10), DataDynamics.ActiveReports.Label)
        Me.lblFUGO9 = CType(Detail.Controls(11), DataDynamics.ActiveReports.Label)
        Me.lblFLAG1 = CType(Detail.Controls(12), DataDynamics.ActiveReports.Label)
        Me.lblFLAG2 = CType(Detail.Controls(13), DataDynamics.ActiveReports.Label)
        Me.lblFLAG3 = CType(Detail.Controls(14), DataDynamics.ActiveReports.Label)
        Me.lblLSIZE = CType(Detail.Controls(15), DataDynamics.ActiveReports.Label)
        Me.lblLKIJYUN = CType(Detail.Controls(16), DataDynamics.ActiveReports.Label)
        Me.lblLSYU1 = CType(Detail.Controls(17), DataDynamics.ActiveReports.Label)
        Me.lblLSYU2 = CType(Detail.Controls(18), DataDynamics.ActiveReports.Label)
        Me.lblLSYU3 = CType(Detail.Controls(19), DataDynamics.ActiveReports.Label)
        Me.lblLCAT = CType(Detail.Controls(20), DataDynamics.ActiveReports.Label)
        Me.lblLFILDNO = CType(Detail.Controls(21), DataDynamics.ActiveReports.Label)
        Me.lblLMOJI = CType(Detail.Controls(22), DataDynamics.ActiveReports.Label)
        Me.lblLTATE = CType(Detail.Controls(23), DataDynamics.ActiveReports.Label)
        Me.lblLYOKO = CType(Detail.Controls(24), DataDynamics.ActiveReports.Label)
        Me.lblLKAITEN = CType(Detail.Controls(25), DataDynamics.ActiveReports.Label)
        Me.lblLMOJIKAN = CType(Detail.Controls(26), DataDynamics.ActiveReports.Label)
        Me.lblLTATEBAI = CType(Detail.Controls(27), DataDynamics.ActiveReports.Label)
        Me.lblLYOKOBAI = CType(Detail.Controls(28), DataDynamics.ActiveReports.Label)
        Me.lblLBAR = CType(Detail.Controls(29), DataDynamics.ActiveReports.Label)
        Me.lblLCHECK = CType(Detail.Controls(30), DataDynamics.ActiveReports.Label)
        Me.lblLDATNO = CType(Detail.Controls(31), DataDynamics.ActiveReports.Label)
        Me.lblLDATA = CType(Detail.Controls(32), DataDynamics.ActiveReports.Label)
        ' The GroupKUBN footer holds two controls and the ReportFooter four, bound the same
        ' positional way.
        Me.txtGURKEI = CType(GroupKUBN.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.Label2 = CType(GroupKUBN.Controls(1), DataDynamics.ActiveReports.Label)
        Me.TextBox = CType(ReportFooter.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.TextBox1 = CType(ReportFooter.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.Label = CType(ReportFooter.Controls(2), DataDynamics.ActiveReports.Label)
        Me.TextBox2 = CType(ReportFooter.Controls(3), DataDynamics.ActiveReports.TextBox)
    End Sub

#End Region


    ''' <summary>
    ''' Runs once before any FetchData call. Each field used later must be added here, because
    ''' FetchData and the layout address fields by these names.
    ''' </summary>
    Private Sub RptLbcnt_Out_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DataInitialize
        '==========================================================================================
        '処 理 名：DataInitialize
        '機能　　：使用するﾌｨｰﾙﾄﾞの設定
        '引数　　：なし
        '戻り値　：なし
        '機能説明：
        '備考　　：
        '==========================================================================================

        '使用するフィールドを設定します。
        With Me.Fields
            ' The first four fields carry header values set once below. The rest are refilled from
            ' mDBTable for each detail row.
            .Add("PGMID")       'プログラムＩＤ
            .Add("VER")         'プログラムバージョン
            .Add("SEQ")         '整理No
            .Add("DATE")        '印字日時
            .Add("CD")          '地区コード
            .Add("NM")          '地区名
            .Add("FUGO0")       '符号０
            .Add("FUGO1")       '符号１
            .Add("FUGO2")       '符号２
            .Add("FUGO3")       '符号３
            .Add("FUGO4")       '符号４
            .Add("FUGO5")       '符号５
            .Add("FUGO6")       '符号６
            .Add("FUGO7")       '符号７
            .Add("FUGO8")       '符号８
            .Add("FUGO9")       '符号９
            .Add("LFLG1")       'フラグ１
            .Add("LFLG2")       'フラグ２
            .Add("LFLG3")       'フラグ３
            .Add("LSIZE")       'サイズ
            .Add("LKIJYUN")     '基準
            .Add("LSYU1")       '集字ファイル番号１
            .Add("LSYU2")       '集字ファイル番号２
            .Add("LSYU3")       '集字ファイル番号３
            .Add("LCAT")        'カテゴリー
            .Add("LFILDNO")     'フィールド№
            .Add("LMOJI")       '文字数
            .Add("LTATE")       '縦
            .Add("LYOKO")       '横
            .Add("LKAITEN")     '回転
            .Add("LMOJIKAN")    '文字間
            .Add("LTATEBAI")    '縦倍率
            .Add("LYOKOBAI")    '横倍率
            .Add("LBAR")        'バーcode
            .Add("LCHECK")      'チェックディジット
            .Add("LDATNO")      'データNO
            .Add("LDATA")       'データ
        End With

        ' 呼出し元が項目を絞った時も FetchData が全項目を読めるよう、無い項目を空の列で補う
        mDBTable = gDBTable.Copy
        ' Every declared field is checked, including PGMID, VER, SEQ and DATE, so the copy also
        ' gains empty columns for those four. Afterwards each objRow(name) lookup in FetchData
        ' finds a column.
        For Each objField As DataDynamics.ActiveReports.Field In Me.Fields
            If Not mDBTable.Columns.Contains(objField.Name) Then
                ' When a column is added to a table that already holds rows, each existing row
                ' gets the column's DefaultValue, so a column the caller left out reads back as an
                ' empty string rather than failing.
                mDBTable.Columns.Add(New DataColumn(objField.Name) With {.DefaultValue = ""})
            End If
        Next

        ' These counters restart whenever data initialization runs, while mintI and mintDetailCnt
        ' keep their current values.
        mintPage = 0
        mintGyo = 0
        mbln1LinePrint = True

        '出力用フィールドに値を設定します。
        Fields("PGMID").Value = gstrPGMID
        ' The header values are set once here and never changed by FetchData, so every page shows
        ' the same program ID, version, sequence number and print time.
        Fields("VER").Value = gstrVER
        ' The format pads nothing and always prints at least one digit, so a sequence value of 42
        ' prints as "42" and 0 prints as "0".
        Fields("SEQ").Value = Format(gobjCommDB.mintPrintSEQ_999, "#######0")         '整理No
        ' The format writes the literal prefix text, then a four-digit year, a two-digit month and
        ' day, and the time on a 24-hour clock taken at the moment initialization runs.
        Fields("DATE").Value = Format(Now(), "印字日時 : yyyy年MM月dd日 HH:mm:ss")

        ' Slot 0 of the progress array receives the total row count, and FetchData writes the
        ' running count into slot 1.
        gcntFP.mcntFPintPbar(0) = mintDitailMax

    End Sub

    ''' <summary>
    ''' Called by the engine once for each detail row until EOF is set. The test treats mintI at or
    ''' past the row count as the end. For example, with 3 rows the calls with mintI 0, 1 and 2
    ''' supply rows and the fourth call ends the report. With 0 rows the first call sees 0 &gt; -1
    ''' and ends the report with no detail rows.
    ''' </summary>
    Private Sub RptLbcnt_Out_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles MyBase.FetchData
        '２．データセットの設定

        If mintI > mintDitailMax - 1 Then
            ' Setting EOF to True is the only way this report stops asking for rows.
            eArgs.EOF = True
        Else

            Dim objRow As DataRow
            ' Rows are read from the padded copy, so a column the caller did not supply comes back
            ' as the empty string set in DataInitialize.
            objRow = mDBTable.Rows(mintI)       'Fetch 対象行設定（mintI 行目）

            'データの設定
            Fields("CD").Value = Format(objRow("CD"), "###0")                                 '地区コード
            ' Text columns use ToString, so a DBNull value prints as an empty string.
            Fields("NM").Value = objRow("NM").ToString     'ﾆｭﾎﾟｳｶﾝﾘ区域
            Fields("FUGO0").Value = objRow("FUGO0").ToString     '符号０
            Fields("FUGO1").Value = objRow("FUGO1").ToString     '符号１
            Fields("FUGO2").Value = objRow("FUGO2").ToString     '符号２
            Fields("FUGO3").Value = objRow("FUGO3").ToString     '符号３
            Fields("FUGO4").Value = objRow("FUGO4").ToString     '符号４
            Fields("FUGO5").Value = objRow("FUGO5").ToString     '符号５
            Fields("FUGO6").Value = objRow("FUGO6").ToString     '符号６
            Fields("FUGO7").Value = objRow("FUGO7").ToString     '符号７
            Fields("FUGO8").Value = objRow("FUGO8").ToString     '符号８
            Fields("FUGO9").Value = objRow("FUGO9").ToString     '符号９
            ' The "#" and "0" patterns never add leading zeros and print at least one digit. For
            ' example, 5 with "##0" gives "5", and a value wider than the pattern, such as 123
            ' with "#0", still prints in full as "123".
            Fields("LFLG1").Value = Format(objRow("LFLG1"), "#0")
            Fields("LFLG2").Value = Format(objRow("LFLG2"), "#0")
            Fields("LFLG3").Value = Format(objRow("LFLG3"), "#0")
            Fields("LSIZE").Value = Format(objRow("LSIZE"), "##0")
            Fields("LKIJYUN").Value = Format(objRow("LKIJYUN"), "###0")
            ' A single "0" pattern still prints every digit of the value, so 12 prints as "12". It
            ' only guarantees that zero prints as "0".
            Fields("LSYU1").Value = Format(objRow("LSYU1"), "0")
            Fields("LSYU2").Value = Format(objRow("LSYU2"), "0")
            Fields("LSYU3").Value = Format(objRow("LSYU3"), "0")
            Fields("LCAT").Value = Format(objRow("LCAT"), "0")
            Fields("LFILDNO").Value = Format(objRow("LFILDNO"), "#0")
            Fields("LMOJI").Value = Format(objRow("LMOJI"), "##0")
            Fields("LTATE").Value = Format(objRow("LTATE"), "###0")
            Fields("LYOKO").Value = Format(objRow("LYOKO"), "##0")
            Fields("LKAITEN").Value = Format(objRow("LKAITEN"), "0")
            Fields("LMOJIKAN").Value = Format(objRow("LMOJIKAN"), "#0")
            Fields("LTATEBAI").Value = Format(objRow("LTATEBAI"), "0")
            Fields("LYOKOBAI").Value = Format(objRow("LYOKOBAI"), "0")
            Fields("LBAR").Value = Format(objRow("LBAR"), "##0")
            Fields("LCHECK").Value = Format(objRow("LCHECK"), "0")
            Fields("LDATNO").Value = Format(objRow("LDATNO"), "#0")

            ' LDATA is copied as text without a number format, unlike the layout columns above it.
            Fields("LDATA").Value = objRow("LDATA").ToString

            ' The index advances only after all fields are filled, so the progress value written
            ' next is the number of rows supplied so far. After the first row it is 1.
            mintI = mintI + 1
            ' Together with the total in slot 0, this lets the status display show how many rows
            ' have been fetched out of the total.
            gcntFP.mcntFPintPbar(1) = mintI
            gcntFP.cntsubFP_Disp(6)               'ステータスバーの表示

            ' EOF must be False for the engine to print the fields just set and call FetchData
            ' again for the next row.
            eArgs.EOF = False    '静的データセットである必要なし
        End If

    End Sub

    ''' <summary>
    ''' Runs for each detail row before it is rendered, after the row's field values have reached
    ''' the detail labels.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As EventArgs) Handles Detail.Format

        ' The bookmark text puts the code and the name in parentheses, for example "(12)\(North)",
        ' and the backslash makes the name a child entry under the code in the report's bookmark
        ' tree.
        Me.Detail.AddBookmark("(" & Me.lblCD.Text & ")\(" & Me.lblNM.Text & ")")

        ' すべてのエンティティを現在の行と同色にする
        If mintDetailCnt Mod 2 = 0 Then
            ' Even counts get a light grey background, so rows 2, 4, 6 and so on are shaded.
            Detail.BackColor = System.Drawing.Color.WhiteSmoke
        Else
            ' Odd counts set the background to Color.Empty, which clears any shading left by the
            ' previous row, because the same Detail section object is reused for every row.
            Detail.BackColor = System.Drawing.Color.Empty
        End If

        ' The counter advances once per Format call, and that single step is what makes the
        ' shading alternate from one row to the next.
        mintDetailCnt = mintDetailCnt + 1


    End Sub


End Class
