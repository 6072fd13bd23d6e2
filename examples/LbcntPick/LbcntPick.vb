'****************************************************************************************************************************************************
' 呼出し元の例：マスタ 26（ラベルコントロールマスタ）をモード 0 で表示し、選択された行を出力する
'****************************************************************************************************************************************************
Module modLbcntPick

    <STAThread()> _
    Sub Main()

        Dim frmPick As New frmLBCNT_Out.mFrmLBCNT_OUT
        Dim i As Integer

        ' 入力項目
        frmPick.mintInMaster = 26                       ' ラベルコントロールマスター
        frmPick.mintInMode = 0                          ' 選択
        frmPick.mintInKaisya = 1                        ' 会社コード
        ' Items 1 to 50 are all enabled before the dialog opens, because every input has to be set
        ' before ShowDialog.
        For i = 1 To 50
            frmPick.mblnIn有効(i) = True                ' 有効項目
        Next i
        frmPick.mblnInCond1_Flag = True                 ' コード範囲
        frmPick.mstrInCond1_Name = "コード:"
        frmPick.mlngInCond1_From = 0
        frmPick.mlngInCond1_To = 9999
        frmPick.mlngInCond2_From = 0                    ' フィールド番号範囲（非表示）
        frmPick.mlngInCond2_To = 99

        ' ShowDialog blocks until the form closes, so the output fields read below hold the user's
        ' final choice.
        frmPick.ShowDialog()

        ' 戻り値
        Console.WriteLine("mblnOutFlag=" & frmPick.mblnOutFlag)
        Console.WriteLine("mlngOutCD=" & frmPick.mlngOutCD)
        Console.WriteLine("mstrOutNM=" & frmPick.mstrOutNM)

    End Sub

End Module
