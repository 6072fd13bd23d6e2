'****************************************************************************************************************************************************
' 入力制御付きテキストボックス
'   NUMERIC_ONLY は数字のみ入力可、NnsMaxByte は入力できるバイト数（Shift_JIS）の上限
'****************************************************************************************************************************************************
Namespace NnsTextBox

    Public Class NnsTextBox
        Inherits System.Windows.Forms.TextBox

        ' 入力モード
        Public Enum USE_MODE
            ALL                                             ' 全て
            NUMERIC_ONLY                                    ' 数字のみ
        End Enum

        ' 文字モード
        Public Enum CHAR_MODE
            NO_MODE                                         ' 指定なし
        End Enum

        '----------------------------------------------------------------------
        ' プロパティー設定
        '----------------------------------------------------------------------
        Public Property NnsMode As USE_MODE = USE_MODE.ALL
        Public Property NnsCharMode As CHAR_MODE = CHAR_MODE.NO_MODE
        ''' <summary>
        ''' OnKeyPress checks this limit against the Shift_JIS byte length, where a half-width
        ''' character counts 1 byte and a full-width one counts 2.
        ''' </summary>
        Public Property NnsMaxByte As Integer = 32767
        Public Property NnsDecimal As Integer
        Public Property NnsDefault As String = ""
        Public Property NnsErrValue As Boolean
        Public Property NnsExitCheck As Boolean
        Public Property NnsFormat As String = ""
        Public Property NnsMaxValue As Decimal
        Public Property NnsMinValue As Decimal
        Public Property NnsMsg As String = ""
        Public Property NnsNextFocus As Boolean
        Public Property NnsOnlyChar As String = ""
        Public Property NnsSelAll As Boolean
        Public Property Nnsﾏｲﾅｽ As Boolean

        '****************************************************************************************************************************************************
        '入力文字のチェック
        '****************************************************************************************************************************************************
        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)

            ' Control characters such as Backspace skip both checks, so deletion and editing keys
            ' always pass through.
            If Not Char.IsControl(e.KeyChar) Then
                ' 数字のみ
                If NnsMode = USE_MODE.NUMERIC_ONLY AndAlso (e.KeyChar < "0"c OrElse e.KeyChar > "9"c) Then
                    ' In NUMERIC_ONLY mode a non-digit is rejected here, and the byte check below
                    ' cannot undo that, since Handled is only ever set to True.
                    e.Handled = True
                End If
                ' バイト数の上限（選択中の文字は置き換わる）
                Dim strNew As String = Text.Remove(SelectionStart, SelectionLength) & e.KeyChar
                ' The text is rebuilt as it would be after the key: the selection is removed and
                ' the key is appended at the end, which gives the same byte count as inserting it
                ' at the caret. Example: Text "ab" with "b" selected and key "あ" gives "aあ", which
                ' is 3 bytes. With NnsMaxByte 3 that passes, while a second full-width key would
                ' make 5 bytes and is dropped.
                If Encoding.GetEncoding("shift_jis").GetByteCount(strNew) > NnsMaxByte Then
                    e.Handled = True
                End If
            End If

            ' The base handler runs even for a rejected key, so KeyPress subscribers still see the
            ' event, with Handled set.
            MyBase.OnKeyPress(e)

        End Sub

    End Class

End Namespace
