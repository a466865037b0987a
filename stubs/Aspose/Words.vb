' Stand-in for Aspose.Words, a paid library that the registry refuses. Only the members that the
' program calls are here. Word, RTF and HTML/MHTML documents are laid out and saved as PDF by
' LibreOffice (soffice --headless --convert-to pdf); page counts and page orientation are read from
' that layout with PDFsharp. A document made with DocumentBuilder.InsertImage is written as a real
' .docx with the page setup it was given. Members that no job reaches throw NotSupportedException.
Imports System.Drawing
Imports System.IO.Compression
Imports System.Text
Imports System.Text.RegularExpressions
Imports PdfSharp.Pdf
Imports PdfSharp.Pdf.IO

Namespace Aspose.Words

    Public Enum LoadFormat
        Unknown
        Doc
        Docx
        Rtf
        Html
        Mhtml
    End Enum

    Public Enum SaveFormat
        Unknown
        Doc
        Docx
        Pdf
    End Enum

    Public Enum PaperSize
        A4
        Letter
    End Enum

    Public Enum Orientation
        Portrait
        Landscape
    End Enum

    Public Enum NodeType
        Any
        Document
        Section
        Body
        Paragraph
        Run
        Table
        Cell
        Shape
    End Enum

    Public Enum ImportFormatMode
        UseDestinationStyles
        KeepSourceFormatting
    End Enum

    Public Enum ParagraphAlignment
        Left
        Center
        Right
        Justify
    End Enum

    Public Class License
        Public Sub SetLicense(licenseName As String)
            Throw NotHere()
        End Sub
    End Class

    Public Class LoadOptions
        Public Property LoadFormat As LoadFormat = LoadFormat.Unknown
    End Class

    ''' <summary>
    ''' Paper, orientation and margins in points. New documents start on A4 with one-inch margins.
    ''' </summary>
    Public Class PageSetup
        Public Property PaperSize As PaperSize = PaperSize.A4
        Public Property Orientation As Orientation = Orientation.Portrait
        Public Property LeftMargin As Double = 72
        Public Property RightMargin As Double = 72
        Public Property TopMargin As Double = 72
        Public Property BottomMargin As Double = 72

        Private ReadOnly Property PaperWidth As Double
            Get
                Return If(PaperSize = PaperSize.Letter, 612.0, 595.3)
            End Get
        End Property

        Private ReadOnly Property PaperHeight As Double
            Get
                Return If(PaperSize = PaperSize.Letter, 792.0, 841.9)
            End Get
        End Property

        Public ReadOnly Property PageWidth As Double
            Get
                Return If(Orientation = Orientation.Landscape, PaperHeight, PaperWidth)
            End Get
        End Property

        Public ReadOnly Property PageHeight As Double
            Get
                Return If(Orientation = Orientation.Landscape, PaperWidth, PaperHeight)
            End Get
        End Property

        Friend ReadOnly Property State As String
            Get
                Return String.Join("|", PageWidth, PageHeight, LeftMargin, RightMargin, TopMargin, BottomMargin)
            End Get
        End Property
    End Class

    Public Class Node
        Private ReadOnly _document As Document

        Friend Sub New(doc As Document)
            _document = doc
        End Sub

        Public Overridable ReadOnly Property NodeType As NodeType
            Get
                ' Document does not override this, so a Document reports Any here, while in
                ' Aspose.Words a document's NodeType is NodeType.Document.
                Return NodeType.Any
            End Get
        End Property

        Public Overridable ReadOnly Property ParentNode As CompositeNode
            Get
                Throw NotHere()
            End Get
        End Property

        Public ReadOnly Property Document As Document
            Get
                ' A Document passes Nothing to this constructor, so a Document's own Document
                ' property is Nothing in this stub, while in Aspose.Words a document returns
                ' itself.
                Return _document
            End Get
        End Property
    End Class

    Public Class CompositeNode
        Inherits Node

        Friend Sub New(doc As Document)
            MyBase.New(doc)
        End Sub

        Public ReadOnly Property ChildNodes As NodeCollection
            Get
                Throw NotHere()
            End Get
        End Property

        Public ReadOnly Property FirstChild As Node
            Get
                Throw NotHere()
            End Get
        End Property

        Public ReadOnly Property HasChildNodes As Boolean
            Get
                Throw NotHere()
            End Get
        End Property

        Public Function AppendChild(newChild As Node) As Node
            Throw NotHere()
        End Function

        Public Function InsertAfter(newChild As Node, refChild As Node) As Node
            Throw NotHere()
        End Function

        Public Function RemoveChild(oldChild As Node) As Node
            Throw NotHere()
        End Function

        Public Overridable Function GetChildNodes(nodeType As NodeType, isDeep As Boolean) As NodeCollection
            Throw NotHere()
        End Function
    End Class

    Public Class NodeCollection
        Implements IEnumerable(Of Node)

        Private ReadOnly nodes As List(Of Node)

        Friend Sub New(nodes As IEnumerable(Of Node))
            Me.nodes = nodes.ToList()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return nodes.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As Node
            Get
                Return nodes(index)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of Node) Implements IEnumerable(Of Node).GetEnumerator
            Return nodes.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class Section
        Inherits CompositeNode

        Private Sub New()
            MyBase.New(Nothing)
        End Sub

        Public ReadOnly Property Body As Body
            Get
                Throw NotHere()
            End Get
        End Property
    End Class

    Public Class Body
        Inherits CompositeNode
        Implements IEnumerable(Of Node)

        Private Sub New()
            MyBase.New(Nothing)
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of Node) Implements IEnumerable(Of Node).GetEnumerator
            Throw NotHere()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Throw NotHere()
        End Function
    End Class

    Public Class ParagraphFormat
        Public Property LeftIndent As Double
        Public Property Alignment As ParagraphAlignment
    End Class

    Public Class Paragraph
        Inherits CompositeNode

        Private ReadOnly _format As New ParagraphFormat()

        Public Sub New(doc As Document)
            MyBase.New(doc)
            Throw NotHere()
        End Sub

        ''' <summary>
        ''' The block that holds an image of an HTML document; its indent is the page margin's.
        ''' </summary>
        Friend Sub New(doc As Document, blockOfImage As Boolean)
            MyBase.New(doc)
        End Sub

        Public Overrides ReadOnly Property NodeType As NodeType
            Get
                Return NodeType.Paragraph
            End Get
        End Property

        Public ReadOnly Property ParagraphFormat As ParagraphFormat
            Get
                Return _format
            End Get
        End Property

        Public ReadOnly Property IsEndOfSection As Boolean
            Get
                Throw NotHere()
            End Get
        End Property
    End Class

    Public Class Font
        Public Property Bold As Boolean
    End Class

    Public Class Run
        Inherits Node

        Public Sub New(doc As Document)
            MyBase.New(doc)
            Throw NotHere()
        End Sub

        Public Property Text As String
        Public ReadOnly Property Font As Font
        Public ReadOnly Property ParentParagraph As Paragraph
    End Class

    Public Class NodeImporter
        Public Sub New(srcDoc As Document, dstDoc As Document, importFormatMode As ImportFormatMode)
            Throw NotHere()
        End Sub

        Public Function ImportNode(srcNode As Node, isImportChildren As Boolean) As Node
            Throw NotHere()
        End Function
    End Class

    ''' <summary>
    ''' A document loaded from a Word, RTF, HTML or MHTML file, or built with DocumentBuilder.
    ''' </summary>
    Public Class Document
        Inherits CompositeNode

        Private ReadOnly _pageSetup As New PageSetup()
        Private ReadOnly _format As LoadFormat = LoadFormat.Unknown
        Private ReadOnly _source As String
        Private ReadOnly _folder As String
        Friend Html As String
        Friend ReadOnly Images As New List(Of InsertedImage)
        Private _layout As String
        Private _layoutState As String

        ''' <summary>
        ''' A blank document.
        ''' </summary>
        Public Sub New()
            MyBase.New(Nothing)
            _folder = NewWorkFolder()
        End Sub

        Public Sub New(fileName As String)
            Me.New(fileName, New LoadOptions())
        End Sub

        Public Sub New(fileName As String, loadOptions As LoadOptions)
            MyBase.New(Nothing)
            _folder = NewWorkFolder()
            If loadOptions.LoadFormat = LoadFormat.Mhtml Then
                Html = ReadMhtml(fileName, _folder)
                _format = LoadFormat.Mhtml
                Exit Sub
            End If
            ' Apart from Mhtml, the LoadFormat of the options is ignored. The format comes only
            ' from the first bytes of the file, so a file whose start does not match any of the
            ' checks below is refused whatever LoadFormat was asked for.
            Dim head(7) As Byte
            Using input As FileStream = File.OpenRead(fileName)
                input.Read(head, 0, head.Length)
            End Using
            Dim text As String = Encoding.ASCII.GetString(head).TrimStart()
            If head(0) = &H50 AndAlso head(1) = &H4B Then
                _format = LoadFormat.Docx
            ElseIf head(0) = &HD0 AndAlso head(1) = &HCF AndAlso head(2) = &H11 AndAlso head(3) = &HE0 Then
                _format = LoadFormat.Doc
            ElseIf text.StartsWith("{\rtf") Then
                _format = LoadFormat.Rtf
            ElseIf text.StartsWith("<") Then
                _format = LoadFormat.Html
                Html = File.ReadAllText(fileName)
                Exit Sub
            Else
                Throw New InvalidDataException("Unsupported file format: " & fileName)
            End If
            _source = fileName
        End Sub

        Public ReadOnly Property OriginalLoadFormat As LoadFormat
            Get
                Return _format
            End Get
        End Property

        Friend ReadOnly Property PageSetup As PageSetup
            Get
                Return _pageSetup
            End Get
        End Property

        Public ReadOnly Property Sections As IEnumerable(Of Section)
            Get
                Throw NotHere()
            End Get
        End Property

        ''' <summary>
        ''' The number of pages of the LibreOffice layout.
        ''' </summary>
        Public ReadOnly Property PageCount As Integer
            Get
                Using pdf As PdfDocument = PdfReader.Open(Layout(), PdfDocumentOpenMode.Import)
                    Return pdf.PageCount
                End Using
            End Get
        End Property

        ''' <summary>
        ''' The page (from 1) of the layout; it is landscape when it shows wider than high.
        ''' </summary>
        Public Function GetPageInfo(pageNumber As Integer) As Rendering.PageInfo
            Using pdf As PdfDocument = PdfReader.Open(Layout(), PdfDocumentOpenMode.Import)
                Dim page As PdfPage = pdf.Pages(pageNumber - 1)
                Dim turned As Boolean = (page.Rotate \ 90) Mod 2 <> 0
                Dim wide As Boolean = page.MediaBox.Width > page.MediaBox.Height
                Return New Rendering.PageInfo(wide Xor turned)
            End Using
        End Function

        Public Function Save(fileName As String) As Saving.SaveOutputParameters
            Select Case Path.GetExtension(fileName).ToLower
                Case ".docx"
                    Return Save(fileName, SaveFormat.Docx)
                Case ".pdf"
                    Return Save(fileName, SaveFormat.Pdf)
                Case Else
                    Throw NotHere()
            End Select
        End Function

        Public Function Save(fileName As String, saveOptions As Saving.SaveOptions) As Saving.SaveOutputParameters
            Return Save(fileName, saveOptions.SaveFormat)
        End Function

        Public Function Save(fileName As String, format As SaveFormat) As Saving.SaveOutputParameters
            Select Case format
                Case SaveFormat.Pdf
                    File.Copy(Layout(), fileName, True)
                Case SaveFormat.Docx
                    If _format = LoadFormat.Docx Then
                        File.Copy(_source, fileName, True)
                    ElseIf _format = LoadFormat.Unknown Then
                        WriteDocx(fileName)
                    Else
                        Throw NotHere()
                    End If
                Case Else
                    Throw NotHere()
            End Select
            Return New Saving.SaveOutputParameters()
        End Function

        ''' <summary>
        ''' LibreOffice fits the tables to their preferred widths when it lays the document out, so
        ''' there is nothing to do beforehand.
        ''' </summary>
        Public Sub UpdateTableLayout()
        End Sub

        ''' <summary>
        ''' Tables of an HTML document; Nothing when there is no table at that index.
        ''' </summary>
        Public Function GetChild(nodeType As NodeType, index As Integer, isDeep As Boolean) As Node
            If Html Is Nothing OrElse nodeType <> NodeType.Table Then Throw NotHere()
            ' isDeep is ignored; tables are counted by their tags anywhere in the HTML.
            If index >= HtmlTags("table").Count Then Return Nothing
            Return New Tables.Table(Me, index)
        End Function

        ''' <summary>
        ''' The images of an HTML document, as shapes.
        ''' </summary>
        Public Overrides Function GetChildNodes(nodeType As NodeType, isDeep As Boolean) As NodeCollection
            If Html Is Nothing OrElse nodeType <> NodeType.Shape Then Throw NotHere()
            ' isDeep is ignored: every img tag is returned even when it is False. Aspose.Words
            ' with False looks only at the document's direct children, which are sections, so it
            ' finds no shapes there.
            Return New NodeCollection(Enumerable.Range(0, HtmlTags("img").Count).Select(Function(i) New Drawing.Shape(Me, i)))
        End Function

        Public Function GetText() As String
            Throw NotHere()
        End Function

        Friend Function HtmlTags(name As String) As MatchCollection
            Return Regex.Matches(Html, "<" & name & "\b[^>]*>", RegexOptions.IgnoreCase)
        End Function

        ''' <summary>
        ''' Sets (or with Nothing removes) an attribute of the index-th tag of that name.
        ''' </summary>
        Friend Sub SetHtmlAttribute(tagName As String, index As Integer, attribute As String, value As String)
            Dim tag As Match = HtmlTags(tagName)(index)
            Dim pattern As String = "\s" & attribute & "\s*=\s*(""[^""]*""|'[^']*'|[^\s>]+)"
            Dim newTag As String = Regex.Replace(tag.Value, pattern, "", RegexOptions.IgnoreCase)
            If value IsNot Nothing Then
                newTag = Regex.Replace(newTag, "^<" & tagName, "<" & tagName & " " & attribute & "=""" & value & """", RegexOptions.IgnoreCase)
            End If
            Html = Html.Substring(0, tag.Index) & newTag & Html.Substring(tag.Index + tag.Length)
        End Sub

        Friend Function GetHtmlAttribute(tagName As String, index As Integer, attribute As String) As String
            Dim tag As Match = HtmlTags(tagName)(index)
            Dim found As Match = Regex.Match(tag.Value, "\s" & attribute & "\s*=\s*[""']?([^""'\s>]*)", RegexOptions.IgnoreCase)
            Return If(found.Success, found.Groups(1).Value, Nothing)
        End Function

        Friend ReadOnly Property Folder As String
            Get
                Return _folder
            End Get
        End Property

        Private Shared Function NewWorkFolder() As String
            Dim folder As String = Path.Combine(Path.GetTempPath(), "aspose-standin", Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(folder)
            Return folder
        End Function

        ''' <summary>
        ''' Lays the document out as PDF with LibreOffice, once for each state of the document.
        ''' </summary>
        Private Function Layout() As String
            Dim state As String = _pageSetup.State & "|" & Images.Count & "|" & If(Html, "")
            If _layout IsNot Nothing AndAlso state = _layoutState Then Return _layout
            Dim input As String
            Select Case _format
                Case LoadFormat.Html, LoadFormat.Mhtml
                    input = Path.Combine(_folder, "document.html")
                    File.WriteAllText(input, HtmlWithPageSetup(), New UTF8Encoding(False))
                Case LoadFormat.Unknown
                    input = Path.Combine(_folder, "document.docx")
                    WriteDocx(input)
                Case Else
                    input = Path.Combine(_folder, "document." & _format.ToString().ToLower())
                    File.Copy(_source, input, True)
            End Select
            _layout = LibreOffice.ConvertToPdf(input)
            _layoutState = state
            Return _layout
        End Function

        Private Function HtmlWithPageSetup() As String
            Dim ps As PageSetup = _pageSetup
            Dim style As String = String.Format(Globalization.CultureInfo.InvariantCulture,
                "<meta charset=""utf-8""><style>@page {{ size: {0}pt {1}pt; margin: {2}pt {3}pt {4}pt {5}pt }}</style>",
                ps.PageWidth, ps.PageHeight, ps.TopMargin, ps.RightMargin, ps.BottomMargin, ps.LeftMargin)
            Dim head As Match = Regex.Match(Html, "<head\b[^>]*>", RegexOptions.IgnoreCase)
            If head.Success Then Return Html.Insert(head.Index + head.Length, style)
            Return "<html><head>" & style & "</head><body>" & Html & "</body></html>"
        End Function

        ''' <summary>
        ''' Reads an MHTML file: its HTML part, with the parts it names by Content-ID saved beside it.
        ''' </summary>
        Private Shared Function ReadMhtml(fileName As String, folder As String) As String
            Dim message As MsgReader.Mime.Message = MsgReader.Mime.Message.Load(New FileInfo(fileName))
            If message.HtmlBody Is Nothing Then Throw New InvalidDataException("No HTML part in " & fileName)
            Dim html As String = message.HtmlBody.GetBodyAsText()
            Dim parts As New Stack(Of MsgReader.Mime.MessagePart)
            parts.Push(message.MessagePart)
            Dim n As Integer = 0
            While parts.Count > 0
                Dim part As MsgReader.Mime.MessagePart = parts.Pop()
                If part.IsMultiPart Then
                    For Each child In part.MessageParts
                        parts.Push(child)
                    Next
                ElseIf Not String.IsNullOrEmpty(part.ContentId) AndAlso part IsNot message.HtmlBody Then
                    n += 1
                    Dim name As String = "part" & n & Path.GetExtension(If(part.FileName, ""))
                    File.WriteAllBytes(Path.Combine(folder, name), part.Body)
                    html = html.Replace("cid:" & part.ContentId.Trim("<"c, ">"c), name)
                End If
            End While
            Return html
        End Function

        ''' <summary>
        ''' Writes a WordprocessingML package: one paragraph for each inserted image, at its size,
        ''' and a section with this page setup.
        ''' </summary>
        Private Sub WriteDocx(fileName As String)
            Const Rel As String = "http://schemas.openxmlformats.org/officeDocument/2006/relationships"
            Dim ps As PageSetup = _pageSetup
            Dim body As New StringBuilder()
            Dim rels As New StringBuilder()
            For i As Integer = 1 To Images.Count
                Dim img As InsertedImage = Images(i - 1)
                Dim cx As Long = CLng(img.Width * 12700), cy As Long = CLng(img.Height * 12700)
                rels.AppendFormat("<Relationship Id=""rImg{0}"" Type=""{1}/image"" Target=""media/image{0}.png""/>", i, Rel)
                body.AppendFormat("<w:p><w:r><w:drawing><wp:inline><wp:extent cx=""{1}"" cy=""{2}""/><wp:docPr id=""{0}"" name=""Picture {0}""/>" &
                    "<a:graphic><a:graphicData uri=""http://schemas.openxmlformats.org/drawingml/2006/picture""><pic:pic>" &
                    "<pic:nvPicPr><pic:cNvPr id=""{0}"" name=""image{0}.png""/><pic:cNvPicPr/></pic:nvPicPr>" &
                    "<pic:blipFill><a:blip r:embed=""rImg{0}""/><a:stretch><a:fillRect/></a:stretch></pic:blipFill>" &
                    "<pic:spPr><a:xfrm><a:off x=""0"" y=""0""/><a:ext cx=""{1}"" cy=""{2}""/></a:xfrm><a:prstGeom prst=""rect""><a:avLst/></a:prstGeom></pic:spPr>" &
                    "</pic:pic></a:graphicData></a:graphic></wp:inline></w:drawing></w:r></w:p>", i, cx, cy)
            Next
            body.AppendFormat("<w:sectPr><w:pgSz w:w=""{0}"" w:h=""{1}""{2}/><w:pgMar w:top=""{3}"" w:right=""{4}"" w:bottom=""{5}"" w:left=""{6}"" w:header=""0"" w:footer=""0"" w:gutter=""0""/></w:sectPr>",
                Twips(ps.PageWidth), Twips(ps.PageHeight), If(ps.Orientation = Orientation.Landscape, " w:orient=""landscape""", ""),
                Twips(ps.TopMargin), Twips(ps.RightMargin), Twips(ps.BottomMargin), Twips(ps.LeftMargin))
            If File.Exists(fileName) Then File.Delete(fileName)
            Using zip As New ZipArchive(File.Create(fileName), ZipArchiveMode.Create)
                AddEntry(zip, "[Content_Types].xml", "<Types xmlns=""http://schemas.openxmlformats.org/package/2006/content-types"">" &
                    "<Default Extension=""rels"" ContentType=""application/vnd.openxmlformats-package.relationships+xml""/>" &
                    "<Default Extension=""xml"" ContentType=""application/xml""/><Default Extension=""png"" ContentType=""image/png""/>" &
                    "<Override PartName=""/word/document.xml"" ContentType=""application/vnd.openxmlformats-officedocument.wordprocessingml.document.main+xml""/></Types>")
                AddEntry(zip, "_rels/.rels", "<Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships"">" &
                    "<Relationship Id=""rDoc"" Type=""" & Rel & "/officeDocument"" Target=""word/document.xml""/></Relationships>")
                AddEntry(zip, "word/_rels/document.xml.rels", "<Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships"">" & rels.ToString() & "</Relationships>")
                AddEntry(zip, "word/document.xml", "<w:document xmlns:w=""http://schemas.openxmlformats.org/wordprocessingml/2006/main"" xmlns:r=""" & Rel & """" &
                    " xmlns:wp=""http://schemas.openxmlformats.org/drawingml/2006/wordprocessingDrawing"" xmlns:a=""http://schemas.openxmlformats.org/drawingml/2006/main""" &
                    " xmlns:pic=""http://schemas.openxmlformats.org/drawingml/2006/picture""><w:body>" & body.ToString() & "</w:body></w:document>")
                For i As Integer = 1 To Images.Count
                    Using entry As Stream = zip.CreateEntry("word/media/image" & i & ".png").Open()
                        entry.Write(Images(i - 1).Png, 0, Images(i - 1).Png.Length)
                    End Using
                Next
            End Using
        End Sub

        Private Shared Function Twips(points As Double) As Long
            Return CLng(points * 20)
        End Function

        Private Shared Sub AddEntry(zip As ZipArchive, name As String, xml As String)
            Using writer As New StreamWriter(zip.CreateEntry(name).Open(), New UTF8Encoding(False))
                writer.Write("<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?>" & xml)
            End Using
        End Sub
    End Class

    ''' <summary>
    ''' An image inserted with DocumentBuilder: PNG data and its size in points.
    ''' </summary>
    Friend Class InsertedImage
        Friend Png As Byte()
        Friend Width As Double
        Friend Height As Double
    End Class

    Public Class DocumentBuilder
        Private ReadOnly _document As Document

        Public Sub New()
            Me.New(New Document())
        End Sub

        Public Sub New(doc As Document)
            _document = doc
        End Sub

        Public ReadOnly Property Document As Document
            Get
                Return _document
            End Get
        End Property

        Public ReadOnly Property PageSetup As PageSetup
            Get
                Return _document.PageSetup
            End Get
        End Property

        ''' <summary>
        ''' Adds the image in a paragraph of its own, at its size from its resolution.
        ''' </summary>
        Public Function InsertImage(image As Image) As Drawing.Shape
            If _document.OriginalLoadFormat <> LoadFormat.Unknown Then Throw NotHere()
            Dim dpiX As Double = If(image.HorizontalResolution > 0, image.HorizontalResolution, 96)
            Dim dpiY As Double = If(image.VerticalResolution > 0, image.VerticalResolution, 96)
            Using png As New MemoryStream()
                image.Save(png, Imaging.ImageFormat.Png)
                _document.Images.Add(New InsertedImage With {.Png = png.ToArray(), .Width = image.Width / dpiX * 72, .Height = image.Height / dpiY * 72})
            End Using
            ' Always Nothing in this stub, while Aspose.Words returns the Shape it inserted. A
            ' caller that uses the result will meet a null reference.
            Return Nothing
        End Function
    End Class

    ''' <summary>
    ''' Runs LibreOffice headless, one conversion at a time.
    ''' </summary>
    Friend Module LibreOffice
        Private ReadOnly Busy As New Object()

        Friend Function ConvertToPdf(input As String) As String
            Dim outDir As String = Path.GetDirectoryName(input)
            Dim output As String = Path.ChangeExtension(input, ".pdf")
            If File.Exists(output) Then File.Delete(output)
            Dim profile As String = New Uri(Path.Combine(Path.GetTempPath(), "aspose-standin-libreoffice")).AbsoluteUri
            ' HTML is opened in Writer itself: the web view would print its text invisibly.
            Dim filters As String = If(input.EndsWith(".html"), "--infilter=""HTML (StarWriter)"" --convert-to pdf:writer_pdf_Export", "--convert-to pdf")
            Dim info As New ProcessStartInfo("soffice", String.Format("-env:UserInstallation={0} --headless {1} --outdir ""{2}"" ""{3}""", profile, filters, outDir, input))
            info.UseShellExecute = False
            info.RedirectStandardOutput = True
            info.RedirectStandardError = True
            SyncLock Busy
                Using soffice As Process = Process.Start(info)
                    soffice.StandardError.ReadToEndAsync()
                    soffice.StandardOutput.ReadToEnd()
                    soffice.WaitForExit()
                End Using
            End SyncLock
            If Not File.Exists(output) Then Throw New InvalidDataException("LibreOffice could not lay out " & Path.GetFileName(input))
            Return output
        End Function
    End Module

