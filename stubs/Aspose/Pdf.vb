' Stand-in for Aspose.Pdf and Aspose.Pdf.Facades, a paid library that the registry refuses.
' Only the members that the program calls are here. The ones the program's jobs reach (open, page
' count, append pages, page rotation, save, bookmarks, viewer preference) hand the work on to
' PDFsharp; the others throw NotSupportedException.
Imports PdfSharp.Pdf
Imports PdfSharp.Pdf.IO

Namespace Aspose

    Friend Module StandIn
        Friend Function NotHere() As NotSupportedException
            Return New NotSupportedException("Not part of the stand-in: no job of the program reaches this member.")
        End Function
    End Module

End Namespace

Namespace Aspose.Pdf

    Public Enum Rotation
        None = 0
        on90 = 1
        on180 = 2
        on270 = 3
    End Enum

    Public Enum Permissions
        PrintDocument = 4
    End Enum

    Public Enum CryptoAlgorithm
        AESx128
    End Enum

    Public Enum HorizontalAlignment
        None
        Left
        Center
        Right
    End Enum

    Public Enum VerticalAlignment
        None
        Top
        Center
        Bottom
    End Enum

    Public Class License
        Public Sub SetLicense(licenseName As String)
            Throw NotHere()
        End Sub
    End Class

    ''' <summary>
    ''' A PDF document held by PDFsharp, opened for modification.
    ''' </summary>
    Public Class Document
        Implements IDisposable

        Friend PdfDoc As PdfDocument

        Public Sub New()
            PdfDoc = New PdfDocument()
        End Sub

        Public Sub New(filename As String)
            Using input As New FileStream(filename, FileMode.Open, FileAccess.Read)
                PdfDoc = Open(input, PdfDocumentOpenMode.Modify)
            End Using
        End Sub

        Friend Sub New(input As Stream)
            PdfDoc = Open(input, PdfDocumentOpenMode.Modify)
        End Sub

        ''' <summary>
        ''' Reads the whole stream first, so the file is not held open by PDFsharp.
        ''' </summary>
        Friend Shared Function Open(input As Stream, mode As PdfDocumentOpenMode) As PdfDocument
            Dim buffer As New MemoryStream()
            input.Position = 0
            input.CopyTo(buffer)
            buffer.Position = 0
            Return PdfReader.Open(buffer, mode)
        End Function

        ''' <summary>
        ''' The document as PDF bytes. PDFsharp saves a document only once, so it is read back from
        ''' those bytes to stay usable, as this library's documents are after a save.
        ''' </summary>
        Private Function ToBytes() As Byte()
            Dim data As Byte()
            Using buffer As New MemoryStream()
                PdfDoc.Save(buffer, False)
                data = buffer.ToArray()
            End Using
            ' The PDFsharp document is replaced on every save. Page objects taken from Pages
            ' before a save still wrap pages of the disposed document, so changes made through
            ' them no longer reach later saves. Aspose.Pdf instead keeps one document object
            ' across saves.
            PdfDoc.Dispose()
            PdfDoc = Open(New MemoryStream(data), PdfDocumentOpenMode.Modify)
            Return data
        End Function

        ''' <summary>
        ''' PDFsharp copies pages only out of a document opened for import.
        ''' </summary>
        Friend Function ImportCopy() As PdfDocument
            Return Open(New MemoryStream(ToBytes()), PdfDocumentOpenMode.Import)
        End Function

        Public ReadOnly Property Pages As PageCollection
            Get
                Return New PageCollection(Me)
            End Get
        End Property

        Public ReadOnly Property Outlines As OutlineCollection
            Get
                Throw NotHere()
            End Get
        End Property

        Public ReadOnly Property Info As DocumentInfo
            Get
                Throw NotHere()
            End Get
        End Property

        Public Sub Save(outputFileName As String)
            File.WriteAllBytes(outputFileName, ToBytes())
        End Sub

        Friend Sub Save(output As Stream)
            Dim data As Byte() = ToBytes()
            output.SetLength(0)
            output.Write(data, 0, data.Length)
            output.Flush()
        End Sub

        Public Sub Encrypt(userPassword As String, ownerPassword As String, permissions As Permissions, cryptoAlgorithm As CryptoAlgorithm, usePdf20 As Boolean)
            Throw NotHere()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            PdfDoc.Dispose()
        End Sub
    End Class

    ''' <summary>
    ''' The pages of a document, numbered from 1.
    ''' </summary>
    Public Class PageCollection
        Implements IEnumerable(Of Page)

        Private ReadOnly owner As Document

        Friend Sub New(owner As Document)
            Me.owner = owner
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return owner.PdfDoc.PageCount
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As Page
            Get
                Return New Page(owner.PdfDoc.Pages(index - 1))
            End Get
        End Property

        ''' <summary>
        ''' Appends copies of all pages of another document.
        ''' </summary>
        Public Sub Add(pages As PageCollection)
            ' ImportCopy saves the source through ToBytes, so appending its pages also replaces
            ' the source's PDFsharp document. Page objects already taken from the source are
            ' affected in the same way as after a save.
            Using source As PdfDocument = pages.owner.ImportCopy()
                For Each sourcePage As PdfPage In source.Pages
                    owner.PdfDoc.AddPage(sourcePage)
                Next
            End Using
        End Sub

        Public Function Add() As Page
            Throw NotHere()
        End Function

        Public Function Add(page As Page) As Page
            Throw NotHere()
        End Function

        Public Sub Delete(index As Integer)
            Throw NotHere()
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of Page) Implements IEnumerable(Of Page).GetEnumerator
            Return owner.PdfDoc.Pages.Cast(Of PdfPage).Select(Function(p) New Page(p)).GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class Page
        Friend ReadOnly PdfPage As PdfPage

        Friend Sub New(page As PdfPage)
            PdfPage = page
        End Sub

        ''' <summary>
        ''' The page's /Rotate value in quarter turns.
        ''' </summary>
        Public Property Rotate As Rotation
            Get
                Return CType((((PdfPage.Rotate Mod 360) + 360) Mod 360) \ 90, Rotation)
            End Get
            Set(value As Rotation)
                PdfPage.Rotate = CInt(value) * 90
            End Set
        End Property

        Public ReadOnly Property Paragraphs As Paragraphs
            Get
                Throw NotHere()
            End Get
        End Property

        Public ReadOnly Property PageInfo As PageInfo
            Get
                Throw NotHere()
            End Get
        End Property

        Public ReadOnly Property Annotations As Annotations.AnnotationCollection
            Get
                Throw NotHere()
            End Get
        End Property

        Public ReadOnly Property Resources As Resources
            Get
                Throw NotHere()
            End Get
        End Property

        Public Sub AddStamp(stamp As Stamp)
            Throw NotHere()
        End Sub

        Public Sub Accept(absorber As Object)
            Throw NotHere()
        End Sub

        Public Function GetPageRect(includingMargins As Boolean) As Rectangle
            Throw NotHere()
        End Function
    End Class

    Public Class Paragraphs
        Public Sub Add(paragraph As Object)
            Throw NotHere()
        End Sub
    End Class

    Public Class PageInfo
        Public Property IsLandscape As Boolean
    End Class

    Public Class Resources
        Public ReadOnly Property Images As ICollection(Of Object)
            Get
                Throw NotHere()
            End Get
        End Property
    End Class

    Public Class DocumentInfo
        Public Property Title As String
        Public Property Author As String
        Public Sub Add(key As String, value As String)
            Throw NotHere()
        End Sub
    End Class

    Public Class OutlineCollection
        Public Sub Add(item As OutlineItemCollection)
            Throw NotHere()
        End Sub
    End Class

    Public Class OutlineItemCollection
        Public Property Title As String
        Public Property Action As Annotations.GoToAction
        Public Sub New(outlines As OutlineCollection)
            Throw NotHere()
        End Sub
        Public Sub Add(item As OutlineItemCollection)
            Throw NotHere()
        End Sub
    End Class

    Public Class Rectangle
        Public Property Width As Double
        Public Property Height As Double
        Public Sub New(llx As Double, lly As Double, urx As Double, ury As Double)
            Throw NotHere()
        End Sub
    End Class

    Public Class Color
        Public Shared ReadOnly Property Black As Color
            Get
                Throw NotHere()
            End Get
        End Property
        Public Shared ReadOnly Property Blue As Color
            Get
                Throw NotHere()
            End Get
        End Property
        Public Shared Function FromRgb(color As System.Drawing.Color) As Color
            Throw NotHere()
        End Function
    End Class

    Public MustInherit Class Stamp
        Public Property Background As Boolean
        Public Property Opacity As Double
        Public Property YIndent As Double
        Public Property TopMargin As Double
        Public Property RightMargin As Double
        Public Property Width As Double
        Public Property Height As Double
        Public Property RotateAngle As Double
        Public Property HorizontalAlignment As HorizontalAlignment
        Public Property VerticalAlignment As VerticalAlignment
        Public Sub setStampId(id As Integer)
            Throw NotHere()
        End Sub
    End Class

    Public Class TextStamp
        Inherits Stamp
        Public Property Value As String
        Public Property TextState As Text.TextState
        Public Sub New(value As String)
            Throw NotHere()
        End Sub
    End Class

    Public Class ImageStamp
        Inherits Stamp
        Public Sub New(imageFile As String)
            Throw NotHere()
        End Sub
    End Class

End Namespace

Namespace Aspose.Pdf.Text

    Public Enum FontStyles
        Regular
        Bold
        Italic
    End Enum

    Public Class Font
    End Class

    Public Class FontRepository
        Public Shared Function FindFont(fontName As String) As Font
            Throw NotHere()
        End Function
    End Class

    Public Class TextState
        Public Property Font As Font
        Public Property FontSize As Single
        Public Property FontStyle As FontStyles
        Public Property ForegroundColor As Aspose.Pdf.Color
        Public Sub New()
            Throw NotHere()
        End Sub
        Public Function MeasureString(text As String) As Double
            Throw NotHere()
        End Function
    End Class

    Public Class TextFragment
        Public Sub New(text As String)
            Throw NotHere()
        End Sub
    End Class

    Public Class TextFragmentAbsorber
        Public Sub New()
            Throw NotHere()
        End Sub
    End Class

    Public Class TextAbsorber
        Public ReadOnly Property Text As String
        Public Sub New()
            Throw NotHere()
        End Sub
    End Class

End Namespace

Namespace Aspose.Pdf.Annotations

    Public Enum TextIcon
        Comment
    End Enum

    Public Enum AnnotationFlags
        [Default] = 0
    End Enum

    Public Class Annotation
        Public Property Name As String
    End Class

    Public Class AnnotationCollection
        Implements IEnumerable(Of Annotation)
        Public Sub Add(annotation As Annotation)
            Throw NotHere()
        End Sub
        Public Sub Remove(annotation As Annotation)
            Throw NotHere()
        End Sub
        Public Function GetEnumerator() As IEnumerator(Of Annotation) Implements IEnumerable(Of Annotation).GetEnumerator
            Throw NotHere()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Throw NotHere()
        End Function
    End Class

    Public Class TextAnnotation
        Inherits Annotation
        Public Property Title As String
        Public Property Contents As String
        Public Property Icon As TextIcon
        Public Property Color As Aspose.Pdf.Color
        Public Property Flags As AnnotationFlags
        Public Property ZIndex As Integer
        Public Property VerticalAlignment As Aspose.Pdf.VerticalAlignment
        Public Property HorizontalAlignment As Aspose.Pdf.HorizontalAlignment
        Public Sub New(page As Aspose.Pdf.Page, rect As Aspose.Pdf.Rectangle)
            Throw NotHere()
        End Sub
    End Class

    Public Class GoToAction
        Public Sub New(page As Aspose.Pdf.Page)
            Throw NotHere()
        End Sub
    End Class

End Namespace

Namespace Aspose.Pdf.Devices

    Public Class Resolution
        Public Sub New(value As Integer)
            Throw NotHere()
        End Sub
    End Class

    Public Class JpegDevice
        Public Sub New(resolution As Resolution, quality As Integer)
            Throw NotHere()
        End Sub
        Public Sub Process(page As Aspose.Pdf.Page, output As Stream)
            Throw NotHere()
        End Sub
    End Class

End Namespace

Namespace Aspose.Pdf.Forms

    Public Class PKCS7Detached
        Public Sub New(pfxFile As String, password As String)
            Throw NotHere()
        End Sub
    End Class

End Namespace

Namespace Aspose.Pdf.Facades

    ''' <summary>
    ''' One outline entry: its title, the page it opens (from 1) and the destination view, one of
    ''' the PDF explicit destination names (XYZ, Fit, FitH, FitV, FitR, FitB, FitBH, FitBV).
    ''' </summary>
    Public Class Bookmark
        Public Property Title As String
        Public Property PageNumber As Integer
        Public Property PageDisplay As String = "XYZ"
    End Class

    Public Class Bookmarks
        Inherits List(Of Bookmark)
    End Class

    ''' <summary>
    ''' Base of the facades: binds a PDF from a stream and saves it back into a stream.
    ''' </summary>
    Public MustInherit Class PdfFacade
        Implements IDisposable

        Private _document As Aspose.Pdf.Document

        Public ReadOnly Property Document As Aspose.Pdf.Document
            Get
                Return _document
            End Get
        End Property

        Public Sub BindPdf(input As Stream)
            _document = New Aspose.Pdf.Document(input)
        End Sub

        Public Sub BindPdf(inputFile As String)
            Throw NotHere()
        End Sub

        Public Sub Save(output As Stream)
            _document.Save(output)
        End Sub

        Public Sub Save(outputFile As String)
            Throw NotHere()
        End Sub

        Public Sub Close()
            If _document IsNot Nothing Then _document.Dispose()
            _document = Nothing
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

    Public Class PdfBookmarkEditor
        Inherits PdfFacade

        Public Sub DeleteBookmarks()
            Document.PdfDoc.Outlines.Clear()
        End Sub

        Public Sub CreateBookmarks(bookmark As Bookmark)
            Dim outline As PdfOutline = Document.PdfDoc.Outlines.Add(bookmark.Title, Document.PdfDoc.Pages(bookmark.PageNumber - 1))
            ' The name is matched to PDFsharp's PdfPageDestinationType ignoring case, so "XYZ"
            ' gives Xyz, and a name outside that enum throws ArgumentException. No left, top or
            ' zoom is set, unlike Aspose.Pdf's Bookmark, which also carries PageDisplay_Left,
            ' PageDisplay_Top and PageDisplay_Zoom for the destination.
            outline.PageDestinationType = [Enum].Parse(GetType(PdfPageDestinationType), bookmark.PageDisplay, True)
        End Sub
    End Class

    Public Class PdfContentEditor
        Inherits PdfFacade

        ''' <summary>
        ''' 32 opens the document with the bookmarks (outlines) pane shown.
        ''' </summary>
        Public Sub ChangeViewerPreference(viewerPreference As Integer)
            ' Only the single value 32 is handled. Any other value, including 32 combined with
            ' further ViewerPreference flags, throws here, where Aspose.Pdf accepts its flags in
            ' combination.
            Select Case viewerPreference
                Case 32
                    Document.PdfDoc.PageMode = PdfPageMode.UseOutlines
                Case Else
                    Throw NotHere()
            End Select
        End Sub

        Public Function GetStamps(pageNumber As Integer) As StampInfo()
            Throw NotHere()
        End Function

        Public Sub DeleteStampByIds(ParamArray stampIds As Integer())
            Throw NotHere()
        End Sub
    End Class

    Public Class StampInfo
        Public ReadOnly Property StampId As Integer
    End Class

    Public Class PdfFileSignature
        Inherits PdfFacade

        Public Function ContainsSignature() As Boolean
            Throw NotHere()
        End Function

        Public Sub SetCertificate(pfxFile As String, password As String)
            Throw NotHere()
        End Sub

        Public Sub Sign(page As Integer, reason As String, contact As String, location As String, visible As Boolean, annotRect As System.Drawing.Rectangle, signature As Aspose.Pdf.Forms.PKCS7Detached)
            Throw NotHere()
        End Sub
    End Class

End Namespace
