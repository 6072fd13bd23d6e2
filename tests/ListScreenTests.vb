'****************************************************************************************************************************************************
' 一覧画面の業務（起動・検索・中止・選択・終了・件数警告）
'****************************************************************************************************************************************************
Public Class ListScreenTests

    Private Function fncCodes(ByVal objGrid As DataGridView) As String
        Return String.Join(",", objGrid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)))
    End Function

    <Fact>
    Public Sub 起動で設定を読みDBを開き会社1の行が一覧表示される()
        subSeed(3)
        Dim strTitle As String = "", strCodes As String = ""
        fncRun(Nothing, Sub(s)
                            strTitle = fncFind(Of Label)(s.Form, "lblTITLE").Text
                            strCodes = fncCodes(s.Grid)
                        End Sub)
        Assert.Equal("ラベルコントロールマスタ出力処理", strTitle)
        Assert.Equal("1,2,3", strCodes)
        Assert.Equal(1, gintIni会社)
        Assert.Contains("Data Source=", gstrIniオラクル)
        Assert.Equal(CInt(Format(Now, "yyyyMMdd")), gintSTART_Date)
    End Sub

    <Fact>
    Public Sub DBに接続できない時はメッセージの後に閉じ設定ファイルを書き換えない()
        Dim strXml As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "初期設定.xml")
        Dim strSaved As String = File.ReadAllText(strXml)
        Dim strBad As String = strSaved.Replace("localhost:5432", "localhost:5499")
        Dim blnShown As Boolean = False
        Try
            File.WriteAllText(strXml, strBad)
            Dim objRun = fncRun(Nothing, Sub(s) blnShown = True)
            Assert.Equal({"データベースに接続できませんでした。強制終了いたします。"}, objRun.Messages)
            Assert.False(blnShown)
            Assert.Equal(strBad, File.ReadAllText(strXml))
        Finally
            File.WriteAllText(strXml, strSaved)
        End Try
    End Sub

    <Fact>
    Public Sub コード検索は前方一致と部分一致()
        subSeed(15)
        subSQL("INSERT INTO LBCNT (KAISYA,CD,NM,LFILDNO) VALUES (1, 112, 'Y', 0), (1, 1200, 'X', 0)")
        Dim strFront As String = "", strPart As String = ""
        fncRun(Nothing, Sub(s)
                            s.subSearch("12", "rdbCd", "rdbFront")
                            strFront = fncCodes(s.Grid)
                            s.subSearch("12", "rdbCd", "rdbPart")
                            strPart = fncCodes(s.Grid)
                        End Sub)
        Assert.Equal("12,1200", strFront)
        Assert.Equal("12,112,1200", strPart)
    End Sub

    <Fact>
    Public Sub 名称検索は前方一致と部分一致で引用符も検索できる()
        subSeed(12)
        subSQL("INSERT INTO LBCNT (KAISYA,CD,NM,LFILDNO) VALUES (1, 50, 'O''Brien', 0), (1, 51, 'XO''B', 0)")
        Dim strFront As String = "", strPart As String = "", strQuote As String = ""
        fncRun(Nothing, Sub(s)
                            s.subSearch("ラベル1", "rdbNm", "rdbFront")
                            strFront = fncCodes(s.Grid)
                            s.subSearch("ベル2", "rdbNm", "rdbPart")
                            strPart = fncCodes(s.Grid)
                            s.subSearch("O'B", "rdbNm", "rdbFront")
                            strQuote = fncCodes(s.Grid)
                        End Sub)
        Assert.Equal("1,10,11,12", strFront)
        Assert.Equal("2", strPart)
        Assert.Equal("50", strQuote)
    End Sub

    <Fact>
    Public Sub 該当なしのメッセージと0のクリアと数字欄の英字拒否()
        subSeed(3)
        Dim blnGrid As Boolean = True
        Dim strZero As String = Nothing, strTyped As String = Nothing
        Dim objScreen = fncRun(Nothing, Sub(s)
                            s.subSearch("99", "rdbCd", "rdbPart")
                            blnGrid = s.Grid.Visible
                            Dim objBox = fncFind(Of TextBox)(s.Form, "NnsTxtSearch")
                            objBox.Text = "0"
                            s.Form.ValidateChildren()
                            strZero = objBox.Text
                            ' 利用者と同じくキーボードで入力する
                            s.Form.Activate()
                            objBox.Focus()
                            subXdotool("type --delay 50 a1b2")
                            subWaitFor(Function() objBox.Text.Length >= 2)
                            strTyped = objBox.Text
                        End Sub)
        Assert.Contains("対象データは見つかりませんでした", objScreen.Messages)
        Assert.False(blnGrid)
        Assert.Equal("", strZero)
        Assert.Equal("12", strTyped)
    End Sub

    <Fact>
    Public Sub 中止で条件が初期化され一覧が隠れF12が無効になる()
        subSeed(3)
        Dim blnGrid As Boolean = True, blnF12 As Boolean = True
        Dim strTexts As String = ""
        fncRun(Sub(f) f.mintInMode = 0, Sub(s)
                            s.subSearch("1", "rdbCd", "rdbPart")
                            fncFind(Of TextBox)(s.Form, "txtCond1_From").Text = "5"
                            s.subKey(3)
                            blnGrid = s.Grid.Visible
                            blnF12 = fncFind(Of cntFkeyPanel86.cntFkeyPanel86)(s.Form, "CntFP").mcntFPintF_FUNC(12)
                            strTexts = String.Join("|", {"NnsTxtSearch", "txtCond1_From", "txtCond1_To", "txtCond2_From", "txtCond2_To"}.Select(Function(n) fncFind(Of TextBox)(s.Form, n).Text))
                        End Sub)
        Assert.False(blnGrid)
        Assert.False(blnF12)
        Assert.Equal("|0|999999999999|0|9999", strTexts)
    End Sub

    <Fact>
    Public Sub モード0の選択で結果を返して閉じる()
        subSeed(3)
        Dim objPick As mFrmLBCNT_OUT = Nothing
        Dim blnOpen As Boolean = True
        fncRun(Sub(f)
                   f.mintInMaster = 26
                   f.mintInMode = 0
                   f.mintInKaisya = 1
                   For i As Integer = 1 To 50
                       f.mblnIn有効(i) = True
                   Next
                   f.mlngInCond1_To = 9999
                   f.mlngInCond2_To = 99
               End Sub,
               Sub(s)
                   objPick = s.Form
                   s.Grid.CurrentCell = s.Grid.Rows(1).Cells(0)
                   s.subKey(12)
                   blnOpen = s.Form.Visible
               End Sub)
        Assert.False(blnOpen)
        Assert.True(objPick.mblnOutFlag)
        Assert.Equal(2L, objPick.mlngOutCD)
        Assert.Equal("ラベル2", objPick.mstrOutNM)
    End Sub

    <Fact>
    Public Sub 一覧モードの選択では値を返し画面は開いたまま()
        subSeed(3)
        Dim objPick As mFrmLBCNT_OUT = Nothing
        Dim blnOpen As Boolean = False
        fncRun(Nothing, Sub(s)
                            objPick = s.Form
                            s.Grid.CurrentCell = s.Grid.Rows(2).Cells(1)
                            s.Form.Activate()
                            s.Grid.Focus()
                            subXdotool("key Return")
                            subWaitFor(Function() objPick.mblnOutFlag)
                            blnOpen = s.Form.Visible
                        End Sub)
        Assert.True(blnOpen)
        Assert.Equal(3L, objPick.mlngOutCD)
    End Sub

    <Fact>
    Public Sub 終了で担当者とレベルと前回CSVフォルダを保存し接続を閉じる()
        subSeed(1)
        Dim strXml As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "初期設定.xml")
        Dim strSaved As String = File.ReadAllText(strXml)
        Dim blnOpen As Boolean = True
        Try
            fncRun(Nothing, Sub(s)
                                glngIni担当者 = 42
                                gintIni担当Level = 12
                                gstrIniCSV_WRITE_PATHLast = "/tmp/前回"
                                s.subKey(1)
                                blnOpen = s.Form.Visible
                            End Sub)
            Dim strNew As String = File.ReadAllText(strXml)
            Assert.False(blnOpen)
            Assert.Contains("<Xml担当者>000042</Xml担当者>", strNew)
            Assert.Contains("<Xml担当Level>12</Xml担当Level>", strNew)
            Assert.Contains("<XmlCSV_WRITE_PATHLast>/tmp/前回</XmlCSV_WRITE_PATHLast>", strNew)
            Assert.Equal(ConnectionState.Closed, gobjCommDB.mcnnMate.State)
        Finally
            File.WriteAllText(strXml, strSaved)
        End Try
    End Sub

    <Fact>
    Public Sub 件数が1000以上なら警告しはいで表示いいえで初期化()
        subSeed(1000)
        Dim intYes As Integer, blnNo As Boolean = True
        Dim objYes = fncRun(Nothing, Sub(s) intYes = s.Grid.Rows.Count, DialogResult.Yes)
        Dim objNo = fncRun(Nothing, Sub(s) blnNo = s.Grid.Visible, DialogResult.No)
        Assert.Contains(objYes.Messages, Function(m) m.StartsWith("対象データが多すぎます。"))
        Assert.Equal(1000, intYes)
        Assert.False(blnNo)
    End Sub

End Class
