'****************************************************************************************************************************************************
' 代替部品（スタブ）: 帳票エンジン DataDynamics.ActiveReports
'   本物の描画エンジンではない。埋め込みレイアウト（rpx）を読み、DataInitialize・FetchData・Format を起こし、
'   フィールドの値を DataField の一致するコントロールへ入れ、セクションを用紙に並べてページを作る。
'   ページはビューアで表示、ＰＤＦ出力（PDFsharp）、代替プリンター（ページ画像を printer フォルダへ書出し）へ。
'****************************************************************************************************************************************************
Namespace DataDynamics.ActiveReports

    Public Class ActiveReport

        Public Event DataInitialize(ByVal sender As Object, ByVal e As EventArgs)
        Public Event FetchData(ByVal sender As Object, ByVal eArgs As FetchEventArgs)

        Public ReadOnly Sections As New SectionCollection
        Public ReadOnly Fields As New FieldCollection
        Public ReadOnly Document As New Global.DataDynamics.ActiveReports.Document.Document

        Public Class FetchEventArgs
            Inherits EventArgs
            Public Property EOF As Boolean
        End Class

        Dim msngPaperWidth As Single                        ' 用紙（インチ）
        Dim msngPaperHeight As Single
        Dim msngMargin As Single
        Dim mstrFont As String
        Dim mobjPage As Global.DataDynamics.ActiveReports.Document.Page
        Dim msngY As Single                                 ' 次のセクションの位置

        '****************************************************************************************************************************************************
        'レイアウト読込（埋め込みリソース）
        '****************************************************************************************************************************************************
        Public Sub LoadLayout(ByVal objType As Type, ByVal strResource As String)

            Dim objXml As New XmlDocument
            Using objStream As Stream = objType.Assembly.GetManifestResourceStream(strResource)
                objXml.Load(objStream)
            End Using

            With objXml.DocumentElement
                msngPaperWidth = CSng(Val(.GetAttribute("PaperWidth")))
                msngPaperHeight = CSng(Val(.GetAttribute("PaperHeight")))
                msngMargin = CSng(Val(.GetAttribute("Margin")))
                mstrFont = .GetAttribute("FontName")
            End With

            For Each objSecNode As XmlElement In objXml.DocumentElement.SelectNodes("Section")
                Dim objSection As Section = CType(Activator.CreateInstance(Type.GetType("DataDynamics.ActiveReports." & objSecNode.GetAttribute("Type"))), Section)
                objSection.Name = objSecNode.GetAttribute("Name")
                objSection.Height = CSng(Val(objSecNode.GetAttribute("Height")))
                For Each objNode As XmlElement In objSecNode.SelectNodes("Control")
                    Dim objCtl As ARControl = CType(Activator.CreateInstance(Type.GetType("DataDynamics.ActiveReports." & objNode.GetAttribute("Type"))), ARControl)
                    objCtl.Name = objNode.GetAttribute("Name")
                    objCtl.Left = CSng(Val(objNode.GetAttribute("Left")))
                    objCtl.Top = CSng(Val(objNode.GetAttribute("Top")))
                    objCtl.Width = CSng(Val(objNode.GetAttribute("Width")))
                    objCtl.Height = CSng(Val(objNode.GetAttribute("Height")))
                    objCtl.Text = objNode.GetAttribute("Text")
                    objCtl.DataField = objNode.GetAttribute("DataField")
                    objCtl.FontSize = If(objNode.HasAttribute("FontSize"), CSng(Val(objNode.GetAttribute("FontSize"))), 7.0F)
                    objCtl.Bold = objNode.GetAttribute("Bold") = "True"
                    objCtl.Alignment = objNode.GetAttribute("Alignment")
                    objSection.Controls.Add(objCtl)
                Next
                Sections.Add(objSection)
            Next

        End Sub

        '****************************************************************************************************************************************************
        '帳票作成（データ読込とページ割付）
        '****************************************************************************************************************************************************
        Public Sub Run(ByVal blnSyncDocument As Boolean)

            RaiseEvent DataInitialize(Me, EventArgs.Empty)
            Document.Pages.Clear()
            mobjPage = Nothing

            Call subPrintSection(GetType(ReportHeader))
            Call subPrintSection(GetType(GroupHeader))

            Do
                Dim objArgs As New FetchEventArgs
                RaiseEvent FetchData(Me, objArgs)
                If objArgs.EOF Then Exit Do
                Call subPrintSection(GetType(Detail))
            Loop

            Call subPrintSection(GetType(GroupFooter))
            Call subPrintSection(GetType(ReportFooter))
            Call subEndPage()

            ' 総ページ数
            For Each objPage In Document.Pages
                For Each objItem In objPage.Items
                    If objItem.DataField = "PageCount" Then objItem.Text = CStr(Document.Pages.Count)
                Next
            Next

        End Sub

        ' 指定種類のセクションを値設定・Format の後に配置する（入らなければ改ページ）
        Private Sub subPrintSection(ByVal objKind As Type)

            For Each objSection As Section In Sections
                If objSection.GetType Is objKind Then
                    Call subBind(objSection)
                    objSection.subFormat()
                    If mobjPage Is Nothing OrElse msngY + objSection.Height > fncBottom() Then
                        Call subNewPage()
                    End If
                    Call subPlace(objSection)
                End If
            Next

        End Sub

        Private Function fncBottom() As Single

            Dim sngFooter As Single = 0
            For Each objSection As Section In Sections
                If TypeOf objSection Is PageFooter Then sngFooter += objSection.Height
            Next
            Return msngPaperHeight - msngMargin - sngFooter

        End Function

        Private Sub subNewPage()

            Call subEndPage()
            mobjPage = New Global.DataDynamics.ActiveReports.Document.Page(msngPaperWidth, msngPaperHeight, mstrFont)
            Document.Pages.Add(mobjPage)
            msngY = msngMargin
            For Each objSection As Section In Sections
                If TypeOf objSection Is PageHeader Then
                    Call subBind(objSection)
                    Call subPlace(objSection)
                End If
            Next

        End Sub

        Private Sub subEndPage()

            If mobjPage Is Nothing Then Exit Sub
            msngY = fncBottom()
            For Each objSection As Section In Sections
                If TypeOf objSection Is PageFooter Then
                    Call subBind(objSection)
                    Call subPlace(objSection)
                End If
            Next

        End Sub

        ' DataField の値をコントロールへ
        Private Sub subBind(ByVal objSection As Section)

            For Each objCtl As ARControl In objSection.Controls
                Select Case objCtl.DataField
                    Case "", "PageCount"
                    Case "PageNumber"
                        objCtl.Text = CStr(Document.Pages.Count + If(mobjPage Is Nothing, 1, 0))
                    Case Else
                        objCtl.Text = Convert.ToString(Fields(objCtl.DataField).Value)
                End Select
            Next

        End Sub

        Private Sub subPlace(ByVal objSection As Section)

            If objSection.Height <= 0 Then Exit Sub
            mobjPage.subAdd(objSection, msngMargin, msngY)
            Document.Bookmarks.AddRange(objSection.Bookmarks)
            objSection.Bookmarks.Clear()
            msngY += objSection.Height

        End Sub

    End Class

    '----------------------------------------------------------------------
    ' セクション
    '----------------------------------------------------------------------
    Public Class Section

        Public Name As String
        Public Height As Single                             ' インチ
        Public BackColor As Color = Color.Empty
        Public ReadOnly Controls As New List(Of ARControl)
        Friend ReadOnly Bookmarks As New List(Of String)

        Public Event Format(ByVal sender As Object, ByVal e As EventArgs)

        Public Sub AddBookmark(ByVal strLabel As String)
            Bookmarks.Add(strLabel)
        End Sub

        Friend Sub subFormat()
            RaiseEvent Format(Me, EventArgs.Empty)
        End Sub

    End Class

    Public Class ReportHeader : Inherits Section : End Class
    Public Class PageHeader : Inherits Section : End Class
    Public Class GroupHeader : Inherits Section : End Class
    Public Class Detail : Inherits Section : End Class
    Public Class GroupFooter : Inherits Section : End Class
    Public Class PageFooter : Inherits Section : End Class
    Public Class ReportFooter : Inherits Section : End Class

    Public Class SectionCollection
        Inherits ObjectModel.KeyedCollection(Of String, Section)
        Protected Overrides Function GetKeyForItem(ByVal objItem As Section) As String
            Return objItem.Name
        End Function
    End Class

    '----------------------------------------------------------------------
    ' コントロール（位置はセクション内のインチ、Line は (Left,Top)-(Left+Width,Top+Height)）
    '----------------------------------------------------------------------
    Public Class ARControl
        Public Name As String
        Public Left, Top, Width, Height As Single
        Public Text As String = ""
        Public DataField As String = ""
        Public FontSize As Single = 7.0F
        Public Bold As Boolean
        Public Alignment As String = ""                     ' Left / Center / Right
    End Class

    Public Class Label : Inherits ARControl : End Class
    Public Class TextBox : Inherits ARControl : End Class
    Public Class Line : Inherits ARControl : End Class

    '----------------------------------------------------------------------
    ' フィールド
    '----------------------------------------------------------------------
    Public Class Field
        Public Name As String
        Public Value As Object
    End Class

    Public Class FieldCollection
        Inherits ObjectModel.KeyedCollection(Of String, Field)
        Public Overloads Sub Add(ByVal strName As String)
            MyBase.Add(New Field With {.Name = strName})
        End Sub
        Protected Overrides Function GetKeyForItem(ByVal objItem As Field) As String
            Return objItem.Name
        End Function
    End Class

