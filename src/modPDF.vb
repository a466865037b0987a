' Builds merged PDFs with Aspose.Pdf and prepares rotated per-item copies for them.
' MergeAndBookMarkPdfFiles converts non-PDF inputs into the temp folder, appends every document's
' pages into one Aspose document, spilling to temporary files as pages pile up, and copies the
' final temporary file to the target. When bookmarks are requested, it then reopens the target to
' add one bookmark per input and set a viewer preference. GetTempPdfFilename supplies the
' temporary names, and cleanup relies on its naming. GetProcessedFile turns a list row into the
' path of the file to merge, rotating a temp-folder copy when the row asks for it.
Imports System.IO, IO = System.IO, System.Text
Imports Aspose
Imports System.Security.Permissions
Imports Aspose.Pdf.Facades, Aspose.Pdf
Imports Microsoft.VisualBasic.FileIO.FileSystem

Module modPDF
    ''' <summary>
    ''' Each inputDocs entry holds the file path at index 0 and, when AddBookmarks is set, the
    ''' bookmark title at index 1; frm is used only to show progress on slMerge. Returns True once
    ''' the merged file is saved and copied, turning False if temp cleanup or bookmarking fails. A
    ''' failed conversion shows a message and returns False before anything is merged.
    ''' </summary>
    Public Function MergeAndBookMarkPdfFiles(basePdfFileName As String, inputDocs As List(Of String()), AddBookmarks As Boolean, ByRef frm As frmMerge) As Boolean

        Dim result As Boolean = False
        Try

            Dim tempFiles As List(Of String) = New List(Of String)

            Dim TempPdfFileToSave As String = Nothing
            Dim doc1 As New Aspose.Pdf.Document()
            Dim docnext As Aspose.Pdf.Document = Nothing
            Dim CurrentPageNo As Integer = 0
            Dim AsposeBookmarks As New Aspose.Pdf.Facades.Bookmarks

            GC.Collect()
            GC.WaitForPendingFinalizers()
            ' Entries are arrays, so replacing doc(0) with the converted path also changes the
            ' caller's list; the converted file is named after the input's base name in the temp
            ' folder.
            For Each doc As String() In inputDocs
                Dim ext As String = System.IO.Path.GetExtension(doc(0)).ToLower
                If ext.Equals(".pdf") = False Then
                    Dim inputfile As String = doc(0)
                    Dim PDFfile As String = MyTempFolder & "\" & Path.GetFileNameWithoutExtension(inputfile) & ".pdf"
                    Dim contentType As String = GetContentType(ext)
                    Dim parameters As String = ""
                    frm.slMerge.Text = "Converting """ & System.IO.Path.GetFileName(inputfile) & """ to PDF ..."
                    If AsposeDocConversion(contentType, inputfile, PDFfile, parameters, Nothing, False) = True Then
                        doc(0) = PDFfile
                    Else
                        MsgBox("There was a problem converting """ & System.IO.Path.GetFileName(inputfile) & """ to PDF!", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                        Exit Function
                    End If
                End If
            Next

            Dim countPages As Integer = 0
            For index1 As Integer = 0 To inputDocs.Count - 1
                frm.slMerge.Text = "Merging """ & System.IO.Path.GetFileName(inputDocs(index1)(0)) & """ ..."
                docnext = New Aspose.Pdf.Document(inputDocs(index1)(0))
                ' The bookmark page is the merged page count before appending, plus one. If the
                ' first two inputs have 5 and 3 pages, their bookmarks point at pages 1 and 6.
                ' Reloading after a spill keeps every page, so numbering continues across spills.
                CurrentPageNo = doc1.Pages.Count + 1
                doc1.Pages.Add(docnext.Pages)
                countPages += docnext.Pages.Count
                If AddBookmarks Then
                    Dim thisBookmark As String = inputDocs(index1)(1)
                    Dim AsposeBookmark As New Bookmark
                    AsposeBookmark.Title = thisBookmark
                    AsposeBookmark.PageNumber = CurrentPageNo
                    AsposeBookmarks.Add(AsposeBookmark)
                End If
                Application.DoEvents()
                GC.Collect()
                GC.WaitForPendingFinalizers()
                ' The last input never reaches the spill block, because the loop exits here first;
                ' the final save below writes it.
                If index1 >= (inputDocs.Count - 1) Then Exit For
                ' Once 3000 or more pages have been added since the last spill, the merged
                ' document is saved to a temp file and both documents are disposed. The saved file
                ' is then reopened as the new base, which keeps all pages merged so far, and the
                ' counter is reset.
                If countPages >= 3000 Or index1 >= inputDocs.Count - 1 Then
                    TempPdfFileToSave = GetTempPdfFilename()
                    tempFiles.Add(TempPdfFileToSave)
                    doc1.Save(TempPdfFileToSave)
                    doc1.Dispose()
                    doc1 = Nothing
                    docnext.Dispose()
                    docnext = Nothing
                    GC.Collect()
                    GC.WaitForPendingFinalizers()
                    Application.DoEvents()
                    doc1 = New Aspose.Pdf.Document(TempPdfFileToSave)
                    Application.DoEvents()
                    countPages = 0
                End If
            Next
            ' This final temp file holds every page. FileCopy copies it over basePdfFileName;
            ' earlier spill files are only intermediates.
            TempPdfFileToSave = GetTempPdfFilename()
            tempFiles.Add(TempPdfFileToSave)

            doc1.Save(TempPdfFileToSave)
            doc1.Dispose()
            doc1 = Nothing

            result = True

            Dim copier As New FileCopy
            copier.CopyFiles(TempPdfFileToSave, basePdfFileName, True, True, False, True, False)

            copier = Nothing
            Try
                Application.DoEvents()
                ' Runs only after the copy call has returned. It deletes each spill file and the
                ' final file.
                For Each f In tempFiles
                    FileDelete(f, Nothing)
                    ' The empty .tmp file that GetTempPdfFilename reserved the name with.
                    FileDelete(f.Substring(0, f.Length - 4), Nothing)
                Next
            Catch ex As Exception
                result = False
            End Try

            GC.Collect()
            GC.WaitForPendingFinalizers()


            Dim inputstream As IO.FileStream = Nothing
            Try
                If AddBookmarks = True Then
                    frm.slMerge.Text = "Adding Bookmarks ..."
                    Dim pdfBookmarkEditor1 = New PdfBookmarkEditor()
                    ' Reopens the target read-write and binds it to the bookmark editor. All
                    ' existing bookmarks are removed, one bookmark is created per input with the
                    ' page display mode from modGlobals, and the editor saves back into the same
                    ' stream.
                    inputstream = New IO.FileStream(basePdfFileName, IO.FileMode.Open, IO.FileAccess.ReadWrite)
                    pdfBookmarkEditor1.BindPdf(inputstream)
                    pdfBookmarkEditor1.DeleteBookmarks()
                    For Each bmk As Aspose.Pdf.Facades.Bookmark In AsposeBookmarks
                        bmk.PageDisplay = modGlobals.AdobeExplicitDestinationType
                        pdfBookmarkEditor1.CreateBookmarks(bmk)
                        Application.DoEvents()
                    Next
                    pdfBookmarkEditor1.Save(inputstream)
                    pdfBookmarkEditor1.Document.Dispose()
                    pdfBookmarkEditor1.Close()
                    pdfBookmarkEditor1 = Nothing
                    AsposeBookmarks.Clear()
                    AsposeBookmarks = Nothing
                    inputstream.Close()
                    inputstream.Dispose()
                    inputstream = Nothing
                    GC.Collect()
                    GC.WaitForPendingFinalizers()
                End If
            Catch ex As Exception
                If inputstream IsNot Nothing Then inputstream.Close()
                result = False
            End Try

            Dim input As IO.FileStream = Nothing
            Try
                If AddBookmarks = True Then
                    Dim CEditor As New Aspose.Pdf.Facades.PdfContentEditor()

                    'the source file
                    input = New IO.FileStream(basePdfFileName, FileMode.Open, IO.FileAccess.ReadWrite)

                    ' bind the source file to PDFContentEditor object
                    CEditor.BindPdf(input)

                    ' Passes 32 to ChangeViewerPreference as given. This step runs only when
                    ' bookmarks are requested, and a failure here leaves the result unchanged.
                    CEditor.ChangeViewerPreference(32)

                    'save the result to a file
                    CEditor.Save(input)

                    'close PDFContentEditor object
                    CEditor.Close()
                    CEditor.Dispose()
                    CEditor = Nothing

                    'close file stream
                    input.Close()
                    input.Dispose()
                    input = Nothing
                End If
            Catch ex As Exception
                If input IsNot Nothing Then input.Close()
            End Try

        Catch ex As Exception
            result = False
        End Try
        Return result
    End Function

    ''' <summary>
    ''' GetTempFileName creates an empty .tmp file and returns its path. After trailing dots are
    ''' trimmed, ".pdf" is appended, so X.tmp becomes X.tmp.pdf; this is why cleanup also deletes
    ''' the name with its last four characters removed. Returns Nothing if the call fails.
    ''' </summary>
    Private Function GetTempPdfFilename() As String
        Dim result As String = Nothing
        Try

            Dim tempFileName As String = Microsoft.VisualBasic.FileIO.FileSystem.GetTempFileName()

            result = (tempFileName.TrimEnd("."c)) & ".pdf"

        Catch ex As Exception

        End Try
        Return result
    End Function

    ''' <summary>
    ''' Tag holds the source path, sub-item 3 the page count and sub-item 5 rotation text such as
    ''' "90°". An empty or "0°" rotation returns the source path unchanged. Otherwise a converted or
    ''' copied PDF in the temp folder is rotated page by page and its path is returned, so the
    ''' rotation lands on the copy. A failed conversion, failed copy or any exception returns the
    ''' source path.
    ''' </summary>
    Public Function GetProcessedFile(ThisListViewItem As ListViewItem) As String
        Dim result As String = Nothing
        Try

            Try
                Dim inputfile As String = ThisListViewItem.Tag
                result = inputfile
                Dim rotationText As String = ThisListViewItem.SubItems(5).Text
                If Not String.IsNullOrEmpty(rotationText) Then
                    If rotationText.Equals("0°") = False Then
                        Dim NumberOfPages As Integer = CInt(ThisListViewItem.SubItems(3).Text)
                        Dim PDFfile As String = MyTempFolder & "\" & Path.GetFileNameWithoutExtension(inputfile) & ".pdf"
                        ' Text that contains neither 180 nor 270 is treated as 90 degrees.
                        Dim rotationtoapply As Rotation = Aspose.Pdf.Rotation.on90
                        If rotationText.Contains("180") Then
                            rotationtoapply = Aspose.Pdf.Rotation.on180
                        ElseIf rotationText.Contains("270") Then
                            rotationtoapply = Aspose.Pdf.Rotation.on270
                        End If
                        Dim ext As String = System.IO.Path.GetExtension(inputfile).ToLower
                        If ext.Equals(".pdf") = False Then
                            Dim contentType As String = GetContentType(ext)
                            Dim parameters As String = ""
                            If AsposeDocConversion(contentType, inputfile, PDFfile, parameters, Nothing, False) = True Then
                                inputfile = PDFfile
                            Else
                                MsgBox("There was a problem converting """ & System.IO.Path.GetFileName(inputfile) & """ to PDF!", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                                Exit Try
                            End If
                        Else
                            If FCopy(inputfile, PDFfile, False) = False Then Exit Try
                            inputfile = PDFfile
                        End If
                        Dim requestedRotation As Rotation = rotationtoapply
                        For i As Integer = 1 To NumberOfPages
                            ' Restored for each page, because the adjustment below overwrites
                            ' rotationtoapply with a page-specific value.
                            rotationtoapply = requestedRotation
                            ' The target is the page's current rotation plus the requested one,
                            ' modulo 360. A page already at 270 with 180 requested ends at 90, and
                            ' 90 plus 270 gives none.
                            Dim curPageRotation As Rotation = GetPdfRotation(inputfile, i)
                            If curPageRotation = Aspose.Pdf.Rotation.none Then
                            ElseIf curPageRotation = Aspose.Pdf.Rotation.on90 Then
                                If rotationtoapply = Aspose.Pdf.Rotation.on90 Then
                                    rotationtoapply = Aspose.Pdf.Rotation.on180
                                ElseIf rotationtoapply = Aspose.Pdf.Rotation.on180 Then
                                    rotationtoapply = Aspose.Pdf.Rotation.on270
                                ElseIf rotationtoapply = Aspose.Pdf.Rotation.on270 Then
                                    rotationtoapply = Aspose.Pdf.Rotation.none
                                End If
                            ElseIf curPageRotation = Aspose.Pdf.Rotation.on180 Then
                                If rotationtoapply = Aspose.Pdf.Rotation.on90 Then
                                    rotationtoapply = Aspose.Pdf.Rotation.on270
                                ElseIf rotationtoapply = Aspose.Pdf.Rotation.on180 Then
                                    rotationtoapply = Aspose.Pdf.Rotation.none
                                ElseIf rotationtoapply = Aspose.Pdf.Rotation.on270 Then
                                    rotationtoapply = Aspose.Pdf.Rotation.on90
                                End If
                            ElseIf curPageRotation = Aspose.Pdf.Rotation.on270 Then
                                If rotationtoapply = Aspose.Pdf.Rotation.on90 Then
                                    rotationtoapply = Aspose.Pdf.Rotation.none
                                ElseIf rotationtoapply = Aspose.Pdf.Rotation.on180 Then
                                    rotationtoapply = Aspose.Pdf.Rotation.on90
                                ElseIf rotationtoapply = Aspose.Pdf.Rotation.on270 Then
                                    rotationtoapply = Aspose.Pdf.Rotation.on180
                                End If
                            End If

                            ' RotatePDF is called with none first. It is called again with the
                            ' combined value only if that first call returns True and the combined
                            ' value is not none.
                            If modAspose.RotatePDF(inputfile, Rotation.none, i) = True Then
                                If rotationtoapply <> Aspose.Pdf.Rotation.none Then
                                    Application.DoEvents()
                                    modAspose.RotatePDF(inputfile, rotationtoapply, i)
                                End If
                            End If
                        Next
                        result = inputfile
                    End If
                End If
            Catch ex As Exception

            End Try

        Catch ex As Exception

        End Try
        Return result
    End Function
End Module
