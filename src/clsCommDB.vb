'****************************************************************************************************************************************************
' 共通ＤＢクラス
'   初期設定ファイルの読込・保存、データベース接続、システム日付取得、ＣＳＶ（ＰＤＦ）出力先の選択と書込み
'****************************************************************************************************************************************************
Public Class clsCommDB

    '----------------------------------------------------------------------
    ' プロパティー設定
    '----------------------------------------------------------------------
    Public mstrPATH As String                               ' 初期設定ファイルのあるパス
    ''' <summary>
    ''' pfc共通開始 replaces this whole object with the deserialized file, and psb共通終了 writes it back.
    ''' Until then it is an empty instance whose fields are all Nothing.
    ''' </summary>
    Public Xml初期設定 As New clsXml初期設定                ' 初期設定ファイルの内容
    ''' <summary>
    ''' pfcDBOpen replaces this with a connection built from Xmlオラクル, so pfc共通開始 must run first.
    ''' pfcGetSysdate uses whatever connection is here when it is called.
    ''' </summary>
    Public mcnnMate As New OracleConnection                 ' データベース接続

    ''' <summary>
    ''' pfc共通開始 sets this with Path.Combine, which keeps a rooted XmlLOG_PATH as it is and otherwise
    ''' appends it to mstrPATH. For example, mstrPATH "C:\App" with "Log" gives "C:\App\Log", while
    ''' "D:\Log" stays "D:\Log".
    ''' </summary>
    Public mstrLOG_Path As String                           ' ログファイル出力先パス
    Public mstrMs_Log As String                             ' ログファイル出力有無（1:出力）

    Public mintSYSDATE As Integer                           ' システム日付（yyyymmdd）
    Public mintSYSDATE_Time As Integer                      ' システム時刻（hhmmss）
    Public mintPrintSEQ_999 As Integer                      ' 整理No

    ' ＣＳＶ（ＰＤＦ）書出し
    Public mstrCSV_Write_Title As String                    ' ダイアログのタイトル
    Public mstrCSV_Write_Path As String                     ' 初期表示フォルダ（選択後は選択フォルダ）
    Public mstrCSV_Write_Name As String                     ' 初期表示ファイル名
    Public mstrCSV_Write_Filter As String                   ' ファイルの種類
    Public mstrCSV_Write_Filter_Chk As String               ' 拡張子チェック
    Public mstrCSV_Write_File_Name As String                ' 選択されたファイル名
    ''' <summary>
    ''' pfcCSV_Write_Main sets this on every exit path, so callers can tell why it returned False.
    ''' </summary>
    Public mintCSV_Write_Status As Integer                  ' 結果（0:選択 1:キャンセル 2:拡張子違い 9:エラー）

    ''' <summary>
    ''' This is a file name only. Both pfc共通開始 and psb共通終了 join it to mstrPATH, so mstrPATH must be
    ''' set before either is called.
    ''' </summary>
    Const mstrXML_FILE = "初期設定.xml"

    '****************************************************************************************************************************************************
    '共通開始処理（初期設定ファイル読込、ログ出力先設定）
    '****************************************************************************************************************************************************
    Public Function pfc共通開始(ByVal args() As String) As Boolean

        ' Any failure returns False and the exception is discarded; examples are a missing file,
        ' malformed XML, or a Nothing mstrPATH or XmlLOG_PATH. Xml初期設定 changes only after
        ' Deserialize succeeds.
        Try
            Dim objXml As New XmlSerializer(GetType(clsXml初期設定))
            Using objReader As New StreamReader(Path.Combine(mstrPATH, mstrXML_FILE))
                Xml初期設定 = CType(objXml.Deserialize(objReader), clsXml初期設定)
            End Using

            ' ログ出力先（相対パスはアプリケーションのパスから）
            mstrLOG_Path = Path.Combine(mstrPATH, Xml初期設定.XmlLOG_PATH)
            mstrMs_Log = Xml初期設定.XmlLOG
            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    '****************************************************************************************************************************************************
    'データベース接続
    '****************************************************************************************************************************************************
    Public Function pfcDBOpen() As Boolean

        Try
            ' A new connection is built on each call. An invalid configuration string or an
            ' unreachable server makes Open throw, and the function returns False.
            mcnnMate = New OracleConnection(Xml初期設定.Xmlオラクル)
            mcnnMate.Open()
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    '****************************************************************************************************************************************************
    'システム日付取得（データベースの日付・時刻）
    '****************************************************************************************************************************************************
    Public Function pfcGetSysdate() As Boolean

        Dim objTable As New DataTable

        Try
            ' Date and time come from one CURRENT_TIMESTAMP in a single query, so they belong to
            ' the same instant. HH24MISS gives six digits: 09:05:07 becomes "090507", and CInt
            ' turns that into 90507.
            Dim objAdp As New OracleDataAdapter("SELECT TO_CHAR(CURRENT_TIMESTAMP,'YYYYMMDD') AS SYS_DATE," & _
                                                " TO_CHAR(CURRENT_TIMESTAMP,'HH24MISS') AS SYS_TIME FROM DUAL", mcnnMate)
            objAdp.Fill(objTable)
            ' Row 0 is read because DUAL returns a single row. If the query fails, both fields
            ' keep their previous values.
            mintSYSDATE = CInt(objTable.Rows(0)("SYS_DATE"))
            mintSYSDATE_Time = CInt(objTable.Rows(0)("SYS_TIME"))
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    '****************************************************************************************************************************************************
    '共通終了処理（初期設定ファイル保存）
    '****************************************************************************************************************************************************
    Public Sub psb共通終了()

        ' There is no Try here, so a write failure such as a read-only file propagates to the
        ' caller. The file is overwritten in UTF-8, so changes made to Xml初期設定 during the run are
        ' saved.
        Dim objXml As New XmlSerializer(GetType(clsXml初期設定))
        Using objWriter As New StreamWriter(Path.Combine(mstrPATH, mstrXML_FILE), False, Encoding.UTF8)
            objXml.Serialize(objWriter, Xml初期設定)
        End Using

    End Sub

    '****************************************************************************************************************************************************
    'ＣＳＶ（ＰＤＦ）書出しファイル選択
    '****************************************************************************************************************************************************
    Public Function pfcCSV_Write_Main() As Boolean

        ' The name is cleared first so that a cancel leaves it empty. On an extension mismatch,
        ' however, the chosen name is kept even though False is returned.
        mstrCSV_Write_File_Name = ""

        Try
            Using objDialog As New SaveFileDialog
                objDialog.Title = mstrCSV_Write_Title
                objDialog.InitialDirectory = mstrCSV_Write_Path
                objDialog.FileName = mstrCSV_Write_Name
                objDialog.Filter = mstrCSV_Write_Filter

                ' Any result other than OK, including closing the dialog, counts as cancel.
                If objDialog.ShowDialog() <> DialogResult.OK Then
                    mintCSV_Write_Status = 1                ' キャンセル
                    Return False
                End If

                mstrCSV_Write_File_Name = objDialog.FileName
                ' The chosen folder is remembered, so the next call opens there.
                mstrCSV_Write_Path = Path.GetDirectoryName(objDialog.FileName)
            End Using

            ' This is a case-insensitive suffix test that runs after the dialog closes. For
            ' example, Filter_Chk ".csv" accepts "Out.CSV" but rejects "Out.txt" with status 2.
            If Not mstrCSV_Write_File_Name.ToUpper.EndsWith(mstrCSV_Write_Filter_Chk.ToUpper) Then
                mintCSV_Write_Status = 2                    ' 拡張子違い
                Return False
            End If

            mintCSV_Write_Status = 0
            Return True

        Catch ex As Exception
            mintCSV_Write_Status = 9                        ' エラー
            Return False
        End Try

    End Function

    '****************************************************************************************************************************************************
    'ＣＳＶ１行書込み（blnAppend = False で新規作成）
    '****************************************************************************************************************************************************
    Public Function pfcCSV_Write_Item(ByVal strPGMID As String, ByVal blnAppend As Boolean, ByVal strText As String) As Boolean

        Try
            ' The file is opened and closed for every line. blnAppend False creates or truncates
            ' it and True appends, so the first line of an output passes False and later lines
            ' pass True. Any failure, including an empty file name after a cancel, returns False.
            Using objWriter As New StreamWriter(mstrCSV_Write_File_Name, blnAppend, Encoding.GetEncoding("shift_jis"))
                objWriter.WriteLine(strText)
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

End Class
