'****************************************************************************************************************************************************
' 初期設定ファイル（初期設定.xml）の内容
'   値はすべて文字列で保持し、利用側で型変換する（既定値は初期設定.xml に持つ）
'****************************************************************************************************************************************************
<XmlRoot("初期設定")> _
Public Class clsXml初期設定

    ''' <summary>
    ''' Each public String field is serialized by XmlSerializer as a child element of the 初期設定 root
    ''' with the same name. Renaming a field changes the element name the file must use, and an
    ''' element missing from the file leaves its field Nothing.
    ''' </summary>
    Public Xml会社 As String                                ' 会社コード
    Public Xml店舗 As String                                ' 店舗コード
    Public Xml名称 As String                                ' 店舗名称
    Public Xml端末 As String                                ' 端末番号
    Public Xml端末名称 As String                            ' 端末名称
    Public Xml担当者 As String                              ' 担当者CD
    Public Xml複数起動 As String                            ' 起動数
    ''' <summary>
    ''' pfcDBOpen passes this unchanged as the OracleConnection connection string.
    ''' </summary>
    Public Xmlオラクル As String                            ' Oracle接続文字列
    Public XmlCSV_READ_PATH As String                       ' ＣＳＶ読込パス
    Public XmlCSV_READ_PATHLast As String                   ' ＣＳＶ読込パス（前回）
    Public XmlCSV_READ_Last As String                       ' ＣＳＶ読込パス種別（1:前回）
    Public XmlCSV_WRITE_PATH As String                      ' ＣＳＶ出力パス
    Public XmlCSV_WRITE_PATHLast As String                  ' ＣＳＶ出力パス（前回）
    Public XmlCSV_WRITE_Last As String                      ' ＣＳＶ出力パス種別（1:前回）
    Public XmlEXCEL_PATH As String                          ' ＥＸＣＥＬパス
    Public XmlPDF_PATH As String                            ' ＰＤＦ出力パス
    ''' <summary>
    ''' This may be relative, and pfc共通開始 resolves it against mstrPATH. If the element is missing,
    ''' that call fails and returns False.
    ''' </summary>
    Public XmlLOG_PATH As String                            ' ログファイル出力先パス
    ''' <summary>
    ''' This is copied to mstrMs_Log, and clsLBCNT logs only when the value is exactly "1".
    ''' </summary>
    Public XmlLOG As String                                 ' ログファイル出力有無（1:出力）
    Public Xml端末Level As String                           ' 端末レベル
    Public Xml担当Level As String                           ' 担当者レベル
    Public XmlメンテMode As String                          ' メンテモード
    Public Xml実行チェック As String                        ' 実行チェック
    Public XmlSuperPassWord As String                       ' スーパーパスワード
    Public XmlPrintNo As String                             ' プリンタ番号
    Public Xml検索 As String                                ' 検索モード

End Class
