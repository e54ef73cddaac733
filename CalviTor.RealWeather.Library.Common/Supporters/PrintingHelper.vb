' Prints a block of text to a named printer, with a centred title and subtitle on the first page,
' a bold header on every page and a page number at the bottom. PrintText stores the lines, font
' and texts in shared properties and then calls Print. Print raises the PrintPage handler once per
' page, and the handler continues from the shared line pointer and page count. Because this state
' is shared, only one print job can run at a time.
Imports System.Drawing.Printing

Namespace Supporters

    Public Class PrintingHelper

#Region "Properties"
        ''' <summary>
        ''' These shared fields carry the state from PrintText into each PrintPage call.
        ''' PrLinePointer is the index of the next line to print, and PrPageCount is the page
        ''' currently being drawn.
        ''' </summary>
        Private Shared Property PrFileLines() As IEnumerable(Of String) = Nothing
        Private Shared Property PrLinePointer() As Integer = -1
        Private Shared Property PrPrintingFont() As Font = Nothing
        Private Shared Property PrLineLength() As Int16 = -1
        Private Shared Property PrPrintingDocument() As PrintDocument = Nothing
        Private Shared Property PrPageCount() As Integer = -1
        Private Shared Property PrBodyTitle() As String = ""
        Private Shared Property PrBodySubTitle() As String = ""
        Private Shared Property PrPageHeader() As String = ""
#End Region


        Public Shared Sub PrintText(ByVal pPrinterName As String, ByVal pText As String, ByVal pFont As Font, ByVal pTitle As String, ByVal pSubTitle As String, ByVal pPageHeader As String)
            Dim objPrintDocument As New PrintDocument
            Dim objLinesReversorList As New List(Of String)
            Dim blnFirstNotEmptyReached As Boolean = False
            ' The lines are reversed so that the loop below can skip blank lines at the end of the
            ' text and keep any blank lines in between.
            objLinesReversorList.AddRange(pText.Split(vbCrLf).Reverse)
            PrFileLines = New List(Of String)
            For Each strLine In objLinesReversorList
                ' Lines that are empty or only whitespace are dropped until the first line with
                ' content is reached. For example, "a","","b","","" becomes "a","","b" once the
                ' order is restored.
                If strLine.Trim.Length = 0 And Not blnFirstNotEmptyReached Then
                    Continue For
                Else
                    DirectCast(PrFileLines, List(Of String)).Add(strLine)
                    blnFirstNotEmptyReached = True
                End If
            Next
            PrFileLines = PrFileLines.Reverse
            objPrintDocument.PrinterSettings.PrinterName = pPrinterName
            PrLinePointer = 0
            PrPrintingFont = pFont
            PrLineLength = pFont.Height
            PrPageCount = 1
            PrBodyTitle = pTitle
            PrBodySubTitle = pSubTitle
            PrPageHeader = pPageHeader
            ' Print runs the PrintPage handler for each page before it returns, so the handler can
            ' be removed straight after.
            AddHandler objPrintDocument.PrintPage, AddressOf ObjPrintManager_PrintPage
            objPrintDocument.Print()
            RemoveHandler objPrintDocument.PrintPage, AddressOf ObjPrintManager_PrintPage
        End Sub

        Private Shared Sub ObjPrintManager_PrintPage(sender As Object, ee As System.Drawing.Printing.PrintPageEventArgs)
            Dim CurrentLine As String = ""
            ' There is a 70-unit margin at the top and left, and the bottom stop and page number
            ' position are also based on it.
            Dim Indentation As Integer = 70
            Dim YPos As Integer = Indentation
            Dim CurrentPage As Integer = PrPageCount
            Dim PrintingFontTitle As New Font(PrPrintingFont.FontFamily.Name, 14, FontStyle.Bold)
            Dim PrintingFontSubTitle As New Font(PrPrintingFont.FontFamily.Name, 11, FontStyle.Bold)
            Dim PrintingFontHeader As New Font(PrPrintingFont, FontStyle.Bold)
            ' The title and subtitle are printed only on page 1, centred by subtracting half their
            ' measured width from half the page width.
            If PrPageCount = 1 Then
                If PrBodyTitle.Length > 0 Then
                    ee.Graphics.DrawString(PrBodyTitle, PrintingFontTitle, Brushes.Black, (ee.PageBounds.Width / 2) - (ee.Graphics.MeasureString(PrBodyTitle, PrintingFontTitle).Width / 2), YPos)
                    YPos += PrintingFontTitle.Height * 1.5
                End If
                If PrBodySubTitle.Length > 0 Then
                    ee.Graphics.DrawString(PrBodySubTitle, PrintingFontSubTitle, Brushes.Black, (ee.PageBounds.Width / 2) - (ee.Graphics.MeasureString(PrBodySubTitle, PrintingFontSubTitle).Width / 2), YPos)
                    YPos += PrintingFontSubTitle.Height * 2
                End If
            End If
            If PrPageHeader.Length > 0 Then
                ee.Graphics.DrawString(PrPageHeader, PrintingFontHeader, Brushes.Black, Indentation, YPos)
                YPos += PrintingFontHeader.Height
            End If
            Do While True
                If PrLinePointer <= PrFileLines.Count - 1 Then
                    ' Any carriage return or line feed characters left over from splitting are
                    ' trimmed from the ends of each line.
                    CurrentLine = PrFileLines(PrLinePointer).Trim(vbCr, vbCrLf, vbLf)
                    ee.Graphics.DrawString(CurrentLine, PrPrintingFont, Brushes.Black, Indentation, YPos)
                    YPos += PrLineLength
                    PrLinePointer += 1
                    ' The page stops when less than 1.5 margins, or 105 units, of space is left.
                    ' HasMorePages is set to True only if lines remain. If the text runs out
                    ' before the page fills, HasMorePages stays False and printing ends.
                    If YPos + 1.5 * Indentation > ee.PageBounds.Height Then
                        ee.HasMorePages = False
                        If PrLinePointer <= PrFileLines.Count - 1 Then
                            ee.HasMorePages = True
                        End If
                        PrPageCount += 1
                        Exit Do
                    End If
                Else
                    Exit Do
                End If
            Loop
            ' CurrentPage was read before PrPageCount was increased, so the page number shown is
            ' the page just drawn.
            ee.Graphics.DrawString("Seite " + CurrentPage.ToString, PrintingFontHeader, Brushes.Black, (ee.PageBounds.Width / 2) - (ee.Graphics.MeasureString("Seite " + CurrentPage.ToString, PrintingFontHeader).Width / 2), ee.PageBounds.Height - Indentation + PrintingFontHeader.Height)
            PrintingFontTitle.Dispose()
            PrintingFontSubTitle.Dispose()
            PrintingFontHeader.Dispose()
        End Sub

    End Class

End Namespace
