<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

'****************************************************************************************************************************************************
' テスト共通：LBCNT のテストデータ作成と、画面を自分のスレッドで動かしてモーダル画面に応答する
'****************************************************************************************************************************************************
Public Module modTestHelper

    Public Const gstrTestDB As String = "Host=localhost;Database=lbcnt;Username=lbcnt;Password=lbcnt"

    ''' <summary>
    ''' Opens a new connection for each call and runs the text as one command, so several statements
    ''' separated by semicolons run together; the connection is closed when the Using block ends,
    ''' even if the command throws.
    ''' </summary>
    Public Sub subSQL(ByVal strSQL As String)
        Using objCnn As New Npgsql.NpgsqlConnection(gstrTestDB)
            objCnn.Open()
            Using objCmd As New Npgsql.NpgsqlCommand(strSQL, objCnn)
                objCmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ' 会社1 に CD 1～intCount（名称 ラベルn、LFILDNO 0）、会社2 に CD 7 を作る
    Public Sub subSeed(ByVal intCount As Integer)
        ' Clears the whole table first, so each test starts from the same rows. For example,
        ' intCount 3 gives company 1 codes 1, 2, 3 with LFLG1 values 1, 2, 0 (g mod 3) and LDATA
        ' D1 to D3, plus the company 2 row.
        subSQL("DELETE FROM LBCNT;" & _
               "INSERT INTO LBCNT (KAISYA,CD,NM,FUGO0,LFLG1,LSIZE,LFILDNO,LDATA) SELECT 1, g, 'ラベル' || g, 'A', g % 3, 100, 0, 'D' || g FROM generate_series(1," & intCount & ") g;" & _
               "INSERT INTO LBCNT (KAISYA,CD,NM,LFILDNO) VALUES (2, 7, '他社', 0)")
    End Sub

    Public Function fncTempDir() As String
        ' The GUID in "N" format is 32 hex digits with no hyphens, so each call returns a new,
        ' empty folder.
        Dim strDir As String = Path.Combine(Path.GetTempPath(), "lbcnt_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(strDir)
        Return strDir
    End Function

    ' 保存ダイアログへキー入力（表示から少し待つ）
    Public Sub subXdotool(ByVal strArgs As String)
        ' Starts bash without waiting and returns at once, so the caller can go on to open the
        ' dialog that blocks; the sleep lets that dialog appear before the keys are sent. strArgs
        ' sits inside the double-quoted -c text, so it must not contain a double quote.
        Process.Start("bash", "-c ""sleep 0.8; xdotool " & strArgs & """")
    End Sub

    ' 画面の処理を続けながら条件を待つ（最大 10 秒、その後 0.3 秒）
    Public Sub subWaitFor(ByVal objCond As Func(Of Boolean))
        Dim datEnd As Date = Now.AddSeconds(10)
        ' DoEvents keeps the form and the timer ticks running while waiting. After 10 seconds the
        ' wait ends with no error even if the condition is still false, so the caller must check
        ' the result itself.
        Do Until objCond() OrElse Now > datEnd
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        ' The 300 ms spin gives the form's follow-up events time to run once the condition holds.
        datEnd = Now.AddMilliseconds(300)
        Do While Now < datEnd
            Application.DoEvents()
        Loop
    End Sub

    Public Function fncFind(Of T As Control)(ByVal objForm As Form, ByVal strName As String) As T
        ' Searches all nested controls and takes the first match; it throws if no control has the
        ' name or if the control is not of type T.
        Return CType(objForm.Controls.Find(strName, True)(0), T)
    End Function

    '----------------------------------------------------------------------
    ' 画面の実行
    '----------------------------------------------------------------------
    Public Class clsScreen

        Public Form As mFrmLBCNT_OUT
        Public ReadOnly Messages As New List(Of String)                 ' 表示されたメッセージ
        Public ReadOnly Answers As New Queue(Of DialogResult)           ' メッセージへの応答（無ければ OK）
        Public OnDialog As Func(Of Form, Boolean)                       ' その他のモーダル画面（処理したら True）
        ''' <summary>
        ''' Forms already answered, so a dialog that is still closing is not handled again on a
        ''' later tick.
        ''' </summary>
        Dim mobjDone As New List(Of Form)

        Public Sub subKey(ByVal intKey As Integer)
            fncFind(Of cntFkeyPanel86.cntFkeyPanel86)(Form, "CntFP").cntFkey_Down_Chk(intKey)
        End Sub

        Public ReadOnly Property Grid As DataGridView
            Get
                Return fncFind(Of DataGridView)(Form, "dgvBody")
            End Get
        End Property

        Public Sub subSearch(ByVal strText As String, ByVal strKind As String, ByVal strMatch As String)
            fncFind(Of RadioButton)(Form, strKind).Checked = True
            fncFind(Of RadioButton)(Form, strMatch).Checked = True
            fncFind(Of TextBox)(Form, "NnsTxtSearch").Text = strText
            ' Radio buttons and text are set before the key is sent, so the search reads the new
            ' values.
            subKey(11)
        End Sub

        Friend Sub subTick()
            ' Runs on the screen's own thread from the timer, which keeps ticking inside modal
            ' loops. The form list is copied because answering can close forms during the loop.
            For Each objForm As Form In Application.OpenForms.Cast(Of Form).ToList
                If objForm Is Form OrElse mobjDone.Contains(objForm) Then Continue For
                If objForm.GetType.Name.Contains("MessageBox") Then
                    mobjDone.Add(objForm)
                    ' Reads the message text from a non-public field by reflection.
                    Messages.Add(CStr(objForm.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(objForm)))
                    ' Setting DialogResult closes the modal box with the next queued answer.
                    objForm.DialogResult = If(Answers.Count > 0, Answers.Dequeue, DialogResult.OK)
                ElseIf OnDialog IsNot Nothing AndAlso objForm.Visible AndAlso OnDialog(objForm) Then
                    mobjDone.Add(objForm)
                End If
            Next
        End Sub

    End Class

    ' 画面を起動し（objSetup：表示前の呼出し元の設定）、表示後に objSteps を実行して閉じる
    Public Function fncRun(ByVal objSetup As Action(Of mFrmLBCNT_OUT), ByVal objSteps As Action(Of clsScreen), ByVal ParamArray objAnswers() As DialogResult) As clsScreen

        Dim objScreen As New clsScreen
        For Each objAnswer In objAnswers
            objScreen.Answers.Enqueue(objAnswer)
        Next
        Dim objError As Exception = Nothing
        ' Answers are queued before the thread starts, so the first dialog already sees them.
        Dim objThread As New Threading.Thread(
            Sub()
                Try
                    ' The timer is created on this thread, so its ticks run on the same message
                    ' loop as the form and its dialogs.
                    Using objTimer As New Timer With {.Interval = 100}
                        AddHandler objTimer.Tick, Sub() objScreen.subTick()
                        objTimer.Start()
                        objScreen.Form = New mFrmLBCNT_OUT
                        If objSetup IsNot Nothing Then objSetup(objScreen.Form)
                        AddHandler objScreen.Form.Shown,
                            Sub() If objScreen.Form.IsHandleCreated Then objScreen.Form.BeginInvoke(New MethodInvoker(
                                Sub()
                                    Try
                                        objSteps(objScreen)
                                    Catch ex As Exception
                                        objError = ex
                                    End Try
                                    If Not objScreen.Form.IsDisposed Then objScreen.Form.Close()
                                End Sub))
                        Application.Run(objScreen.Form)
                    End Using
                Catch ex As Exception
                    objError = ex
                End Try
            End Sub)
        ' WinForms and its dialogs need an STA thread. As a background thread, a hung screen does
        ' not keep the test process alive.
        objThread.SetApartmentState(Threading.ApartmentState.STA)
        objThread.IsBackground = True
        objThread.Start()
        ' Waits at most 2 minutes. An error from the form's thread is thrown again here, wrapped,
        ' on the test's thread.
        If Not objThread.Join(120000) Then Throw New TimeoutException("画面が閉じませんでした")
        If objError IsNot Nothing Then Throw New Exception("画面の操作で例外", objError)
        Return objScreen

    End Function

End Module