End Namespace

Namespace DataDynamics.ActiveReports.Document

    '----------------------------------------------------------------------
    ' 作成済みの帳票（ページの集まり）
    '----------------------------------------------------------------------
    Public Class Document

        Public ReadOnly Pages As New List(Of Page)
        Public ReadOnly Bookmarks As New List(Of String)

        ' 代替プリンター：各ページを PNG 画像として実行ファイルの横の printer フォルダへ書き出す
        Public Function Print(ByVal blnPrintDialog As Boolean, ByVal blnProgressDialog As Boolean) As Boolean

            ' This stub ignores both dialog flags and writes images instead of printing.
            ' ActiveReports would show a print dialog and a progress dialog when they are True.
            Dim strFolder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "printer")
            Dim strJob As String = Format(Now, "yyyyMMdd_HHmmss_fff")
            Directory.CreateDirectory(strFolder)
            For i As Integer = 0 To Pages.Count - 1
                Using objImage As Bitmap = Pages(i).fncImage(150)
                    objImage.Save(Path.Combine(strFolder, strJob & "_" & Format(i + 1, "000") & ".png"), Imaging.ImageFormat.Png)
                End Using
            Next
            Return True

        End Function

    End Class

    Public Class PageItem
        Public Bounds As RectangleF                         ' 用紙上のインチ
        Public Text As String
        Public DataField As String
        Public FontSize As Single
        Public Bold As Boolean
        Public Alignment As String
        Public IsLine As Boolean
        Public BackColor As Color = Color.Empty
    End Class

    Public Class Page

        Public ReadOnly Width As Single
        Public ReadOnly Height As Single
        Public ReadOnly Items As New List(Of PageItem)
        Dim mstrFont As String

        Public Sub New(ByVal sngWidth As Single, ByVal sngHeight As Single, ByVal strFont As String)
            Width = sngWidth
            Height = sngHeight
            mstrFont = strFont
        End Sub

        ' セクションの背景とコントロールを現在の値で写す
        Friend Sub subAdd(ByVal objSection As Global.DataDynamics.ActiveReports.Section, ByVal sngX As Single, ByVal sngY As Single)

            If objSection.BackColor <> Color.Empty Then
                Items.Add(New PageItem With {.Bounds = New RectangleF(sngX, sngY, Width - sngX * 2, objSection.Height), .BackColor = objSection.BackColor, .Text = ""})
            End If
            For Each objCtl In objSection.Controls
                Items.Add(New PageItem With {.Bounds = New RectangleF(sngX + objCtl.Left, sngY + objCtl.Top, objCtl.Width, objCtl.Height), _
                    .Text = objCtl.Text, .DataField = objCtl.DataField, .FontSize = objCtl.FontSize, .Bold = objCtl.Bold, _
                    .Alignment = objCtl.Alignment, .IsLine = TypeOf objCtl Is Global.DataDynamics.ActiveReports.Line})
            Next

        End Sub

        ' 指定解像度（dpi）の画像に描く
        Public Function fncImage(ByVal intDpi As Integer) As Bitmap

            Dim objImage As New Bitmap(CInt(Width * intDpi), CInt(Height * intDpi))
            objImage.SetResolution(intDpi, intDpi)
            Using g As Graphics = Graphics.FromImage(objImage), objFormat As New StringFormat
                g.Clear(Color.White)
                g.TextRenderingHint = Text.TextRenderingHint.AntiAlias
                objFormat.LineAlignment = StringAlignment.Center
                For Each objItem In Items
                    With objItem
                        Dim objRect As New RectangleF(.Bounds.X * intDpi, .Bounds.Y * intDpi, .Bounds.Width * intDpi, .Bounds.Height * intDpi)
                        If .BackColor <> Color.Empty Then
                            Using objBrush As New SolidBrush(.BackColor)
                                g.FillRectangle(objBrush, objRect)
                            End Using
                        ElseIf .IsLine Then
                            Using objPen As New Pen(Color.Black)
                                g.DrawLine(objPen, objRect.Left, objRect.Top, objRect.Right, objRect.Bottom)
                            End Using
                        Else
                            objFormat.Alignment = If(.Alignment = "Center", StringAlignment.Center, If(.Alignment = "Right", StringAlignment.Far, StringAlignment.Near))
                            Using objFont As New Font(mstrFont, .FontSize * intDpi / 72, If(.Bold, FontStyle.Bold, FontStyle.Regular), GraphicsUnit.Pixel)
                                g.DrawString(.Text, objFont, Brushes.Black, objRect, objFormat)
                            End Using
                        End If
                    End With
                Next
            End Using
            Return objImage

        End Function

    End Class

