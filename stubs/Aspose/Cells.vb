' Stand-in for Aspose.Cells, a paid library that the registry refuses. The program names these
' members for spreadsheets, but none of its jobs reaches them: each one throws
' NotSupportedException.
Namespace Aspose.Cells

    Public Enum SaveFormat
        Xlsx
        Pdf
    End Enum

    Public Enum PageOrientationType
        Portrait
        Landscape
    End Enum

    Public Enum PrintingPageType
        [Default]
    End Enum

    Public Class License
        Public Sub SetLicense(licenseName As String)
            Throw NotHere()
        End Sub
    End Class

    Public Class Workbook
        Implements IDisposable

        Public Sub New(fileName As String)
            Throw NotHere()
        End Sub

        ''' <summary>
        ''' Never assigned, so it is Nothing here, where Aspose.Cells returns the workbook's
        ''' worksheets.
        ''' </summary>
        Public ReadOnly Property Worksheets As WorksheetCollection

        Public Sub Save(fileName As String)
            Throw NotHere()
        End Sub

        Public Sub Save(fileName As String, saveFormat As SaveFormat)
            Throw NotHere()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class WorksheetCollection
        Inherits List(Of Worksheet)

        Public Overloads Sub RemoveAt(name As String)
            Throw NotHere()
        End Sub
    End Class

    Public Class Worksheet
        Public ReadOnly Property Name As String
        Public ReadOnly Property PageSetup As PageSetup
        Public ReadOnly Property Cells As Cells
    End Class

    Public Class PageSetup
        Public Property Orientation As PageOrientationType
    End Class

    Public Class Cells
        Public Sub DeleteBlankColumns()
            Throw NotHere()
        End Sub

        Public Sub DeleteBlankRows()
            Throw NotHere()
        End Sub
    End Class

End Namespace

Namespace Aspose.Cells.Rendering

    Public Class ImageOrPrintOptions
        Public Property PrintingPage As PrintingPageType
    End Class

    Public Class SheetRender
        Public Sub New(worksheet As Worksheet, options As ImageOrPrintOptions)
            Throw NotHere()
        End Sub

        Public ReadOnly Property PageCount As Integer
    End Class

End Namespace
