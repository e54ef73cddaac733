Imports System.Drawing
Imports System.Drawing.Printing

Namespace Supporters
''' <summary>
''' A helper class for printing text.
''' </summary>
Public Class PrintingHelper
    ''' <summary>
    ''' Print text on specific printer with specific font.
    ''' <list type="bullet">
    '''  <item>PLEASE NOTE: empty lines at the end of <b><paramref name="pText"/></b> are not printed.</item>
    ''' </list>
    ''' </summary>
    ''' <param name="pPrinterName">Name of printer.</param>
    ''' <param name="pText">Text to print.</param>
    ''' <param name="pFont">Font with which <paramref name="pText"/> should be printed.</param>
    ''' <param name="pTitle">Title which will be printed on the first page which is bigger than <paramref name="pSubTitle"/>.</param>
    ''' <param name="pSubTitle">Subtitle which will be printed on the first page which is smaller than but similar to <paramref name="pTitle"/>.</param>
    ''' <param name="pPageHeader">Text which will be shown in the header of each page.</param>
    Public Shared Sub PrintText(pPrinterName As String, pText As String, pFont As Font, pTitle As String, pSubTitle As String, pPageHeader As String)
        ' PrintPage reads all of its state from the shared fields below, so only one PrintText
        ' call may run at a time.
        Dim pd = New PrintDocument()

        Dim lines = New List(Of String)
        Dim metDataStarted = False
        ' The text is split on CR only, so after CRLF every later line still starts with LF.
        ' Reversing puts the trailing empty lines first, where the loop below can drop them.
        lines.AddRange(pText.Split(Chr(13)).Reverse())

        _Lines = New List(Of String)
        For Each line In lines
            ' Trim also removes that leading LF, so a line holding only CR/LF or spaces counts as
            ' empty. Skipping stops at the first line with content, so empty lines inside the text
            ' are kept.
            If line.Trim.Length = 0 And Not metDataStarted Then Continue For
            ' _Lines is declared as IEnumerable, so the cast is needed to add to it.
            CType(_Lines, List(Of String)).Add(line)
            metDataStarted = True
        Next

        ' Reversing again restores the order of the lines in the text.
        _Lines = _Lines.Reverse()
        pd.PrinterSettings.PrinterName = pPrinterName
        _LineToBePrinted = 0
        _PrintFont = pFont
        _LineHeight = pFont.Height
        _CurrentPage = 1
        _Title = pTitle
        _SubTitle = pSubTitle
        _PageTitle = pPageHeader

        ' Print raises PrintPage once per page for as long as the handler sets HasMorePages to
        ' True.
        AddHandler pd.PrintPage, AddressOf PrintPage
        pd.Print()
        RemoveHandler pd.PrintPage, AddressOf PrintPage
    End Sub

    ''' <summary>
    ''' Print one page of the text.
    ''' </summary>
    Private Shared Sub PrintPage(pSender As Object, pPrintPageEventArgs As PrintPageEventArgs)
        Dim text As String = ""

        ' One 70-unit margin serves as the left edge, the top edge and the basis of the bottom
        ' reserve. PageBounds is in hundredths of an inch, so this is 0.7 inch.
        Dim X = 70
        Dim current_x = X
        Dim current_y = current_x

        Dim titleFont = New Font(_PrintFont.FontFamily.Name, 14, FontStyle.Bold)
        Dim subTitleFont = New Font(_PrintFont.FontFamily.Name, 11, FontStyle.Bold)
        Dim headerFont = New Font(_PrintFont, FontStyle.Bold)
        ' The page number is captured before the loop below can increment _CurrentPage, so the
        ' footer shows the number of this page.
        Dim currentPageNumber = _CurrentPage

        ' The title and subtitle appear only on the first page. The page header appears on every
        ' page.
        If _CurrentPage = 1 Then
            If _Title.Length > 0 Then
                ' Centred as half the page width minus half the measured text width.
                pPrintPageEventArgs.Graphics.DrawString(_Title, titleFont, Brushes.Black, CSng(pPrintPageEventArgs.PageBounds.Width / 2 - pPrintPageEventArgs.Graphics.MeasureString(_Title, titleFont).Width / 2), current_y)
                current_y += titleFont.Height * 1.5
            End If

            If _SubTitle.Length > 0 Then
                pPrintPageEventArgs.Graphics.DrawString(_SubTitle, subTitleFont, Brushes.Black, CSng(pPrintPageEventArgs.PageBounds.Width / 2 - pPrintPageEventArgs.Graphics.MeasureString(_SubTitle, subTitleFont).Width / 2), current_y)
                current_y += subTitleFont.Height * 2
            End If
        End If

        If _PageTitle.Length > 0 Then
            pPrintPageEventArgs.Graphics.DrawString(_PageTitle, headerFont, Brushes.Black, current_x, current_y)
            current_y += headerFont.Height
        End If

        Do
            If _LineToBePrinted > _Lines.Count - 1 Then Exit Do

            text = _Lines(_LineToBePrinted).Trim(Chr(13), Chr(13), Chr(10))

            pPrintPageEventArgs.Graphics.DrawString(text, _PrintFont, Brushes.Black, current_x, current_y)
            current_y += _LineHeight
            _LineToBePrinted += 1

            ' The page breaks once less than 1.5 margins are left at the bottom. On a page 1100
            ' high, that is after current_y passes 995.
            If current_y + 1.5 * current_x > pPrintPageEventArgs.PageBounds.Height Then
                pPrintPageEventArgs.HasMorePages = False
                ' More pages are requested only while lines remain, so a page that fills up
                ' exactly on the last line ends the job.
                If _LineToBePrinted <= _Lines.Count - 1 Then pPrintPageEventArgs.HasMorePages = True
                _CurrentPage += 1
                Exit Do
            End If
        Loop

        ' The footer sits below the bottom margin line, one header-font height lower.
        pPrintPageEventArgs.Graphics.DrawString(ResourceStrings.Lookup(32696) & currentPageNumber.ToString(), headerFont, Brushes.Black, CSng(pPrintPageEventArgs.PageBounds.Width / 2 - pPrintPageEventArgs.Graphics.MeasureString(ResourceStrings.Lookup(32696) & currentPageNumber.ToString(), headerFont).Width / 2), pPrintPageEventArgs.PageBounds.Height - X + headerFont.Height)
        titleFont.Dispose()
        subTitleFont.Dispose()
        headerFont.Dispose()
    End Sub

    Private Shared Property _Lines As IEnumerable(Of String) = Nothing
    Private Shared Property _LineToBePrinted As Integer = -1
    Private Shared Property _PrintFont As Font = Nothing
    Private Shared Property _LineHeight As Short = -1
    Private Shared Property _PrintDoc As PrintDocument = Nothing
    Private Shared Property _CurrentPage As Integer = -1
    Private Shared Property _Title As String = ""
    Private Shared Property _SubTitle As String = ""
    Private Shared Property _PageTitle As String = ""
End Class
End Namespace