End Namespace

Namespace DataDynamics.ActiveReports.Viewer

    '----------------------------------------------------------------------
    ' ビューア：ページを縦に並べて表示する
    '----------------------------------------------------------------------
    Public Class Viewer
        Inherits UserControl

        Dim mobjDocument As Global.DataDynamics.ActiveReports.Document.Document

        Public Sub New()
            AutoScroll = True
            BackColor = Color.DimGray
        End Sub

        Public Property Document As Global.DataDynamics.ActiveReports.Document.Document
            Get
                Return mobjDocument
            End Get
            Set(ByVal value As Global.DataDynamics.ActiveReports.Document.Document)
                mobjDocument = value
                ' This stub shows only static page images, with no toolbar, zoom or search, unlike
                ' the ActiveReports viewer.
                Controls.Clear()
                Dim intY As Integer = 8
                For Each objPage In value.Pages
                    Dim objPicture As New PictureBox
                    objPicture.Image = objPage.fncImage(96)
                    objPicture.SizeMode = PictureBoxSizeMode.AutoSize
                    objPicture.Location = New Point(8, intY)
                    Controls.Add(objPicture)
                    intY += objPicture.Height + 8
                Next
            End Set
        End Property

    End Class

End Namespace

Namespace DataDynamics.ActiveReports.Export.Pdf

    '----------------------------------------------------------------------
    ' ＰＤＦ出力：各ページの画像を PDFsharp でページにする
    '----------------------------------------------------------------------
    Public Class PdfExport

        Public Sub Export(ByVal objDocument As Global.DataDynamics.ActiveReports.Document.Document, ByVal strFile As String)

            ' This stub turns each page into a 150 dpi image, so the PDF has no selectable text.
            ' ActiveReports' PdfExport writes text and lines as PDF content.
            Using objPdf As New PdfSharp.Pdf.PdfDocument
                For Each objPage In objDocument.Pages
                    Dim objPdfPage As PdfSharp.Pdf.PdfPage = objPdf.AddPage()
                    objPdfPage.Width = PdfSharp.Drawing.XUnit.FromInch(objPage.Width)
                    objPdfPage.Height = PdfSharp.Drawing.XUnit.FromInch(objPage.Height)
                    Using objImage As Bitmap = objPage.fncImage(150), objStream As New MemoryStream
                        objImage.Save(objStream, Imaging.ImageFormat.Png)
                        objStream.Position = 0
                        Using g As PdfSharp.Drawing.XGraphics = PdfSharp.Drawing.XGraphics.FromPdfPage(objPdfPage), _
                              objXImage As PdfSharp.Drawing.XImage = PdfSharp.Drawing.XImage.FromStream(objStream)
                            g.DrawImage(objXImage, 0, 0, objPdfPage.Width.Point, objPdfPage.Height.Point)
                        End Using
                    End Using
                Next
                objPdf.Save(strFile)
            End Using

        End Sub

    End Class

End Namespace
