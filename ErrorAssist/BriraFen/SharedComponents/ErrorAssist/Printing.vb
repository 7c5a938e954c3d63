' Prints a block of text as a single page in 10-point Arial. The constructor that takes text
' stores it and prints at once, while the parameterless one does nothing. PrintRTB creates the
' font and a PrintDocument and attaches pd_PrintPage as its PrintPage handler. The handler then
' draws the whole stored string from the top-left corner of the margins.
Imports System.Drawing.Printing

Namespace BriraFen.SharedComponents.ErrorAssist
    Public Class Printing

        Dim printFont As Font
        Dim strPrint As String
        Shared filePath As String

        ' constructors
        Public Sub New()
        End Sub

        Public Sub New(ByVal PrintText As String)
            strPrint = PrintText
            PrintRTB()
        End Sub

        ' print event code
        Private Sub pd_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
            Dim LinesPerPage As Single = 0
            Dim YPos As Single = 0
            Dim Count As Integer = 0
            Dim LeftMargin As Single = ev.MarginBounds.Left
            Dim TopMargin As Single = ev.MarginBounds.Top
            Dim Line As String = Nothing

            ' Calculate the number of lines per page.
            LinesPerPage = ev.MarginBounds.Height / printFont.GetHeight(ev.Graphics)

            ' Retrieve the text
            Line = strPrint

            ' Calculate the vertical position on the sheet
            YPos = TopMargin + (Count * printFont.GetHeight(ev.Graphics))

            ' Draw the text
            ev.Graphics.DrawString(Line, printFont, System.Drawing.Brushes.Black, LeftMargin, YPos, New StringFormat())

            ' Increment the line count
            Count = Count + 1

            ' The job always ends after this first page, and text beyond the bottom margin is not
            ' carried onto another page.
            ev.HasMorePages = False
        End Sub

        ' print document method
        Sub PrintRTB()
            Try
                ' print code 
                printFont = New Font("Arial", 10)
                Dim pd As New PrintDocument()
                AddHandler pd.PrintPage, AddressOf pd_PrintPage
                ' Print raises PrintPage before returning, so the font is still alive while the
                ' handler draws. The Finally releases the font afterwards, even if printing
                ' throws.
                pd.Print()
                pd.Dispose()
            Finally
                printFont.Dispose()
            End Try
        End Sub

    End Class
End Namespace