End Namespace

Namespace Aspose.Words.Rendering

    Public Class PageInfo
        Private ReadOnly _landscape As Boolean

        Friend Sub New(landscape As Boolean)
            _landscape = landscape
        End Sub

        Public ReadOnly Property Landscape As Boolean
            Get
                Return _landscape
            End Get
        End Property
    End Class

End Namespace

Namespace Aspose.Words.Saving

    Public MustInherit Class SaveOptions
        Public Property SaveFormat As SaveFormat
    End Class

    Public Class PdfSaveOptions
        Inherits SaveOptions
        Public Sub New()
            SaveFormat = SaveFormat.Pdf
        End Sub
    End Class

    Public Class OoxmlSaveOptions
        Inherits SaveOptions
        Public Sub New()
            SaveFormat = SaveFormat.Docx
        End Sub
    End Class

    Public Class DocSaveOptions
        Inherits SaveOptions
        Public Sub New()
            SaveFormat = SaveFormat.Doc
        End Sub
    End Class

    Public Class SaveOutputParameters
    End Class

End Namespace

Namespace Aspose.Words.Drawing

    Public Enum ShapeType
        NonPrimitive
        Image
    End Enum

    ''' <summary>
    ''' An image of an HTML document (its index-th img tag). Sizes are in points; a CSS pixel is
    ''' three quarters of a point.
    ''' </summary>
    Public Class Shape
        Inherits Node

        Private ReadOnly index As Integer

        Friend Sub New(doc As Document, index As Integer)
            MyBase.New(doc)
            Me.index = index
        End Sub

        Public Overrides ReadOnly Property NodeType As NodeType
            Get
                Return NodeType.Shape
            End Get
        End Property

        Public ReadOnly Property ShapeType As ShapeType
            Get
                Return ShapeType.Image
            End Get
        End Property

        Public ReadOnly Property IsInline As Boolean
            Get
                ' Fixed in this stub: every shape reports inline, whatever its HTML styling. In
                ' Aspose.Words this reflects the shape's wrap type.
                Return True
            End Get
        End Property

        Public Property AspectRatioLocked As Boolean

        Public ReadOnly Property DistanceLeft As Double
            Get
                Return 0
            End Get
        End Property

        Public Overrides ReadOnly Property ParentNode As CompositeNode
            Get
                ' Gives a new, detached Paragraph on each call, so two calls never return the same
                ' object and changes to it reach nothing. Aspose.Words returns the node that
                ' actually holds the shape.
                Return New Paragraph(Document, True)
            End Get
        End Property

        Public Property Width As Double
            Get
                Return Size(0)
            End Get
            Set(value As Double)
                Dim oldSize As Double() = Size()
                ' Width is stored as CSS pixels. For example, 300 points is written as
                ' width="400".
                Document.SetHtmlAttribute("img", index, "width", CStr(Math.Round(value / 0.75)))
                If AspectRatioLocked AndAlso oldSize(0) > 0 Then
                    ' Only the Width setter keeps the proportions. With width 400px and height
                    ' 200px, setting Width to 150 points writes width="200" and height="100". The
                    ' Height setter below never touches the width.
                    Document.SetHtmlAttribute("img", index, "height", CStr(Math.Round(oldSize(1) * value / oldSize(0) / 0.75)))
                End If
            End Set
        End Property

        Public Property Height As Double
            Get
                Return Size(1)
            End Get
            Set(value As Double)
                Document.SetHtmlAttribute("img", index, "height", CStr(Math.Round(value / 0.75)))
            End Set
        End Property

        ''' <summary>
        ''' Width and height from the tag, else from the picture file beside the document.
        ''' </summary>
        Private Function Size() As Double()
            Dim w As String = Document.GetHtmlAttribute("img", index, "width")
            Dim h As String = Document.GetHtmlAttribute("img", index, "height")
            Dim width, height As Double
            Double.TryParse(w, width)
            Double.TryParse(h, height)
            Dim src As String = Document.GetHtmlAttribute("img", index, "src")
            If (width = 0 OrElse height = 0) AndAlso src IsNot Nothing AndAlso File.Exists(Path.Combine(Document.Folder, src)) Then
                Using picture As Image = Image.FromFile(Path.Combine(Document.Folder, src))
                    If width = 0 AndAlso height = 0 Then
                        width = picture.Width
                        height = picture.Height
                    ElseIf width = 0 Then
                        width = height * picture.Width / picture.Height
                    Else
                        height = width * picture.Height / picture.Width
                    End If
                End Using
            End If
            Return {width * 0.75, height * 0.75}
        End Function
    End Class

End Namespace

Namespace Aspose.Words.Tables

    Public Enum AutoFitBehavior
        AutoFitToContents
        AutoFitToWindow
        FixedColumnWidths
    End Enum

    Public Enum CellMerge
        None
        First
        Previous
    End Enum

    Public Enum CellVerticalAlignment
        Top
        Center
        Bottom
    End Enum

    ''' <summary>
    ''' A table of an HTML document (its index-th table tag).
    ''' </summary>
    Public Class Table
        Inherits CompositeNode

        Private ReadOnly index As Integer

        Friend Sub New(doc As Document, index As Integer)
            MyBase.New(doc)
            Me.index = index
        End Sub

        Public Overrides ReadOnly Property NodeType As NodeType
            Get
                Return NodeType.Table
            End Get
        End Property

        ''' <summary>
        ''' Nothing in this stub reads this value. The LibreOffice layout sizes table columns the
        ''' same way whether it is True or False.
        ''' </summary>
        Public Property AllowAutoFit As Boolean = True

        ''' <summary>
        ''' AutoFitToWindow makes the table as wide as the page between its margins.
        ''' </summary>
        Public Sub AutoFit(behavior As AutoFitBehavior)
            If behavior <> AutoFitBehavior.AutoFitToWindow Then Throw NotHere()
            ' Drops the table's whole inline style attribute, not just its width, before setting
            ' width="100%". In Aspose.Words, AutoFitToWindow changes only the table's preferred
            ' width and fitting.
            Document.SetHtmlAttribute("table", index, "style", Nothing)
            Document.SetHtmlAttribute("table", index, "width", "100%")
        End Sub
    End Class

    Public Class Shading
        Public Property BackgroundPatternColor As System.Drawing.Color
        Public Sub ClearFormatting()
            Throw NotHere()
        End Sub
    End Class

    Public Class CellFormat
        Public Property HorizontalMerge As CellMerge
        Public Property VerticalAlignment As CellVerticalAlignment
        Public Property LeftPadding As Double
        Public ReadOnly Property Shading As Shading
    End Class

    Public Class Cell
        Inherits CompositeNode

        Private Sub New()
            MyBase.New(Nothing)
        End Sub

        Public ReadOnly Property CellFormat As CellFormat
    End Class

End Namespace
