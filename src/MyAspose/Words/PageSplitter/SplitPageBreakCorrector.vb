' Strips the page-break character (a form feed) from Aspose.Words runs, and deletes any run or
' paragraph that the removal leaves empty. ProcessSection finds the target run in the section's
' last Body and passes it to RemovePageBreak, which either deletes the run or trims it, then drops
' its paragraph if nothing remains.
Imports Aspose.Words

Namespace MyAspose.Words.PageSplitter
Friend Class SplitPageBreakCorrector
    Private Const PageBreakStr As String = vbFormFeed
    Private Const PageBreak As Char = ControlChars.FormFeed

    Public Shared Sub ProcessSection(section As Section)
        If section.ChildNodes.Count = 0 Then Return

        Dim lastBody As Body = section.ChildNodes.OfType(Of Body)().LastOrDefault()
        If lastBody Is Nothing Then Return

        Dim runs As IEnumerable(Of Run) = lastBody.GetChildNodes(NodeType.Run, True).OfType(Of Run)()
        ' Only the first run in document order whose text ends in a form feed is handled; later
        ' runs ending in one stay untouched.
        Dim pageBreakRun As Run = runs.FirstOrDefault(Function(p) p.Text.EndsWith(PageBreakStr))

        If pageBreakRun IsNot Nothing Then RemovePageBreak(pageBreakRun)
    End Sub

    Public Shared Sub RemovePageBreakFromParagraph(paragraph As Paragraph)
        ' The first run is removed only when its whole text is a single form feed, and an emptied
        ' paragraph is kept, unlike in RemovePageBreak.
        Dim firstRun As Run = DirectCast(paragraph.FirstChild, Run)
        If firstRun.Text.Equals(PageBreakStr) Then paragraph.RemoveChild(firstRun)
    End Sub

    Private Shared Sub ProcessLastParagraph(paragraph As Paragraph)
        Dim lastNode As Node = paragraph.ChildNodes(paragraph.ChildNodes.Count - 1)
        If Not lastNode.NodeType = NodeType.Run Then Return

        Dim lastRun As Run = DirectCast(lastNode, Run)
        RemovePageBreak(lastRun)
    End Sub

    Private Shared Sub RemovePageBreak(textRun As Run)
        Dim parentPara As Paragraph = textRun.ParentParagraph

        ' A run that is only a form feed is removed outright; otherwise TrimEnd drops every
        ' trailing form feed, so "abc" followed by two form feeds becomes "abc".
        If textRun.Text.Equals(PageBreakStr) Then
            parentPara.RemoveChild(textRun)
        ElseIf textRun.Text.EndsWith(PageBreakStr) Then
            textRun.Text = textRun.Text.TrimEnd(New Char() {PageBreak})
        End If

        ' This check runs in both cases, so a paragraph whose only run was the page break is also
        ' removed from its parent.
        If parentPara.ChildNodes.Count = 0 Then
            Dim parentNode As CompositeNode = parentPara.ParentNode
            parentNode.RemoveChild(parentPara)
        End If
    End Sub
End Class
End Namespace
