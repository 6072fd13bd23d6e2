'****************************************************************************************************************************************************
' 代替部品（スタブ）: System.Data.OracleClient
'   Oracle サーバーの代わりに、このマシンの PostgreSQL へ Npgsql で接続する。
'   本プログラムが呼ぶメンバーのみ。列名は Oracle と同じく大文字で返す。
'   接続文字列は Oracle 形式（Data Source=ホスト:ポート/データベース;User Id=…;Password=…）
'****************************************************************************************************************************************************
Namespace System.Data.OracleClient

    Public Class OracleConnection

        Friend mcnnNpgsql As New Npgsql.NpgsqlConnection

        Public Sub New()
        End Sub

        Public Sub New(ByVal strConnect As String)

            Dim strHost As String = "", strUser As String = "", strPass As String = ""
            Dim strItem As String

            For Each strItem In strConnect.Split(";"c)
                Dim intPos As Integer = strItem.IndexOf("="c)
                If intPos < 0 Then Continue For
                Select Case strItem.Substring(0, intPos).Trim.ToUpper
                    Case "DATA SOURCE" : strHost = strItem.Substring(intPos + 1).Trim
                    Case "USER ID" : strUser = strItem.Substring(intPos + 1).Trim
                    Case "PASSWORD" : strPass = strItem.Substring(intPos + 1).Trim
                End Select
            Next

            ' ホスト:ポート/データベース
            Dim objBuilder As New Npgsql.NpgsqlConnectionStringBuilder
            Dim strDB() As String = strHost.Split("/"c)
            Dim strPort() As String = strDB(0).Split(":"c)
            objBuilder.Host = strPort(0)
            If strPort.Length > 1 Then objBuilder.Port = CInt(strPort(1))
            If strDB.Length > 1 Then objBuilder.Database = strDB(1)
            objBuilder.Username = strUser
            objBuilder.Password = strPass
            mcnnNpgsql = New Npgsql.NpgsqlConnection(objBuilder.ConnectionString)

        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                Return mcnnNpgsql.State
            End Get
        End Property

        Public Sub Open()
            mcnnNpgsql.Open()
        End Sub

        Public Sub Close()
            mcnnNpgsql.Close()
        End Sub

    End Class

    ' 宣言のみで使われるコマンド
    Public Class OracleCommand
    End Class

    Public Class OracleDataAdapter

        Dim mstrSQL As String
        Dim mcnnMate As OracleConnection

        Public Sub New(ByVal strSQL As String, ByVal cnnMate As OracleConnection)
            mstrSQL = strSQL
            mcnnMate = cnnMate
        End Sub

        ' 結果を読み込み、列名を大文字にする
        Public Function Fill(ByVal objTable As DataTable) As Integer

            Dim intCount As Integer
            Using objAdp As New Npgsql.NpgsqlDataAdapter(mstrSQL, mcnnMate.mcnnNpgsql)
                intCount = objAdp.Fill(objTable)
            End Using
            For Each objCol As DataColumn In objTable.Columns
                objCol.ColumnName = objCol.ColumnName.ToUpper
            Next
            Return intCount

        End Function

    End Class

End Namespace
