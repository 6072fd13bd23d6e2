'****************************************************************************************************************************************************
' ファンクションキーパネル
'   F1～F12 のボタン、メッセージ行、プログレスバー。有効なキーの押下（クリック）で cntFkey_Down を通知する
'****************************************************************************************************************************************************
Namespace cntFkeyPanel86

    Public Class cntFkeyPanel86
        Inherits System.Windows.Forms.UserControl

        Public Event cntFkey_Down(ByVal KeyCode As Integer)

        '----------------------------------------------------------------------
        ' プロパティー設定（添字はキー番号）
        '----------------------------------------------------------------------
        Public mcntFPintF_FUNC(24) As Boolean                ' キー有効
        Public mcntFPstrL_NAME(24) As String                 ' キー名（F1 等）
        Public mcntFPstrB_NAME(24) As String                 ' ボタン名
        Public mcntFPcolBColor(24) As Color                  ' 背景色
        Public mcntFPcolFColor(24) As Color                  ' 文字色
        Public mcntFPintPbar(1) As Integer                   ' プログレスバー（0:最大値 1:現在値）
        Public mcntFPstrMsg As String = ""                   ' メッセージ

        '----------------------------------------------------------------------
        ' 内部変数
        '----------------------------------------------------------------------
        Dim mcmdKey(12) As Button                            ' キーボタン
        Dim mlblMsg As New Label                             ' メッセージ行
        Dim mpbrBar As New ProgressBar                       ' プログレスバー

        Public Sub New()

            Dim i As Integer

            mlblMsg.BorderStyle = BorderStyle.Fixed3D
            mlblMsg.TextAlign = ContentAlignment.MiddleLeft
            mlblMsg.ForeColor = Color.Red
            ' The message label fills x 0 to 560 of the top row and the progress bar takes 566 to
            ' 784. The buttons form a second row from y 28.
            mlblMsg.SetBounds(0, 0, 560, 24)
            mpbrBar.SetBounds(566, 2, 218, 20)
            Controls.Add(mlblMsg)
            Controls.Add(mpbrBar)

            ' ４キーごとに間隔を空けて並べる
            For i = 1 To 12
                ' Slots 1 to 12 of the 13-slot array are filled, so button indexes equal key
                ' numbers. Slot 0 stays Nothing.
                mcmdKey(i) = New Button
                ' The Tag carries the key number, which subKey_Click reads back.
                mcmdKey(i).Tag = i
                ' Buttons start disabled until cntsubFP_Disp(1) copies mcntFPintF_FUNC into
                ' Enabled.
                mcmdKey(i).Enabled = False
                ' Each button is 62 wide on a 64 step, with an extra 8 before each group of four.
                ' Key 5 gets x 4*64+8 = 264, and key 12 gets 11*64+16 = 720, ending at 782.
                mcmdKey(i).SetBounds((i - 1) * 64 + ((i - 1) \ 4) * 8, 28, 62, 60)
                AddHandler mcmdKey(i).Click, AddressOf subKey_Click
                Controls.Add(mcmdKey(i))
            Next i

            Call mcntFP_Init()

        End Sub

        '****************************************************************************************************************************************************
        '初期化
        '****************************************************************************************************************************************************
        Public Sub mcntFP_Init()

            Dim i As Integer

            ' This resets only the arrays, not the visible controls. Callers must call
            ' cntsubFP_Disp with 1, 5 and 6 to show the cleared state.
            For i = 0 To 24
                mcntFPintF_FUNC(i) = False
                mcntFPstrL_NAME(i) = ""
                mcntFPstrB_NAME(i) = ""
                mcntFPcolBColor(i) = SystemColors.Control
                mcntFPcolFColor(i) = SystemColors.ControlText
            Next i
            mcntFPintPbar(0) = 0
            mcntFPintPbar(1) = 0
            mcntFPstrMsg = ""

        End Sub

        '****************************************************************************************************************************************************
        '表示（1:キー 5:メッセージ 6:プログレスバー）
        '****************************************************************************************************************************************************
        Public Sub cntsubFP_Disp(ByVal intMode As Integer)

            Dim i As Integer

            ' Only the part named by intMode is redrawn, and any other value does nothing. Callers
            ' set the arrays first and then call this.
            Select Case intMode
                Case 1
                    For i = 1 To 12
                        ' The caption shows the key name on the first line and the button name
                        ' below it.
                        mcmdKey(i).Text = mcntFPstrL_NAME(i) & vbCrLf & mcntFPstrB_NAME(i)
                        mcmdKey(i).BackColor = mcntFPcolBColor(i)
                        mcmdKey(i).ForeColor = mcntFPcolFColor(i)
                        mcmdKey(i).Enabled = mcntFPintF_FUNC(i)
                    Next i
                Case 5
                    mlblMsg.Text = mcntFPstrMsg
                    ' Refresh repaints at once, so the message appears even while a long operation
                    ' keeps the UI thread busy.
                    mlblMsg.Refresh()
                Case 6
                    ' Both values are clamped into the bar's range. A negative maximum becomes 0,
                    ' and with a maximum of 100 a current value of 150 shows as 100 and -5 shows
                    ' as 0.
                    mpbrBar.Maximum = Math.Max(mcntFPintPbar(0), 0)
                    mpbrBar.Value = Math.Min(Math.Max(mcntFPintPbar(1), 0), mpbrBar.Maximum)
                    mpbrBar.Refresh()
            End Select

        End Sub

        '****************************************************************************************************************************************************
        'キー押下チェック（有効なキーのみ通知）
        '****************************************************************************************************************************************************
        Public Sub cntFkey_Down_Chk(ByVal intKey As Integer)

            ' The arrays allow key numbers 1 to 24, but only 1 to 12 have buttons, so 13 to 24 can
            ' be raised only by a direct call. Out-of-range numbers and disabled keys are ignored
            ' silently.
            If intKey >= 1 AndAlso intKey <= 24 AndAlso mcntFPintF_FUNC(intKey) Then
                RaiseEvent cntFkey_Down(intKey)
            End If

        End Sub

        Private Sub subKey_Click(ByVal sender As Object, ByVal e As EventArgs)

            ' Clicks go through the same check as key presses. This also blocks a key disabled in
            ' mcntFPintF_FUNC after the last cntsubFP_Disp(1), whose button still looks enabled.
            Call cntFkey_Down_Chk(CInt(CType(sender, Button).Tag))

        End Sub

    End Class

End Namespace
