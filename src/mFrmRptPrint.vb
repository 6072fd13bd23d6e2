'****************************************************************************************************************************************************
' 帳票出力フォーム
'   gDBTable を RptLbcnt_Out で帳票にし、gintPrintType（1:表示 2:即印字 3:ＰＤＦ）に従って出力する
'****************************************************************************************************************************************************
Public Class mFrmRptPrint

    '****************************************************************************************************************************************************
    'フォームロード処理
    '****************************************************************************************************************************************************
    Private Sub mFrmRptPrint_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim objRpt As New RptLbcnt_Out

        ' 帳票作成
        objRpt.Run(False)

        ' Run has already built every page, so each branch works on the finished Document. Any
        ' other value leaves the viewer empty.
        Select Case gintPrintType
            Case 1                                          ' 表示
                Viewer1.Document = objRpt.Document
            Case 2                                          ' 即印字
                ' This prints without a dialog. The form still opens, and the Shown handler closes
                ' it.
                objRpt.Document.Print(False, False)
            Case 3                                          ' ＰＤＦ書出し後に表示
                Dim objPdf As New DataDynamics.ActiveReports.Export.Pdf.PdfExport
                ' The export writes to the name left by pfcCSV_Write_Main, so that call must have
                ' succeeded first.
                objPdf.Export(objRpt.Document, gobjCommDB.mstrCSV_Write_File_Name)
                Viewer1.Document = objRpt.Document
        End Select

    End Sub

    '****************************************************************************************************************************************************
    '即印字の時は表示せずに閉じる
    '****************************************************************************************************************************************************
    Private Sub mFrmRptPrint_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' Printing already finished in Load, so the form only appears briefly before closing.
        If gintPrintType = 2 Then
            Me.Close()
        End If

    End Sub

End Class
