'****************************************************************************************************************************************************
' 一覧画面の業務（起動・検索・中止・選択・終了・件数警告）
'****************************************************************************************************************************************************
Public Class ListScreenTests

    <Fact>
    Public Sub J1_起動で会社1の行が一覧表示される()
        subSeed(3)
        Dim strTitle As String = ""
        Dim intRows As Integer
        fncRun(Nothing, Sub(s)
                            strTitle = fncFind(Of Label)(s.Form, "lblTITLE").Text
                            intRows = s.Grid.Rows.Count
                        End Sub)
        Assert.Equal("ラベルコントロールマスタ出力処理", strTitle)
        Assert.Equal(3, intRows)
    End Sub

End Class
