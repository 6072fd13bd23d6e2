'****************************************************************************************************************************************************
' ラベルコントロールマスタ（LBCNT）クラス
'   ＳＱＬを実行して結果を mDBTable に格納する。失敗したＳＱＬはログに記録する
'****************************************************************************************************************************************************
Public Class clsLBCNT

    '----------------------------------------------------------------------
    ' プロパティー設定
    '----------------------------------------------------------------------
    Public mcnnMate As OracleConnection                     ' データベース接続
    ''' <summary>
    ''' subLog_Write reads only mstrMs_Log and mstrLOG_Path from this object. The instance created
    ''' here has neither set until pfc共通開始 runs on it or another clsCommDB is assigned.
    ''' </summary>
    Public mobjcommDB As New clsCommDB                      ' ログ出力先
    Public mDBTable As DataTable                            ' 抽出結果

    '****************************************************************************************************************************************************
    'ＳＱＬ実行（抽出結果を mDBTable へ）
    '****************************************************************************************************************************************************
    Public Function fncSQL_DataTable_EXEC(ByVal strSQL As String) As Boolean

        Try
            ' A fresh table is made on each call, so after a failed query mDBTable is a new table,
            ' not the previous result.
            mDBTable = New DataTable
            Dim objAdp As New OracleDataAdapter(strSQL, mcnnMate)
            objAdp.Fill(mDBTable)
            Return True

        Catch ex As Exception
            ' The failing SQL text is logged on the line after the error message.
            Call subLog_Write(ex.Message & vbCrLf & strSQL)
            Return False
        End Try

    End Function

    '****************************************************************************************************************************************************
    'エラーログ書込み（ログ出力有りの時のみ）
    '****************************************************************************************************************************************************
    Private Sub subLog_Write(ByVal strMsg As String)

        ' Logging happens only when the flag is exactly "1".
        If mobjcommDB.mstrMs_Log <> "1" Then
            Exit Sub
        End If

        Try
            ' The folder is created if needed, and each day gets one file named yyyyMMdd.log, with
            ' every entry stamped with the time and gstrPGMID. Any I/O error is swallowed, so
            ' logging cannot change the query's result.
            Directory.CreateDirectory(mobjcommDB.mstrLOG_Path)
            File.AppendAllText(Path.Combine(mobjcommDB.mstrLOG_Path, Format(Now, "yyyyMMdd") & ".log"), _
                               Format(Now, "yyyy/MM/dd HH:mm:ss") & " " & gstrPGMID & " " & strMsg & vbCrLf, Encoding.UTF8)
        Catch ex As Exception
        End Try

    End Sub

End Class
