' Converts Word, Excel, image and Outlook inputs to PDF or Word files with the Aspose Words, Cells
' and Pdf libraries, and inspects or edits PDFs: page counts, rotation, splitting, joining, blank
' pages, bookmarks, notes, signatures and numbered stamps. Most members take file paths, open the
' file with the matching library and report failure by returning False, zero or Nothing rather
' than throwing. Several conversions share one pattern: build an A4 Words document around an
' image, save it as a temporary .docx, reload it and save it as PDF. Stamp helpers find their
' marks by numeric stamp ids, so the code that adds a stamp and the code that removes it must use
' the same ids. Licensing3rdParties applies one licence file to all three libraries.
Imports System.IO
Imports Aspose.Words
Imports Aspose.Words.Saving
Imports Aspose.Cells
Imports Aspose.Cells.Rendering
Imports Aspose.Pdf
Imports Aspose.Pdf.Text

Module modAspose
    ''' <summary>
    ''' Upper-cased section titles, appended by AddIndexSection each time it adds a section row;
    ''' public so callers can read the sections added so far.
    ''' </summary>
    Public losSections As New List(Of String)
    ''' <summary>
    ''' Read by AddIndexSection to choose centred, grey-shaded section rows over left-aligned rows
    ''' with cleared shading; starts False.
    ''' </summary>
    Private ApplyIndexFormatting As Boolean = False

    ''' <summary>
    ''' Converts one input file to outputFileName and returns True on success; on any exception it
    ''' stores the message in errOutput and returns False. The branch is chosen from the input
    ''' extension first (Word, then Excel) and only then from contentType (image, then outlook), so
    ''' a .doc file labelled as an image still takes the Word route. SheetName is only used for
    ''' Excel input.
    ''' </summary>
    Public Function AsposeDocConversion(contentType As String, inputFileName As String, outputFileName As String, SheetName As String, Optional ByRef errOutput As String = Nothing, Optional FlattenPDF As Boolean = False) As Boolean
        AsposeDocConversion = False

        Try
            Dim saveOptions As Object = Nothing
            ' Extension without its dot and lower-cased, e.g. "Report.DOCX" gives "docx";
            ' outputFormat is derived the same way from the output path.
            Dim sourceFormat As String = Path.GetExtension(inputFileName).TrimStart(New Char() {"."c}).ToLower
            Dim outputFormat As String = Path.GetExtension(outputFileName).TrimStart(New Char() {"."c}).ToLower

            If sourceFormat.EndsWith("doc") Or sourceFormat.EndsWith("docx") Or sourceFormat.EndsWith("rtf") Then
                Dim doc As Aspose.Words.Document = Nothing
                ' A file the Words library cannot open is treated as a picture: it is put on an A4
                ' page, saved as a .docx beside the input, and reloaded, so the rest of the branch
                ' works on an ordinary document.
                Try
                    doc = New Aspose.Words.Document(inputFileName)
                Catch ex As Exception
                    doc = New Aspose.Words.Document
                    Dim builder As Aspose.Words.DocumentBuilder = New Aspose.Words.DocumentBuilder

                    ' This fallback page keeps the default margins, unlike the image branch
                    ' further down, which sets all four margins to zero.
                    builder.PageSetup.PaperSize = Aspose.Words.PaperSize.A4
                    ' If the file is not a readable image either, this throws out of the catch
                    ' block and the outer handler puts the message in errOutput.
                    Dim drawImage = Bitmap.FromFile(inputFileName)
                    builder.InsertImage(drawImage)
                    ' For input C:\In\scan.doc this writes C:\In\scan.docx beside it, using the
                    ' input's folder rather than the temp folder.
                    Dim tmpWordFile As String = Path.GetDirectoryName(inputFileName) & "\" & Path.GetFileNameWithoutExtension(inputFileName) & ".docx"
                    builder.Document.Save(tmpWordFile)
                    drawImage.Dispose()
                    drawImage = Nothing

                    doc = Nothing
                    doc = New Aspose.Words.Document(tmpWordFile)
                End Try
                ' The load format picks the non-PDF save options. Docx, or any input saved as .docx,
                ' gets OOXML; doc, rtf and the image-rebuilt document otherwise get DocSaveOptions.
                Dim format As Aspose.Words.LoadFormat = doc.OriginalLoadFormat

                ' A .pdf output always gets PdfSaveOptions, whatever format the document was
                ' loaded from.
                If Not outputFormat.Equals("pdf") Then
                    If format = Aspose.Words.LoadFormat.Docx Or outputFormat.Equals("docx") Then
                        saveOptions = New Aspose.Words.Saving.OoxmlSaveOptions()
                    Else
                        saveOptions = New Aspose.Words.Saving.DocSaveOptions()
                    End If
                Else
                    saveOptions = New Aspose.Words.Saving.PdfSaveOptions
                End If

                Dim blnLandscape As Boolean = False
                Try
                    Dim pgInfo As Aspose.Words.Rendering.PageInfo = doc.GetPageInfo(1)
                    If pgInfo.Landscape Then
                        blnLandscape = True
                    End If
                Catch ex As Exception

                End Try

                Dim saveResults As Aspose.Words.Saving.SaveOutputParameters = doc.Save(outputFileName, saveOptions)

                doc = Nothing
                saveResults = Nothing

                saveOptions = Nothing

                If blnLandscape Then
                End If

            ElseIf sourceFormat.EndsWith("xls") Or sourceFormat.EndsWith("xlsx") Then

                Dim book As Aspose.Cells.Workbook = Nothing
                Try
                    book = New Aspose.Cells.Workbook(inputFileName)

                    ' The sheet match ignores case, so SheetName "summary" finds a sheet named
                    ' "Summary"; Find returns Nothing when no sheet matches, which the Else below
                    ' turns into an error.
                    Dim ws As Aspose.Cells.Worksheet = book.Worksheets.Find(Function(w) w.Name.ToLower.Equals(SheetName.ToLower))
                    If Not ws Is Nothing Then

                        'Aspose loose data types resulting in data corruption
                        Dim tempPath As String = Path.GetTempPath & Path.GetFileName(inputFileName)
                        ' The copy goes to the temp folder under the input's own file name, so two
                        ' inputs with the same name from different folders share this temp path.
                        book.Save(tempPath, Aspose.Cells.SaveFormat.Xlsx)

                        ' Working on the reloaded copy means the sheet deletions below never touch
                        ' the input file.
                        book = New Aspose.Cells.Workbook(tempPath)
                        ' Names are gathered first and removed in a second loop, because removing
                        ' sheets while For Each walks the same collection would change it under
                        ' the loop.
                        Dim lstWorksheetDelete As New List(Of String)
                        For Each ws In book.Worksheets
                            If ws.Name.ToLower.Equals(SheetName.ToLower) Then
                                'Do nothing
                            Else
                                lstWorksheetDelete.Add(ws.Name)
                            End If
                        Next

                        For Each strSheetName As String In lstWorksheetDelete
                            book.Worksheets.RemoveAt(strSheetName)
                        Next

                        Dim blnLandscape As Boolean = False
                        ' After the deletions only the chosen sheet remains, so this loop checks
                        ' just that sheet's page orientation.
                        For Each ws In book.Worksheets
                            If ws.PageSetup.Orientation = Aspose.Cells.PageOrientationType.Landscape Then
                                blnLandscape = True
                            End If
                        Next

                        ' Each printed page of the sheet becomes a PDF page; for a landscape sheet
                        ' RotatePDF is then called with page 0, which rotates every page of the
                        ' output by 270 degrees.
                        book.Save(outputFileName, Aspose.Cells.SaveFormat.Pdf)

                        If blnLandscape Then
                            RotatePDF(outputFileName, Aspose.Pdf.Rotation.on270, 0)
                        End If

                    Else
                        ' If no sheet matches, nothing is written, and that is reported as an
                        ' error. Errors in this branch reach errOutput and give False.
                        Throw New Exception("No sheet named """ & SheetName & """ was found.")
                    End If

                Catch ex As Exception
                    ' Rethrowing hands the exception to the outer handler, which records its
                    ' message in errOutput and leaves the result False.
                    Throw
                End Try

            ElseIf contentType.ToLower.StartsWith("image") Then

                Dim doc As Aspose.Words.Document = Nothing
                doc = New Aspose.Words.Document
                Dim builder As Aspose.Words.DocumentBuilder = New Aspose.Words.DocumentBuilder

                builder.PageSetup.PaperSize = Aspose.Words.PaperSize.A4
                builder.PageSetup.LeftMargin = 0
                builder.PageSetup.RightMargin = 0
                builder.PageSetup.TopMargin = 0
                builder.PageSetup.BottomMargin = 0
                Dim drawImage = Bitmap.FromFile(inputFileName)
                builder.InsertImage(drawImage)

                ' The staging file is named after the input, e.g. photo.jpg becomes photo.docx in
                ' the temp folder, so two images with the same base name reuse one staging path.
                Dim tmpWordFile As String = Path.GetTempPath & "\" & Path.GetFileNameWithoutExtension(inputFileName) & ".docx"
                builder.Document.Save(tmpWordFile)
                drawImage.Dispose()
                drawImage = Nothing

                doc = Nothing
                doc = New Aspose.Words.Document(tmpWordFile)

                saveOptions = New Aspose.Words.Saving.PdfSaveOptions
                Dim saveResults As Aspose.Words.Saving.SaveOutputParameters = doc.Save(outputFileName, saveOptions)

                doc = Nothing
                saveResults = Nothing

                saveOptions = Nothing

            ElseIf contentType.ToLower.StartsWith("outlook") Then

                ' ConvertEml does the Outlook conversion; when it succeeds, control jumps past the
                ' shared assignment below straight to the return.
                If ConvertEml(inputFileName, outputFileName) Then
                    AsposeDocConversion = True
                    GoTo OutlookEmail
                End If

            End If

            ' Reached when a branch finishes without an exception, including the Excel branch
            ' after its PDF is written and rotated.
            AsposeDocConversion = True

        Catch ex As Exception
            errOutput = ex.Message
            Console.WriteLine()
        End Try

OutlookEmail:
        Return AsposeDocConversion


    End Function

    ''' <summary>
    ''' Builds a new PDF from the pages of each file in pdfFiles, in list order, and saves it as
    ''' basePdfFileName. The destination starts empty, so the base file's existing pages appear in
    ''' the result only if that file is also listed.
    ''' </summary>
    Public Sub JoinGhostFiles(basePdfFileName As String, pdfFiles As List(Of String))

        Dim dstDoc As New Aspose.Pdf.Document, losPdfs As New List(Of String)
        ' The paths are copied into a local list before any file is opened.
        For Each strFile As String In pdfFiles
            losPdfs.Add(strFile)
        Next

        For i As Integer = 0 To losPdfs.Count - 1
            Dim srcDoc = New Aspose.Pdf.Document(losPdfs.Item(i))
            ' All pages of one source are appended before the next file is opened, and each source
            ' is disposed once its pages are added.
            dstDoc.Pages.Add(srcDoc.Pages)
            srcDoc.Dispose()
        Next
        dstDoc.Save(basePdfFileName)
    End Sub

    ''' <summary>
    ''' Looks up the MIME type of an extension under HKEY_CLASSES_ROOT. Extension must include the
    ''' leading dot, as Path.GetExtension returns it, e.g. ".msg". The "Content Type" value is used
    ''' when present, otherwise the key's default value, and either is lower-cased and trimmed. A
    ''' missing key, missing values or any registry error give Nothing.
    ''' </summary>
    Public Function GetContentType(Extension As String) As String
        GetContentType = Nothing
        Try
            Dim regKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey((Extension))
            If Not regKey Is Nothing Then
                Dim aContentType As Object = regKey.GetValue("Content Type")
                If Not aContentType Is Nothing Then
                    GetContentType = aContentType.ToString.ToLower.Trim
                Else
                    aContentType = regKey.GetValue("")
                    If Not aContentType Is Nothing Then
                        GetContentType = aContentType.ToString.ToLower.Trim
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
        Return GetContentType
    End Function

    ''' <summary>
    ''' Returns True when the file opens as a PDF with at least one page. nPages receives the page
    ''' count once the file opens, even when it is zero; if opening fails nPages keeps the caller's
    ''' value. RotatePDF uses this check before it replaces a file.
    ''' </summary>
    Public Function PdfValidated(pdfFile As String, Optional ByRef nPages As Integer = 0) As Boolean
        PdfValidated = False

        Try
            Dim doc As New Aspose.Pdf.Document(pdfFile)
            nPages = doc.Pages.Count
            If nPages < 1 Then
                'do nothing
            Else
                PdfValidated = True
            End If
            doc.Dispose()
            doc = Nothing
        Catch ex As Exception

        End Try

        Return PdfValidated
    End Function

    ''' <summary>
    ''' Reads the rotation of one page, numbered from 1; any failure, including a page number out of
    ''' range, gives Rotation.None.
    ''' </summary>
    Public Function GetPdfRotation(pdfFile As String, Optional PageNo As Integer = 1) As Aspose.Pdf.Rotation
        GetPdfRotation = Aspose.Pdf.Rotation.None
        Try

            Dim doc As New Aspose.Pdf.Document(pdfFile)
            GetPdfRotation = doc.Pages.Item(PageNo).Rotate
            doc.Dispose()

        Catch ex As Exception

        End Try

        Return GetPdfRotation
    End Function

    ''' <summary>
    ''' Sets the rotation of one page, or of every page when PageNo is 0, and rewrites the file in
    ''' place. Returns True only when the rewritten file passes PdfValidated and has taken the
    ''' original's place.
    ''' </summary>
    Public Function RotatePDF(pdfFile As String, Rotate As Aspose.Pdf.Rotation, Optional PageNo As Integer = 0) As Boolean
        RotatePDF = False

        Try

            ' A backup is copied only when none exists yet, so repeated rotations keep the
            ' earliest backup instead of replacing it with an already rotated copy.
            Dim strBackupFile As String = MyAlleToBackupFolder & "\" & Path.GetFileName(pdfFile)
            If File.Exists(strBackupFile) Then
                'do nothing
            Else
                Dim bakFile As New FileCopy
                bakFile.CopyFiles(pdfFile, strBackupFile, True, True, False, True, True)
            End If

            ' The result goes to a sibling file with the same base name and extension .$$$, e.g.
            ' bundle.pdf gives bundle.$$$, so the original is untouched until the new file is
            ' checked.
            Dim tempFile As String = Path.GetDirectoryName(pdfFile) & "\" & Path.GetFileNameWithoutExtension(pdfFile) & ".$$$"

            Dim pdfDocument As New Aspose.Pdf.Document(pdfFile)
            If PageNo = 0 Then
                For Each page As Aspose.Pdf.Page In pdfDocument.Pages
                    page.Rotate = Rotate
                Next
            Else
                ' Pages are numbered from 1 here; a number past the last page throws, the function
                ' returns False and the original file is left as it was.
                Dim pdfPage As Aspose.Pdf.Page = pdfDocument.Pages(PageNo)
                pdfPage.Rotate = Rotate
            End If


            pdfDocument.Save(tempFile)
            pdfDocument.Dispose()
            pdfDocument = Nothing

            ' If the new file fails validation, the original stays in place and the .$$$ file is
            ' left beside it.
            If PdfValidated(tempFile) Then
                File.Delete(pdfFile)
                My.Computer.FileSystem.RenameFile(tempFile, Path.GetFileName(pdfFile))
                RotatePDF = True
            End If

        Catch ex As Exception
            Console.WriteLine()
        End Try
        Return RotatePDF
    End Function

    ''' <summary>
    ''' Returns 1 when the PDF contains at least one signature and 0 otherwise, including when the
    ''' file cannot be opened.
    ''' </summary>
    Public Function PdfDocumentSigned(pdfFile As String) As Integer
        PdfDocumentSigned = 0

        Try
            Dim pdfFacade As New Aspose.Pdf.Facades.PdfFileSignature()
            pdfFacade.BindPdf(pdfFile)
            If pdfFacade.ContainsSignature() Then
                PdfDocumentSigned = 1
            End If
            pdfFacade.Dispose()
            pdfFacade.Close()
            GC.Collect()
            GC.WaitForPendingFinalizers()
        Catch ex As Exception

        End Try
        Return PdfDocumentSigned

    End Function

    ''' <summary>
    ''' Returns the number of pages, or 0 if the file cannot be opened as a PDF.
    ''' </summary>
    Public Function GetPdfPageCount(pdfFile As String) As Integer
        GetPdfPageCount = 0
        Try
            Dim doc As New Aspose.Pdf.Document(pdfFile)
            GetPdfPageCount = doc.Pages.Count
            doc.Dispose()
            doc = Nothing
        Catch ex As Exception
            Console.WriteLine()
        End Try
        Return GetPdfPageCount
    End Function


    ''' <summary>
    ''' Counts pages by extension. PDF and Word files report their own count, Excel counts the
    ''' printed pages of the sheet named SheetName, and any other extension is laid out as an image
    ''' on an A4 page. Any failure, including a file that is not an image or no sheet matching
    ''' SheetName, returns 0.
    ''' </summary>
    Public Function GetDocumentPageCount(FilePath As String, Optional SheetName As String = "") As Integer
        GetDocumentPageCount = 0
        Try
            Dim ext As String = Path.GetExtension(FilePath).Replace(".", "").ToLower
            Select Case ext
                Case "pdf"
                    Dim doc As New Aspose.Pdf.Document(FilePath)
                    GetDocumentPageCount = doc.Pages.Count
                    doc.Dispose()
                Case "doc", "docx", "docm", "rtf"
                    Dim doc As Aspose.Words.Document = Nothing
                    doc = New Aspose.Words.Document(FilePath)
                    ' PageCount is produced by laying the document out, so it gives rendered
                    ' pages, not stored page breaks.
                    GetDocumentPageCount = doc.PageCount
                    doc = Nothing

                Case "xls", "xlsx", "xlsm", "xlm"
                    Dim book As New Aspose.Cells.Workbook(FilePath)
                    ' With no matching sheet ws is Nothing, SheetRender throws, and the catch
                    ' leaves the count at 0.
                    Dim ws As Aspose.Cells.Worksheet = book.Worksheets.Find(Function(w) w.Name.ToLower.Equals(SheetName.ToLower))
                    With ws
                        Dim imgOptions As New Aspose.Cells.Rendering.ImageOrPrintOptions()
                        ' The default printing page type counts pages as the sheet's own page
                        ' setup would print them.
                        imgOptions.PrintingPage = Aspose.Cells.PrintingPageType.Default
                        Dim sr As New Aspose.Cells.Rendering.SheetRender(ws, imgOptions)
                        GetDocumentPageCount = sr.PageCount
                        book = Nothing
                    End With

                Case Else

                    ' The image goes into a fresh A4 document and the page count of that layout is
                    ' returned.
                    Dim aDocBuilder As Aspose.Words.DocumentBuilder = New Aspose.Words.DocumentBuilder
                    aDocBuilder.PageSetup.PaperSize = Aspose.Words.PaperSize.A4

                    Dim drawImage = Bitmap.FromFile(FilePath)
                    aDocBuilder.InsertImage(drawImage)

                    GetDocumentPageCount = aDocBuilder.Document.PageCount

                    aDocBuilder = Nothing
                    drawImage.Dispose()
                    drawImage = Nothing

            End Select
        Catch ex As Exception

        End Try
        Return GetDocumentPageCount
    End Function

    ''' <summary>
    ''' Converts a file to PDF only when the registry content type of its extension starts with
    ''' "outlook"; other files return False untouched. Without sOutputFile the PDF goes to the
    ''' source documents folder as the input's base name with .pdf, e.g. mail.msg gives mail.pdf. An
    ''' existing output file is deleted first, so a leftover file is never mistaken for a new
    ''' result.
    ''' </summary>
    Public Function ConvertMsgToPDF(MsgFile As String, Optional sOutputFile As String = Nothing) As Boolean
        ConvertMsgToPDF = False
        Try
            If File.Exists(MsgFile) Then
                Dim fileExt As String = Path.GetExtension(MsgFile)
                Dim contentType As String = GetContentType(fileExt)
                If String.IsNullOrEmpty(contentType) Then contentType = ""
                If contentType.StartsWith("outlook") Then
                    If String.IsNullOrEmpty(sOutputFile) Then sOutputFile = MyAlleToSourceDocumentsFolder & "\" & Path.GetFileNameWithoutExtension(MsgFile) & ".pdf"
                    If File.Exists(sOutputFile) Then File.Delete(sOutputFile)
                    Dim errOutput As String = ""
                    ' SheetName is blank because, for an extension that is neither Word nor Excel
                    ' with an outlook content type, only the Outlook branch of AsposeDocConversion
                    ' runs.
                    If AsposeDocConversion(contentType, MsgFile, sOutputFile, "", errOutput, False) Then ConvertMsgToPDF = True
                End If
            End If
        Catch ex As Exception

        End Try
        Return ConvertMsgToPDF
    End Function

    ''' <summary>
    ''' Applies the same licence file to the Words, Cells and Pdf libraries in that order. Returns
    ''' True only if all three succeed; the first failure skips the remaining ones and returns
    ''' False.
    ''' </summary>
    Public Function Licensing3rdParties() As Boolean
        Licensing3rdParties = False
        Try
            Dim wordsLicense As New Aspose.Words.License()
            wordsLicense.SetLicense("Aspose.Total.lic")
            Dim cellsLicense As New Aspose.Cells.License()
            cellsLicense.SetLicense("Aspose.Total.lic")
            Dim pdfLicense As New Aspose.Pdf.License()
            pdfLicense.SetLicense("Aspose.Total.lic")
            Licensing3rdParties = True
        Catch ex As Exception
            Console.WriteLine()
        End Try
        Return Licensing3rdParties
    End Function

    ''' <summary>
    ''' Copies the body content of srcDoc into another document directly after insertAfterNode,
    ''' which must be a paragraph or a table so that its parent is a story. Nodes keep their source
    ''' formatting. insertAfterNode moves to each inserted node, so the copied content stays in
    ''' source order instead of coming out reversed.
    ''' </summary>
    Private Sub InsertDocument(insertAfterNode As Aspose.Words.Node, srcDoc As Aspose.Words.Document)
        If Not insertAfterNode.NodeType.Equals(Aspose.Words.NodeType.Paragraph) And Not insertAfterNode.NodeType.Equals(Aspose.Words.NodeType.Table) Then
            Throw New ArgumentException("The destination node should be either a paragraph or table.")
        End If

        Dim dstStory As Aspose.Words.CompositeNode = insertAfterNode.ParentNode
        Dim importer As New Aspose.Words.NodeImporter(srcDoc, insertAfterNode.Document, Aspose.Words.ImportFormatMode.KeepSourceFormatting)

        For Each srcSection As Aspose.Words.Section In srcDoc.Sections
            For Each srcNode As Aspose.Words.Node In srcSection.Body
                If srcNode.NodeType.Equals(Aspose.Words.NodeType.Paragraph) Then
                    Dim para As Aspose.Words.Paragraph = CType(srcNode, Aspose.Words.Paragraph)
                    ' The empty last paragraph that closes each source section is skipped, so no
                    ' blank paragraph is added per section; a last paragraph with content is still
                    ' copied.
                    If para.IsEndOfSection AndAlso Not para.HasChildNodes Then
                        Continue For
                    End If
                End If
                Dim newNode As Aspose.Words.Node = importer.ImportNode(srcNode, True)
                dstStory.InsertAfter(newNode, insertAfterNode)
                insertAfterNode = newNode
            Next
        Next
    End Sub

    ''' <summary>
    ''' Looks at the stamps on page 1 and, if any carries one of the ids 994 to 999, deletes stamps
    ''' with all six ids. The file is saved back in place even when nothing was deleted, and True
    ''' means the whole sequence ran without an exception.
    ''' </summary>
    Public Function RemoveCourtBundlesStamps(sSourceFile As String) As Boolean
        RemoveCourtBundlesStamps = False

        Try
            Dim pdfFacade As New Aspose.Pdf.Facades.PdfContentEditor()
            pdfFacade.BindPdf(sSourceFile)
            Dim stpExist As Aspose.Pdf.Facades.StampInfo() = pdfFacade.GetStamps(1)
            If stpExist.Count > 0 Then
                Dim blnDelete As Boolean = False
                ' One matching id is enough, so the loop stops at the first match.
                For i As Integer = 0 To stpExist.Count - 1
                    Dim stampId As Integer = stpExist(i).StampId
                    If stampId = 999 Or stampId = 997 Or stampId = 994 Or stampId = 996 Or stampId = 998 Or stampId = 995 Then
                        blnDelete = True
                        Exit For
                    End If
                Next
                ' The deletion always names all six ids, not only the id that was found.
                If blnDelete Then pdfFacade.DeleteStampByIds(999, 997, 994, 996, 998, 995)
            End If
            pdfFacade.Save(sSourceFile)
            pdfFacade.Dispose()
            pdfFacade = Nothing
            GC.Collect()
            GC.WaitForPendingFinalizers()
            Application.DoEvents()
            RemoveCourtBundlesStamps = True
        Catch ex As Exception

        End Try
        Return RemoveCourtBundlesStamps
    End Function

    ''' <summary>
    ''' Builds a red, bold italic, half-transparent text stamp from the application's product name
    ''' at 28 points, centred horizontally and raised 50 points; returns True once the stamp is set
    ''' up.
    ''' </summary>
    Public Function AddPreviewWaterMark() As Boolean
        AddPreviewWaterMark = False
        Try
            Dim value As String = My.Application.Info.ProductName
            Dim textStamp As New Aspose.Pdf.TextStamp(value)
            textStamp.TextState.Font = Aspose.Pdf.Text.FontRepository.FindFont("Arial")
            textStamp.TextState.FontSize = 28
            textStamp.TextState.FontStyle = Aspose.Pdf.Text.FontStyles.Bold
            textStamp.TextState.FontStyle = textStamp.TextState.FontStyle Or Aspose.Pdf.Text.FontStyles.Italic
            textStamp.TextState.ForegroundColor = Aspose.Pdf.Color.FromRgb(System.Drawing.Color.Red)
            textStamp.Opacity = 0.5
            textStamp.YIndent = 50
            textStamp.HorizontalAlignment = Aspose.Pdf.HorizontalAlignment.Center
            AddPreviewWaterMark = True
        Catch ex As Exception

        End Try
        Return AddPreviewWaterMark
    End Function

    ''' <summary>
    ''' Signs page 1 of inputPDF with the certificate file and saves the signed copy to outputPDF,
    ''' returning that path. sigVisible decides whether the signature is drawn in the rectangle at
    ''' (100, 100) that is 200 wide and 100 high. On failure a message box shows the error and the
    ''' result is Nothing.
    ''' </summary>
    Public Function AddDigitalCertificate(CertificateFileName As String, CertificatePassword As String, inputPDF As String, Optional outputPDF As String = Nothing, Optional sigReason As String = Nothing, Optional sigContact As String = Nothing, Optional sigLocation As String = Nothing, Optional sigVisible As Boolean = False) As String
        AddDigitalCertificate = Nothing
        Try
            Dim pkcsSignature As New Aspose.Pdf.Forms.PKCS7Detached(CertificateFileName, CertificatePassword)
            Dim pdfSignature As New Aspose.Pdf.Facades.PdfFileSignature()
            Dim sigRect As New System.Drawing.Rectangle(100, 100, 200, 100)
            pdfSignature.BindPdf(inputPDF)
            pdfSignature.SetCertificate(CertificateFileName, CertificatePassword)
            pdfSignature.Sign(1, sigReason, sigContact, sigLocation, sigVisible, sigRect, pkcsSignature)
            pdfSignature.Save(outputPDF)
            AddDigitalCertificate = outputPDF
        Catch ex As Exception
            MsgBox("Failed to add a digital certificate!" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        End Try
        Return AddDigitalCertificate
    End Function

    ''' <summary>
    ''' Takes all text of the Word document and passes it to getEmailsFromString; if the file cannot
    ''' be opened the result is an empty list.
    ''' </summary>
    Public Function GetEmailsFromDocx(IndexFilePathDocx As String) As List(Of String)
        GetEmailsFromDocx = New List(Of String)
        Try
            Dim doc As New Aspose.Words.Document(IndexFilePathDocx)
            Dim docText As String = doc.GetText
            GetEmailsFromDocx = getEmailsFromString(docText)
            doc = Nothing
        Catch ex As Exception

        End Try
        Return GetEmailsFromDocx
    End Function

    ''' <summary>
    ''' Replaces the note on one page whose name starts with the note prefix used here by a new note
    ''' holding Comment, and returns Comment. An empty Comment only removes the old note and returns
    ''' Nothing. Only the first matching note is removed, and pdfDoc is changed in memory, so the
    ''' caller must save it.
    ''' </summary>
    Public Function PdfCommentsSet(pdfDoc As Aspose.Pdf.Document, Comment As String, originalSourceFile As String, Optional pageNo As Integer = 1) As String
        PdfCommentsSet = Nothing
        Try
            Dim textAnnotation As Aspose.Pdf.Annotations.TextAnnotation = Nothing
            Dim absorber As New Aspose.Pdf.Text.TextFragmentAbsorber()
            pdfDoc.Pages(pageNo).Accept(absorber)
            Dim annotations As Aspose.Pdf.Annotations.AnnotationCollection = pdfDoc.Pages(pageNo).Annotations
            If Not annotations Is Nothing Then
                ' Like with a trailing * matches every name that begins with the prefix, including
                ' the hashed names set below.
                Dim notes = From a In annotations Select a Where a.Name Like "CourtbundlesNote*"
                If notes.Count > 0 Then
                    annotations.Remove(notes(0))
                    textAnnotation = Nothing
                End If
            End If

            ' Leaving the Try here skips creating a note after the removal, so PdfCommentsSet
            ' stays Nothing.
            If String.IsNullOrEmpty(Comment) Then Exit Try

            If textAnnotation Is Nothing Then
                Dim vAlign As Aspose.Pdf.VerticalAlignment = Aspose.Pdf.VerticalAlignment.Top
                Dim hAlign As Aspose.Pdf.HorizontalAlignment = Aspose.Pdf.HorizontalAlignment.Right
                Dim pageRect As Aspose.Pdf.Rectangle = pdfDoc.Pages(pageNo).GetPageRect(False)
                Dim pageWidth As Double = pageRect.Width
                Dim pageHeight As Double = pageRect.Height
                Dim noteHeight As Double = 50
                Dim noteWidth As Double = 40
                ' The rectangle starts at the page's right edge, reaches 40 points past it and
                ' spans the top 50 points: on a 595 by 842 A4 page it runs from (595, 792) to
                ' (635, 842).
                Dim llx As Double = pageWidth
                Dim lly As Double = pageHeight - noteHeight
                Dim urx As Double = llx + noteWidth
                Dim ury As Double = pageHeight
                Dim noteRect As New Aspose.Pdf.Rectangle(llx, lly, urx, ury)
                Dim note As New Aspose.Pdf.Annotations.TextAnnotation(pdfDoc.Pages(pageNo), noteRect)
                ' The name ends with the hash code of the lower-cased source path, so within one
                ' run the same file gives the same suffix whatever its letter case.
                Dim fileHash As String = CStr(originalSourceFile.ToLower.GetHashCode)
                note.Name = "CourtbundlesNote-" & fileHash
                note.Title = "Courtbundles"
                note.Contents = Comment
                note.Icon = Aspose.Pdf.Annotations.TextIcon.Comment
                note.Color = Aspose.Pdf.Color.Blue
                note.Flags = Aspose.Pdf.Annotations.AnnotationFlags.Default
                note.ZIndex = 999
                note.VerticalAlignment = vAlign
                note.HorizontalAlignment = hAlign
                pdfDoc.Pages(pageNo).Annotations.Add(note)
            End If

            PdfCommentsSet = Comment
        Catch ex As Exception
            Console.WriteLine()
        End Try
        Return PdfCommentsSet
    End Function

    ''' <summary>
    ''' Returns the contents of the first note on page 1 whose name starts with the note prefix, or
    ''' Nothing when there is no such note or the file cannot be read.
    ''' </summary>
    Public Function PdfCommentsGet(filePath As String) As String
        Dim strComment As String = Nothing
        Try
            Dim pdfDoc As New Aspose.Pdf.Document(filePath)
            Dim textAnnotation As Aspose.Pdf.Annotations.TextAnnotation = Nothing
            Dim absorber As New Aspose.Pdf.Text.TextFragmentAbsorber()
            pdfDoc.Pages(1).Accept(absorber)
            Dim annotations As Aspose.Pdf.Annotations.AnnotationCollection = pdfDoc.Pages(1).Annotations
            If Not annotations Is Nothing Then
                Dim notes = From a In annotations Select a Where a.Name Like "CourtbundlesNote*"
                If notes.Count > 0 Then
                    ' The cast expects the matching annotation to be a text note, as
                    ' PdfCommentsSet creates; any other type throws and the result stays Nothing.
                    textAnnotation = CType(notes(0), Aspose.Pdf.Annotations.TextAnnotation)
                    strComment = textAnnotation.Contents
                End If
            End If
            pdfDoc.Dispose()
            pdfDoc = Nothing
        Catch ex As Exception
            Console.WriteLine()
        End Try
        Return strComment
    End Function

    ''' <summary>
    ''' True when the page's extracted text is empty or only whitespace. Any extraction error gives
    ''' False, so a page that cannot be read is never treated as blank.
    ''' </summary>
    Private Function PdfPageHasNoText(page As Aspose.Pdf.Page) As Boolean
        Try
            Dim absorber As New Aspose.Pdf.Text.TextAbsorber()
            page.Accept(absorber)
            Dim pageText As String = absorber.Text
            If pageText.Trim.Length = 0 Then Return True
        Catch ex As Exception

        End Try
        Return False
    End Function

    ''' <summary>
    ''' True when the page's resources hold no images; errors give False, matching PdfPageHasNoText,
    ''' so unreadable pages count as not blank.
    ''' </summary>
    Private Function PdfPageHasNoImages(page As Aspose.Pdf.Page) As Boolean
        PdfPageHasNoImages = False
        Try
            Dim pageResources As Aspose.Pdf.Resources = page.Resources
            If pageResources.Images.Count = 0 Then PdfPageHasNoImages = True
        Catch ex As Exception

        End Try
        Return PdfPageHasNoImages
    End Function

    ''' <summary>
    ''' Deletes pages with neither text nor images from the document in memory; the caller saves it.
    ''' Returns True only when at least one page was deleted.
    ''' </summary>
    Public Function RemovePDFBlankPages(ByRef doc As Aspose.Pdf.Document) As Boolean
        Try
            ' Walks from the last page down so that deleting a page never renumbers pages still to
            ' be checked: with pages 2 and 3 blank in a four-page document, page 3 goes first and
            ' page 2 is still page 2.
            For pageNo As Integer = doc.Pages.Count To 1 Step -1
                Dim pdfPage As Aspose.Pdf.Page = doc.Pages(pageNo)
                ' And evaluates both checks even when the first one is False.
                If PdfPageHasNoText(pdfPage) And PdfPageHasNoImages(pdfPage) Then
                    doc.Pages.Delete(pageNo)
                    RemovePDFBlankPages = True
                End If
            Next
        Catch ex As Exception

        End Try
        Return RemovePDFBlankPages
    End Function

    ''' <summary>
    ''' Lists the numbers of blank pages as strings, in ascending order from 1, without changing the
    ''' document; a page is blank by the same two tests RemovePDFBlankPages uses.
    ''' </summary>
    Public Function GetPDFBlankPages(ByRef doc As Aspose.Pdf.Document) As List(Of String)
        GetPDFBlankPages = New List(Of String)
        Try
            Dim pageNo As Integer = 1
            Do Until pageNo > doc.Pages.Count
                Dim pdfPage As Aspose.Pdf.Page = doc.Pages(pageNo)
                If PdfPageHasNoText(pdfPage) And PdfPageHasNoImages(pdfPage) Then GetPDFBlankPages.Add(pageNo.ToString)
                pageNo += 1
            Loop
        Catch ex As Exception

        End Try
        Return GetPDFBlankPages
    End Function

    ''' <summary>
    ''' Removes the named sheet and saves the workbook over the same file. An exception whose
    ''' message contains "must contain" is still reported as True; any other failure gives False.
    ''' </summary>
    Public Function DeleteWorksheet(filePath As String, SheetName As String) As Boolean
        Try
            Dim book As Aspose.Cells.Workbook = Nothing
            book = New Aspose.Cells.Workbook(filePath)
            book.Worksheets.RemoveAt(SheetName)
            book.Save(filePath)
            book.Dispose()
            book = Nothing
            DeleteWorksheet = True
        Catch ex As Exception
            If ex.Message.ToLower.Contains("must contain") Then DeleteWorksheet = True
        End Try
        Return DeleteWorksheet
    End Function

    ''' <summary>
    ''' Returns one pair of sheet name and page count per worksheet, in workbook order. Blank rows
    ''' and columns are deleted first so they add no printed pages; the workbook is never saved, so
    ''' the file is unchanged. A failure part way returns the pairs gathered so far.
    ''' </summary>
    Public Function GetWorkSheets(filePath As String) As List(Of String())
        GetWorkSheets = New List(Of String())
        Dim book As Aspose.Cells.Workbook
        Try
            book = Nothing
            book = New Aspose.Cells.Workbook(filePath)
            For Each ws As Aspose.Cells.Worksheet In book.Worksheets
                ws.Cells.DeleteBlankColumns()
                ws.Cells.DeleteBlankRows()
                Dim imgOptions As New Aspose.Cells.Rendering.ImageOrPrintOptions()
                imgOptions.PrintingPage = Aspose.Cells.PrintingPageType.Default
                Dim sr As New Aspose.Cells.Rendering.SheetRender(ws, imgOptions)
                Dim pageCount As Integer = sr.PageCount
                GetWorkSheets.Add(New String() {ws.Name, CStr(pageCount)})
            Next
            book.Dispose()
            book = Nothing
        Catch ex As Exception

        End Try
        Return GetWorkSheets
    End Function

    ''' <summary>
    ''' A Word document counts as empty when its text is only whitespace and it has no shapes
    ''' anywhere in it, since pictures are held in shape nodes. Errors give False.
    ''' </summary>
    Private Function DocumentIsEmpty(doc As Aspose.Words.Document) As Boolean
        Try
            If doc.GetText.Trim.Length = 0 Then
                If doc.GetChildNodes(Aspose.Words.NodeType.Shape, True).Count = 0 Then
                    Return True
                End If
            End If
        Catch ex As Exception

        End Try
        Return False
    End Function

    ''' <summary>
    ''' Adds an outline entry that opens page DestPage, numbered from 1. The title is the trimmed
    ''' number plus ". " and the text, e.g. BookmarkNo " 3" and text "Exhibit" give "3. Exhibit"; an
    ''' empty number gives the text alone. With pdfBookmarkTitle the entry goes under that parent
    ''' and the parent is added at top level; otherwise the entry is top level. Errors are
    ''' swallowed.
    ''' </summary>
    Public Function AddBookmarks(ByRef pdfDocument As Aspose.Pdf.Document, BookmarkNo As String, BookmarkText As String, DestPage As Integer, Optional pdfBookmarkTitle As Aspose.Pdf.OutlineItemCollection = Nothing) As Object
        Try
            Dim pdfOutline As New Aspose.Pdf.OutlineItemCollection(pdfDocument.Outlines)
            If String.IsNullOrEmpty(BookmarkNo) Then
                BookmarkNo = ""
            Else
                BookmarkNo = BookmarkNo.Trim & ". "
            End If
            pdfOutline.Title = BookmarkNo & BookmarkText
            pdfOutline.Action = New Aspose.Pdf.Annotations.GoToAction(pdfDocument.Pages(DestPage))
            If Not pdfBookmarkTitle Is Nothing Then
                pdfBookmarkTitle.Add(pdfOutline)
                pdfDocument.Outlines.Add(pdfBookmarkTitle)
            Else
                pdfDocument.Outlines.Add(pdfOutline)
            End If
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Writes chosen pages as separate files in outFolder, named by zero-padded page number, e.g.
    ''' page 7 gives 0007.pdf. losPages holds page numbers from 1; when it is Nothing every page is
    ''' used. Returns True only if every listed page was written.
    ''' </summary>
    Public Function SplitPdfPages(pdfFile As String, outFolder As String, Optional SaveAsImage As Boolean = False, Optional losPages As List(Of Integer) = Nothing) As Boolean
        SplitPdfPages = False
        Try
            Dim pdfDoc As New Aspose.Pdf.Document(pdfFile)
            Dim pageNo As Integer = 0
            If losPages Is Nothing Then
                losPages = New List(Of Integer)
                Dim pageCount As Integer = pdfDoc.Pages.Count
                For i As Integer = 1 To pageCount
                    losPages.Add(i)
                Next
            End If

            For i As Integer = 0 To losPages.Count - 1
                pageNo = losPages(i)
                Dim pdfPage As Aspose.Pdf.Page = pdfDoc.Pages(pageNo)
                Dim newDoc As New Aspose.Pdf.Document()
                Dim pageRotation As Aspose.Pdf.Rotation = pdfPage.Rotate
                Dim outFile As String = Nothing
                ' A page is copied as a PDF page unless SaveAsImage is set and the page is
                ' rotated; such a page is rendered to a 300 dpi JPEG at quality 100 and rebuilt as
                ' a portrait A4 PDF by ConvertImageToPDF.
                If pageRotation = Aspose.Pdf.Rotation.None Or Not SaveAsImage Then
                    outFile = outFolder & "\" & pageNo.ToString.PadLeft(4, "0"c) & ".pdf"
                    outFile = GetValidFileName(outFile, 210, "")
                    newDoc.Pages.Add(pdfPage)
                    newDoc.Save(outFile)
                Else
                    outFile = outFolder & "\" & pageNo.ToString.PadLeft(4, "0"c) & ".jpeg"
                    outFile = GetValidFileName(outFile, 210, "")
                    Dim jpegResolution As New Aspose.Pdf.Devices.Resolution(300)
                    Dim jpegDevice As New Aspose.Pdf.Devices.JpegDevice(jpegResolution, 100)
                    Dim imageStream As New MemoryStream()
                    jpegDevice.Process(pdfDoc.Pages(pageNo), imageStream)
                    Dim fs As New FileStream(outFile, FileMode.Create, FileAccess.Write)
                    imageStream.WriteTo(fs)
                    fs.Close()
                    imageStream.Close()
                    Dim imageFile As String = outFile
                    ' The JPEG stays in outFolder beside the PDF made from it.
                    outFile = outFolder & "\" & pageNo.ToString.PadLeft(4, "0"c) & ".pdf"
                    If Not ConvertImageToPDF(imageFile, outFile) Then Console.WriteLine()
                End If
                newDoc.Dispose()
                newDoc = Nothing
            Next
            pdfDoc.Dispose()
            pdfDoc = Nothing
            SplitPdfPages = True
        Catch ex As Exception
            Console.WriteLine()
        End Try
        Return SplitPdfPages
    End Function

    ''' <summary>
    ''' Puts an image on a portrait, zero-margin A4 page, stages it as a .docx named after the image
    ''' in the temp folder, and saves that as PDF to outputFileName. Returns False on any failure,
    ''' including a file that is not an image.
    ''' </summary>
    Private Function ConvertImageToPDF(inputFileName As String, outputFileName As String) As Boolean

        ConvertImageToPDF = False
        Try
            Dim doc As Aspose.Words.Document = Nothing
            doc = New Aspose.Words.Document
            Dim builder As Aspose.Words.DocumentBuilder = New Aspose.Words.DocumentBuilder

            builder.PageSetup.PaperSize = Aspose.Words.PaperSize.A4
            builder.PageSetup.Orientation = Aspose.Words.Orientation.Portrait
            builder.PageSetup.LeftMargin = 0
            builder.PageSetup.RightMargin = 0
            builder.PageSetup.TopMargin = 0
            builder.PageSetup.BottomMargin = 0
            Dim drawImage = Bitmap.FromFile(inputFileName)
            builder.InsertImage(drawImage)

            Dim tmpWordFile As String = Path.GetTempPath & "\" & Path.GetFileNameWithoutExtension(inputFileName) & ".docx"
            builder.Document.Save(tmpWordFile)
            drawImage.Dispose()
            drawImage = Nothing

            doc = Nothing
            doc = New Aspose.Words.Document(tmpWordFile)

            Dim saveOptions As Object = New Aspose.Words.Saving.PdfSaveOptions
            Dim saveResults As Aspose.Words.Saving.SaveOutputParameters = doc.Save(outputFileName, saveOptions)

            doc = Nothing
            saveResults = Nothing

            saveOptions = Nothing

            ConvertImageToPDF = True
        Catch ex As Exception

        End Try
        Return ConvertImageToPDF
    End Function

    ''' <summary>
    ''' Renders a text log file as a landscape PDF named after the product in the temp folder, and
    ''' opens it with the default viewer.
    ''' </summary>
    Private Sub CreateLogPDF(fileName As String)
        Try
            'Make log file pdf...
            Dim outFile As String = Path.GetTempPath & "\" & My.Application.Info.ProductName & ".pdf"
            Dim pdfDocument As New Aspose.Pdf.Document()
            Dim pdfPage As Aspose.Pdf.Page = pdfDocument.Pages.Add()

            Dim txt As String = Nothing
            txt = File.ReadAllText(fileName)
            ' Each line break is doubled first, then each ", " becomes a line break: "a, b" CRLF
            ' "c" becomes "a" CRLF "b" CRLF CRLF "c".
            txt = Replace(txt, vbCrLf, vbCrLf & vbCrLf).Replace(", ", vbCrLf)

            Dim textFragment1 As New Aspose.Pdf.Text.TextFragment(txt)
            pdfPage.Paragraphs.Add(textFragment1)

            For Each page As Aspose.Pdf.Page In pdfDocument.Pages
                page.PageInfo.IsLandscape = True
            Next

            pdfDocument.Info.Title = My.Application.Info.ProductName & " Log File"
            pdfDocument.Info.Author = My.Application.Info.ProductName

            Dim licenseKey As String = ""
            If String.IsNullOrEmpty(licenseKey) Then
                licenseKey = "Unlicensed"
            End If

            Dim userName As String = Environ("UserName")
            If String.IsNullOrEmpty(userName) Then
                userName = "Unknown"
            End If

            Dim userdomain As String = Environ("UserDomain")
            If String.IsNullOrEmpty(userdomain) Then
                userdomain = "Unknown"
            End If

            Dim compname As String = Environ("ComputerName")
            If String.IsNullOrEmpty(compname) Then
                compname = "Unknown"
            End If

            ' Custom document properties record the licence text and the user, domain and computer
            ' names from the environment, each set to "Unknown" when the variable is empty.
            pdfDocument.Info.Add("License Key", licenseKey)
            pdfDocument.Info.Add("User Name", userName)
            pdfDocument.Info.Add("User Domain", userdomain)
            pdfDocument.Info.Add("Computer Name", compname)

            Dim permissions As Aspose.Pdf.Permissions = Aspose.Pdf.Permissions.PrintDocument
            ' AES-128 encryption with empty user and owner passwords lets the file open without a
            ' prompt while granting only the print permission.
            pdfDocument.Encrypt("", "", permissions, Aspose.Pdf.CryptoAlgorithm.AESx128, False)

            pdfDocument.Save(outFile)
            Process.Start(outFile)
        Catch ex As Exception
            Console.WriteLine()
        End Try
    End Sub

    ''' <summary>
    ''' Adds an image stamp in front of the page content from a fixed image path; returns False if
    ''' the image cannot be loaded or stamped. The page changes only in memory.
    ''' </summary>
    Public Function AddImageStampPreview(page As Aspose.Pdf.Page) As Boolean
        AddImageStampPreview = False
        Try
            Dim imageFile As String = "C:\Users\Wellenor\Pictures\CourtBundles\Logos\Final\Preview.png"
            Dim stp = New Aspose.Pdf.ImageStamp(imageFile)
            stp.Background = False
            page.AddStamp(stp)
            AddImageStampPreview = True

        Catch ex As Exception

        End Try
        Return AddImageStampPreview
    End Function


    ''' <summary>
    ''' Shows a marked copy of a PDF: every page gets a red, half-transparent text stamp at 45
    ''' degrees with id 777, the copy is saved to the temp folder under the source file name and
    ''' opened in the default viewer. The source file itself is never saved.
    ''' </summary>
    Public Sub OpenPdfAsPreview(sSourceFile As String)

        Dim pdfFacade As New Aspose.Pdf.Facades.PdfContentEditor
        Try
            ' The wait cursor is set on the first open form; the catch restores it only when a
            ' form is open.
            Application.OpenForms.Item(0).Cursor = Cursors.WaitCursor
            pdfFacade.BindPdf(sSourceFile)
            ' Stamps with id 777 are removed first, so a file that already carries the mark does
            ' not get it twice.
            pdfFacade.DeleteStampByIds(777)

            Dim textStamp As Aspose.Pdf.TextStamp = Nothing
            Dim value As String = "CourtBundles Preview Copy"
            textStamp = New Aspose.Pdf.TextStamp(value)
            'Set various properties of stamp like Font, FontSize, Opacity
            textStamp.TextState.Font = Aspose.Pdf.Text.FontRepository.FindFont("Arial")
            textStamp.TextState.FontSize = 48
            textStamp.TextState.FontStyle = Aspose.Pdf.Text.FontStyles.Bold
            textStamp.TextState.FontStyle = textStamp.TextState.FontStyle Or Aspose.Pdf.Text.FontStyles.Italic
            textStamp.setStampId(777)

            textStamp.Opacity = 0.5
            textStamp.YIndent = 150
            textStamp.TextState.ForegroundColor = Aspose.Pdf.Color.FromRgb(System.Drawing.Color.Red)

            textStamp.RotateAngle = 45
            textStamp.HorizontalAlignment = Aspose.Pdf.HorizontalAlignment.Center

            Dim doc As Aspose.Pdf.Document = pdfFacade.Document
            For Each page As Aspose.Pdf.Page In doc.Pages
                page.AddStamp(textStamp)
            Next

            Dim PreviewFile As String = FileIO.SpecialDirectories.Temp & "\" & Path.GetFileName(sSourceFile)
            doc.Save(PreviewFile)
            Process.Start(PreviewFile)
            Application.OpenForms.Item(0).Cursor = Cursors.Default
        Catch ex As Exception
            If Application.OpenForms.Count > 0 Then Application.OpenForms.Item(0).Cursor = Cursors.Default
        End Try
        pdfFacade.Close()

    End Sub
    ''' <summary>
    ''' Deletes stamps with id 999 when page 1 has any stamps and saves the file in place; returns
    ''' True whenever no exception occurs, even if nothing was removed.
    ''' </summary>
    Public Function RemovePageNoStamps(sSourceFile As String) As Boolean
        RemovePageNoStamps = False

        Try
            Dim pdfFacade As New Aspose.Pdf.Facades.PdfContentEditor()
            pdfFacade.BindPdf(sSourceFile)
            Dim stpExist As Aspose.Pdf.Facades.StampInfo() = pdfFacade.GetStamps(1)
            If stpExist.Count > 0 Then
                pdfFacade.DeleteStampByIds(999)
                pdfFacade.Save(sSourceFile)
            End If
            pdfFacade.Close()
            RemovePageNoStamps = True
        Catch ex As Exception

        End Try
        Return RemovePageNoStamps
    End Function
    ''' <summary>
    ''' Works like RemovePageNoStamps but deletes stamps with ids 999 and 997.
    ''' </summary>
    Public Function RemoveMergeStamps(sSourceFile As String) As Boolean
        RemoveMergeStamps = False

        Try
            Dim pdfFacade As New Aspose.Pdf.Facades.PdfContentEditor()
            pdfFacade.BindPdf(sSourceFile)
            Dim stpExist As Aspose.Pdf.Facades.StampInfo() = pdfFacade.GetStamps(1)
            If stpExist.Count > 0 Then
                pdfFacade.DeleteStampByIds(999, 997)
                pdfFacade.Save(sSourceFile)
            End If
            pdfFacade.Close()
            RemoveMergeStamps = True
        Catch ex As Exception

        End Try
        Return RemoveMergeStamps
    End Function
    ''' <summary>
    ''' Labels page 1 with an annexure name. Earlier annexure stamps are removed first; when
    ''' AnnexureName is not empty the file is backed up, page 1 gets an optional image (id 996) and
    ''' the bold 14-point name (id 994) at the top right, and the file is saved in place.
    ''' </summary>
    Public Sub AddAnnexureByFilePath(filePath As String, Preview As Boolean, AnnexureName As String)
        Try
            RemoveAnnexureStamps(filePath)

            If String.IsNullOrEmpty(AnnexureName) Then
            Else

                BackupSourceDocumentFile(filePath)

                Dim outputDocument As New Aspose.Pdf.Document(filePath)
                Dim PdfPage As Aspose.Pdf.Page = outputDocument.Pages(1)

                Dim TopMargin As String = Nothing
                Dim RightMargin As String = Nothing
                Dim txtStamp As Aspose.Pdf.TextStamp = Nothing

                ' Margins come from the Tabs settings with defaults of 28 and 25 points; a value
                ' CDbl cannot parse throws at the conversion below, and the file gets no new
                ' label.
                TopMargin = GetXmlFileValue("Tabs", "TopMarginAnnexureStamp", "28")
                RightMargin = GetXmlFileValue("Tabs", "RightMarginAnnexureStamp", "25")

                txtStamp = New Aspose.Pdf.TextStamp(AnnexureName)
                txtStamp.setStampId(994)
                txtStamp.Background = False
                txtStamp.VerticalAlignment = Aspose.Pdf.VerticalAlignment.Top
                txtStamp.HorizontalAlignment = Aspose.Pdf.HorizontalAlignment.Right
                txtStamp.TopMargin = CDbl(TopMargin)
                txtStamp.RightMargin = CDbl(RightMargin)
                txtStamp.TextState.Font = Aspose.Pdf.Text.FontRepository.FindFont("Arial")
                txtStamp.TextState.FontSize = 14
                txtStamp.TextState.FontStyle = Aspose.Pdf.Text.FontStyles.Bold
                txtStamp.TextState.ForegroundColor = Aspose.Pdf.Color.Black

                Dim aTextStateimg = New Aspose.Pdf.Text.TextState()
                aTextStateimg.Font = txtStamp.TextState.Font
                aTextStateimg.FontSize = txtStamp.TextState.FontSize
                ' The image is sized from the measured text width plus 20 percent, so a 50-point
                ' name gives 60. The configured minimum width replaces it only when larger, and
                ' the height defaults to 30.
                Dim aWidth As Double = aTextStateimg.MeasureString(txtStamp.Value)
                aWidth += aWidth * 0.2
                Dim ImageWidth As String = CStr(aWidth)
                Dim ImageHeight As String = "30"
                ' A failure reading these settings keeps the measured width and, unless already
                ' read, a height of 30.
                Try
                    Dim xImageWidth As String = GetXmlFileValue("Tabs", "MinAnnexureImageWidth", "40")
                    If CDbl(xImageWidth) > aWidth Then
                        ImageWidth = xImageWidth
                    End If

                    ImageHeight = GetXmlFileValue("Tabs", "AnnexureImageHeight", "30")

                Catch ex As Exception

                End Try

                Dim imageFile As String = MyAlleToTabsSettingsFolder & "\Images\Annexure.png"
                Dim imageFilePreview As String = MyAlleToTabsSettingsFolder & "\Images\AnnexurePreview.png"

                If Preview Then
                    ' The preview image is used only when Preview is set and that file exists;
                    ' otherwise the normal image is used, and if that is missing too only the text
                    ' stamp is added.
                    If File.Exists(imageFilePreview) Then imageFile = imageFilePreview
                End If

                If File.Exists(imageFile) Then
                    Dim imgStamp = New Aspose.Pdf.ImageStamp(imageFile)
                    imgStamp.setStampId(996)
                    imgStamp.Background = False
                    imgStamp.VerticalAlignment = Aspose.Pdf.VerticalAlignment.Top
                    imgStamp.HorizontalAlignment = Aspose.Pdf.HorizontalAlignment.Right

                    imgStamp.Width = CDbl(ImageWidth)
                    imgStamp.Height = CDbl(ImageHeight)
                    ' Both margins shrink by a quarter so the image sits nearer the corner than
                    ' the text: with the defaults the top margin is 28 − 30/4 = 20.5 and the right
                    ' margin 25 − 25/4 = 18.75.
                    imgStamp.TopMargin = CDbl(TopMargin) - (CDbl(ImageHeight) / 4)
                    imgStamp.RightMargin = CDbl(RightMargin) - (CDbl(RightMargin) / 4)
                    PdfPage.AddStamp(imgStamp)
                End If

                ' The text stamp is added after the image so it is placed over it.
                PdfPage.AddStamp(txtStamp)

                outputDocument.Save(filePath)

            End If

        Catch ex As Exception
            Console.WriteLine()
        End Try
    End Sub

    ''' <summary>
    ''' Removes stamps with ids 994 and 996 when page 1 has a stamp with id 994 or 995, then saves
    ''' in place; returns True only in that case.
    ''' </summary>
    Public Function RemoveAnnexureStamps(sSourceFile As String) As Boolean
        RemoveAnnexureStamps = False

        Try
            Dim pdfFacade As New Aspose.Pdf.Facades.PdfContentEditor()
            pdfFacade.BindPdf(sSourceFile)
            Dim stpExist As Aspose.Pdf.Facades.StampInfo() = pdfFacade.GetStamps(1)
            If stpExist.Count > 0 Then
                Dim blnDelete As Boolean = False
                For Each stp As Aspose.Pdf.Facades.StampInfo In stpExist
                    If stp.StampId = 994 Or stp.StampId = 995 Then
                        blnDelete = True
                        Exit For
                    End If
                Next
                If blnDelete Then
                    pdfFacade.DeleteStampByIds(994)
                    pdfFacade.DeleteStampByIds(996)
                    pdfFacade.Save(sSourceFile)
                    RemoveAnnexureStamps = True
                End If
            End If
            pdfFacade.Close()

        Catch ex As Exception
            Console.WriteLine()
        End Try
        Return RemoveAnnexureStamps
    End Function

    ''' <summary>
    ''' Appends a section heading row to a Word table by cloning its last row, so the new row keeps
    ''' that row's cell count and formatting, then empties every cell. The heading is upper-cased,
    ''' bold, placed in cell 0 and recorded in losSections; cells 1 to 4, where present, are merged
    ''' into cell 0. table is late-bound and must offer LastRow and AppendChild; with fewer than
    ''' three cells the merge throws and no row is added.
    ''' </summary>
    Private Sub AddIndexSection(doc As Aspose.Words.Document, sSection As String, table As Object, Optional SetCellBackColor As Boolean = False)
        Try
            Dim newrow = table.LastRow.Clone(True)
            Dim cellCount As Integer = 0
            ' cellCount decides how many further cells are merged and shaded: with 5 cells, cells
            ' 1 to 4 all join cell 0.
            For Each newCell In newrow.Cells
                newCell.RemoveAllChildren()
                cellCount += 1
            Next

            Dim cell_0 = newrow.cells(0)
            cell_0.CellFormat.VerticalAlignment = Aspose.Words.Tables.CellVerticalAlignment.Center
            Dim paraGraph As New Aspose.Words.Paragraph(doc)
            If ApplyIndexFormatting Then
                paraGraph.ParagraphFormat.Alignment = Aspose.Words.ParagraphAlignment.Center
            Else
                paraGraph.ParagraphFormat.Alignment = Aspose.Words.ParagraphAlignment.Left
            End If

            cell_0.AppendChild(paraGraph)
            cell_0.CellFormat.LeftPadding = 5

            Dim run As New Aspose.Words.Run(doc)
            run.Font.Bold = True

            run.Text = sSection.ToUpper
            ' losSections gets the same upper-cased text as the row, one entry per call,
            ' duplicates included.
            losSections.Add(sSection.ToUpper)

            cell_0.FirstParagraph.AppendChild(run)

            ' Each merge moves the next cell's contents into cell 0 and marks that cell as a
            ' continuation of the merge.
            HorizontallyMergeCells(newrow.cells(0), newrow.cells(1), SetCellBackColor)

            HorizontallyMergeCells(newrow.cells(0), newrow.cells(2), SetCellBackColor)

            If cellCount > 3 Then

                HorizontallyMergeCells(newrow.cells(0), newrow.cells(3), SetCellBackColor)

                If cellCount > 4 Then
                    HorizontallyMergeCells(newrow.cells(0), newrow.cells(4), SetCellBackColor)
                End If

            End If

            ' The same shading choice is applied to each cell up to cellCount, so the merged
            ' continuation cells match cell 0.
            If ApplyIndexFormatting Then
                newrow.cells(0).CellFormat.Shading.BackgroundPatternColor = System.Drawing.Color.FromArgb(0, System.Drawing.Color.LightGray)
                newrow.cells(1).CellFormat.Shading.BackgroundPatternColor = System.Drawing.Color.FromArgb(0, System.Drawing.Color.LightGray)
                newrow.cells(2).CellFormat.Shading.BackgroundPatternColor = System.Drawing.Color.FromArgb(0, System.Drawing.Color.LightGray)
                If cellCount > 3 Then
                    newrow.cells(3).CellFormat.Shading.BackgroundPatternColor = System.Drawing.Color.FromArgb(0, System.Drawing.Color.LightGray)
                    If cellCount > 4 Then
                        newrow.cells(4).CellFormat.Shading.BackgroundPatternColor = System.Drawing.Color.FromArgb(0, System.Drawing.Color.LightGray)
                    End If
                End If
            Else
                newrow.cells(0).CellFormat.Shading.ClearFormatting()
                newrow.cells(1).CellFormat.Shading.ClearFormatting()
                newrow.cells(2).CellFormat.Shading.ClearFormatting()
                If cellCount > 3 Then
                    newrow.cells(3).CellFormat.Shading.ClearFormatting()
                    If cellCount > 4 Then
                        newrow.cells(4).CellFormat.Shading.ClearFormatting()
                    End If
                End If
            End If

            table.AppendChild(newrow)
        Catch ex As Exception
            Console.WriteLine()
        End Try
    End Sub

    ''' <summary>
    ''' Marks c1 as the start of a horizontal merge and c2 as merged into the cell before it, moving
    ''' c2's child nodes into c1 first; SetCellBackColor shades both cells antique white.
    ''' </summary>
    Private Sub HorizontallyMergeCells(c1 As Aspose.Words.Tables.Cell, c2 As Aspose.Words.Tables.Cell, Optional SetCellBackColor As Boolean = False)

        Try
            c1.CellFormat.HorizontalMerge = Aspose.Words.Tables.CellMerge.First
            'attach all children of the second cell to the first one
            For Each n In c2.ChildNodes
                c1.AppendChild(n)
            Next
            c2.CellFormat.HorizontalMerge = Aspose.Words.Tables.CellMerge.Previous
            If SetCellBackColor Then
                c1.CellFormat.Shading.BackgroundPatternColor = System.Drawing.Color.AntiqueWhite
                c2.CellFormat.Shading.BackgroundPatternColor = System.Drawing.Color.AntiqueWhite
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Returns a new temp-file path with .pdf added. GetTempFileName creates an empty .tmp file and
    ''' returns its name, which ends in "tmp", so TrimEnd changes nothing: ...\tmp1A2B.tmp becomes
    ''' ...\tmp1A2B.tmp.pdf. Returns Nothing on failure.
    ''' </summary>
    Private Function GetTempPdfFilename() As String
        GetTempPdfFilename = Nothing
        Try
            GetTempPdfFilename = FileIO.FileSystem.GetTempFileName().TrimEnd("."c) & ".pdf"
        Catch ex As Exception

        End Try
        Return GetTempPdfFilename
    End Function

    ''' <summary>
    ''' Shortens a file name for display to about length characters. Names within the limit are
    ''' returned as they are. Longer names lose the extension and a leading five-digit "NNNNN - "
    ''' prefix, and if still too long are cut so the base plus extension fits length, with "..."
    ''' added before the extension.
    ''' </summary>
    Public Function FilenameToDisplayName(fileName As String, Optional length As Integer = 40) As String
        FilenameToDisplayName = Path.GetFileName(fileName)
        Try

            If FilenameToDisplayName.Length > length Then
                Dim fileExt As String = Path.GetExtension(fileName)
                FilenameToDisplayName = Path.GetFileNameWithoutExtension(FilenameToDisplayName)
                ' With length 40, a name of "00012 - ", a 50-character title and ".pdf": the
                ' 8-character prefix goes, 50 exceeds 40 − 4 = 36, so 36 characters are kept and
                ' the result is 36 + 3 + 4 = 43 characters long.
                If FilenameToDisplayName Like "##### - *" Then
                    FilenameToDisplayName = Mid(FilenameToDisplayName, 9).Trim
                End If
                If FilenameToDisplayName.Length > length - fileExt.Length Then
                    FilenameToDisplayName = Mid(FilenameToDisplayName, 1, length - fileExt.Length)
                    FilenameToDisplayName = FilenameToDisplayName & "..." & fileExt
                Else
                    ' When the stripped base fits, the extension is added back with no ellipsis.
                    FilenameToDisplayName = Path.GetFileName(FilenameToDisplayName) & fileExt
                End If
            Else
                'Do nothing
            End If

        Catch ex As Exception

        End Try
        Return FilenameToDisplayName
    End Function

End Module
