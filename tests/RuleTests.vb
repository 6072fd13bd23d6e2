'****************************************************************************************************************************************************
' 業務が拠り所にする規則と異常時の処理
'****************************************************************************************************************************************************
Public Class RuleTests

    Private Function fncOpenDB() As OracleClient.OracleConnection
        Dim objCnn As New OracleClient.OracleConnection("Data Source=localhost:5432/lbcnt;User Id=lbcnt;Password=lbcnt")
        objCnn.Open()
        Return objCnn
    End Function

    <Fact>
    Public Sub SQLの失敗はFalseを返しログ設定が1の時だけ記録する()
        Dim objLbcnt As New clsLBCNT
        objLbcnt.mcnnMate = fncOpenDB()
        objLbcnt.mobjcommDB.mstrLOG_Path = fncTempDir()
        objLbcnt.mobjcommDB.mstrMs_Log = "0"
        Assert.False(objLbcnt.fncSQL_DataTable_EXEC("SELECT NOCOLUMN FROM LBCNT"))
        Assert.Empty(Directory.GetFiles(objLbcnt.mobjcommDB.mstrLOG_Path))
        objLbcnt.mobjcommDB.mstrMs_Log = "1"
        Assert.False(objLbcnt.fncSQL_DataTable_EXEC("SELECT NOCOLUMN FROM LBCNT"))
        Assert.Contains("SELECT NOCOLUMN FROM LBCNT", File.ReadAllText(Directory.GetFiles(objLbcnt.mobjcommDB.mstrLOG_Path).Single))
        objLbcnt.mcnnMate.Close()
    End Sub

    <Fact>
    Public Sub 共通開始は設定ファイルが無ければFalse有ればログ出力先を設定()
        Dim objCommDB As New clsCommDB
        objCommDB.mstrPATH = fncTempDir()
        Assert.False(objCommDB.pfc共通開始(Nothing))
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "初期設定.xml"), Path.Combine(objCommDB.mstrPATH, "初期設定.xml"))
        Assert.True(objCommDB.pfc共通開始(Nothing))
        Assert.Equal(Path.Combine(objCommDB.mstrPATH, "LOG"), objCommDB.mstrLOG_Path)
        Assert.Equal("1", objCommDB.mstrMs_Log)
    End Sub

    <Fact>
    Public Sub CSV書込みはFalseで新規作成Trueで追加()
        Dim objCommDB As New clsCommDB
        objCommDB.mstrCSV_Write_File_Name = Path.Combine(fncTempDir(), "a.csv")
        Assert.True(objCommDB.pfcCSV_Write_Item("T", False, "一"))
        Assert.True(objCommDB.pfcCSV_Write_Item("T", True, "二"))
        Assert.Equal({"一", "二"}, File.ReadAllLines(objCommDB.mstrCSV_Write_File_Name, Encoding.GetEncoding("shift_jis")))
        Assert.True(objCommDB.pfcCSV_Write_Item("T", False, "三"))
        Assert.Equal({"三"}, File.ReadAllLines(objCommDB.mstrCSV_Write_File_Name, Encoding.GetEncoding("shift_jis")))
        objCommDB.mstrCSV_Write_File_Name = Path.Combine(objCommDB.mstrCSV_Write_File_Name, "x.csv")
        Assert.False(objCommDB.pfcCSV_Write_Item("T", True, "四"))
    End Sub

    ' 入力された文字を受け付けない時 True
    Private Class clsKeyBox
        Inherits NnsTextBox.NnsTextBox
        Public Function fncRefused(ByVal chrKey As Char) As Boolean
            Dim e As New KeyPressEventArgs(chrKey)
            OnKeyPress(e)
            Return e.Handled
        End Function
    End Class

    <Fact>
    Public Sub テキストボックスは数字のみとバイト数の上限を守る()
        Dim objBox As New clsKeyBox
        objBox.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.NUMERIC_ONLY
        Assert.True(objBox.fncRefused("a"c))
        Assert.True(objBox.fncRefused("５"c))
        Assert.False(objBox.fncRefused("5"c))
        Assert.False(objBox.fncRefused(ChrW(8)))
        objBox.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.ALL
        objBox.NnsMaxByte = 4
        objBox.Text = "あa"
        objBox.SelectionStart = 3
        Assert.False(objBox.fncRefused("b"c))
        Assert.True(objBox.fncRefused("い"c))
        objBox.SelectAll()
        Assert.False(objBox.fncRefused("い"c))
    End Sub

    <Fact>
    Public Sub 無効なファンクションキーは通知しない()
        Dim objPanel As New cntFkeyPanel86.cntFkeyPanel86
        Dim objKeys As New List(Of Integer)
        AddHandler objPanel.cntFkey_Down, Sub(k) objKeys.Add(k)
        objPanel.mcntFPintF_FUNC(5) = True
        objPanel.cntFkey_Down_Chk(3)
        objPanel.cntFkey_Down_Chk(5)
        objPanel.cntFkey_Down_Chk(25)
        Assert.Equal({5}, objKeys)
    End Sub

    ' 起動時の一覧（gDBTable）から帳票を作る
    Private Function fncReport(ByVal intRows As Integer) As DataDynamics.ActiveReports.Document.Document
        subSeed(intRows)
        fncRun(Nothing, Sub(s) Return)
        gcntFP = New cntFkeyPanel86.cntFkeyPanel86
        Dim objRpt As New RptLbcnt_Out
        objRpt.Run(False)
        Return objRpt.Document
    End Function

    <Fact>
    Public Sub 帳票は全行を取り込み偶数行に色を付け進捗を最後まで進める()
        Dim objDoc = fncReport(45)
        Dim objItems = objDoc.Pages.SelectMany(Function(p) p.Items).ToList
        Assert.Equal(45, objItems.Where(Function(i) i.DataField = "CD").Count)
        Assert.Equal(22, objItems.Where(Function(i) i.BackColor = Drawing.Color.WhiteSmoke).Count)
        Assert.Equal("(2)\(ラベル2)", objDoc.Bookmarks(1))
        Assert.Equal(45, gcntFP.mcntFPintPbar(1))
    End Sub

    <Fact>
    Public Sub 帳票は空の表でも見出しだけの1ページになる()
        Dim objDoc = fncReport(0)
        Assert.Equal(1, objDoc.Pages.Count)
        Assert.Empty(objDoc.Pages(0).Items.Where(Function(i) i.DataField = "CD"))
        Assert.Contains(objDoc.Pages(0).Items, Function(i) i.Text = "ラベルコントロールマスタ一覧表")
    End Sub

End Class
