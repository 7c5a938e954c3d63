' Stand-in for Windows' notepad.exe, which the program shells to for its log files: a window
' that shows the named file read-only, or says that it does not exist.
Imports System.IO

Module Notepad
    Sub Main(ByVal args() As String)
        Dim fileName As String = String.Join(" ", args).Trim(""""c)
        Dim view As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .Dock = DockStyle.Fill}
        If File.Exists(fileName) Then
            view.Text = File.ReadAllText(fileName)
        Else
            view.Text = "The file " & fileName & " does not exist."
        End If
        Dim window As New Form With {.Text = Path.GetFileName(fileName) & " - Notepad", .Width = 640, .Height = 480}
        window.Controls.Add(view)
        Application.Run(window)
    End Sub
End Module
