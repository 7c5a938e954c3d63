' Shared set-up for the tests: a clean settings area and folder for each test, the main window
' built behind the licence check, private calls, and answers to modal dialogs.
Imports System.Reflection
Imports BriraFen.PharmacyDivision.RecordsAssist
Imports BriraFen.SharedComponents.ErrorAssist

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public MustInherit Class RecordsAssistTest
    Implements IDisposable

    Protected ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "RecordsAssistTests-" & Guid.NewGuid().ToString("N"))
    Protected ReadOnly Seen As New List(Of String)

    Protected Sub New()
        ClearSettings()
        Directory.CreateDirectory(Folder)
    End Sub

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        ClearSettings()
        Directory.Delete(Folder, True)
    End Sub

    Private Shared Sub ClearSettings()
        If GetAllSettings("RecordsAssist", "Settings") IsNot Nothing Then DeleteSetting("RecordsAssist")
    End Sub

    ''' <summary>Builds the main window and sets up what its Load sets, without checkUnlock.</summary>
    Friend Function StartMainWindow() As frmMedRecords
        Dim form As New frmMedRecords
        'So that showing the window does not run Load, and with it checkUnlock.
        RemoveHandler form.Load, DirectCast([Delegate].CreateDelegate(GetType(EventHandler), form, "frmMedRecords_Load"), EventHandler)
        frmMedRecords.Config = New clsConfig
        frmMedRecords.Config.DefaultFolder = Folder
        form.FileSystemWatcher1.Filter = "*.tif"
        form.FileSystemWatcher1.Path = frmMedRecords.Config.DefaultFolder & "\"
        form.FileSystemWatcher1.EnableRaisingEvents = True
        CallPrivate(form, "populateFiles")
        form.RSAppLog = New AppLogs(Folder, "RecordsAssist", frmMedRecords.Config.Company, frmMedRecords.Config.Email, frmMedRecords.Config.Phone, frmMedRecords.Config.License, "1.0", "0", "", False)
        form.chkDelete.Checked = frmMedRecords.Config.DeleteFile
        CallPrivate(form.lstFolders, "CreateHandle")
        Return form
    End Function

    Friend Shared Function CallPrivate(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(target, args)
    End Function

    Friend Shared Function GetPrivate(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(target)
    End Function

    ''' <summary>Writes a TIFF page of the given size and colour (one file a page).</summary>
    Protected Function MakePage(ByVal name As String, ByVal width As Integer, ByVal colour As Color) As String
        Dim file As String = Path.Combine(Folder, name)
        Using page As New Bitmap(width, 40)
            Using g As Graphics = Graphics.FromImage(page)
                g.Clear(colour)
            End Using
            page.Save(file, Imaging.ImageFormat.Tiff)
        End Using
        Return file
    End Function

    ''' <summary>Writes a multi-page TIFF of the given number of pages, page n being 10 * n wide.</summary>
    Protected Function MakeDocument(ByVal name As String, ByVal pageCount As Integer) As String
        Dim feed As String = Path.Combine(Folder, "pages-" & name)
        Directory.CreateDirectory(feed)
        Dim scanner As New PegasusImaging.WinForms.TwainPro3.PICTwainPro
        AddHandler scanner.PostScandotNet, Sub(classPtr, objID, cancel)
                                               scanner.SaveMultiPage = objID > 0
                                               scanner.SaveFile(Path.Combine(Folder, name))
                                           End Sub
        For page As Integer = 1 To pageCount
            File.Move(MakePage("page" & page & ".tif", 10 * page, Color.FromArgb(40 * page, 0, 0)), Path.Combine(feed, "page" & page & ".tif"))
        Next
        Environment.SetEnvironmentVariable(PegasusImaging.WinForms.TwainPro3.PICTwainPro.FolderVariable, feed)
        scanner.StartSession()
        Environment.SetEnvironmentVariable(PegasusImaging.WinForms.TwainPro3.PICTwainPro.FolderVariable, Nothing)
        Return Path.Combine(Folder, name)
    End Function

    ''' <summary>Double-clicks the first thumbnail count times, as the user moves pages to the post list.</summary>
    Friend Shared Sub MovePagesToPostList(ByVal viewer As tiffViewer, ByVal count As Integer)
        For i As Integer = 1 To count
            CallPrivate(viewer, "thumb_DoubleClick", viewer.pnlThumbnails.Controls(0), EventArgs.Empty)
        Next
    End Sub

    ''' <summary>Runs action with a notepad.exe first on PATH that notes the file it is asked to open; returns that file.</summary>
    Protected Function OpenedInNotepad(ByVal action As Action) As String
        Dim opened As String = Path.Combine(Folder, "opened.txt")
        File.Delete(opened)
        File.WriteAllText(Path.Combine(Folder, "notepad.exe"), "#!/bin/sh" & vbLf & "echo ""$@"" > '" & opened & ".part' && mv '" & opened & ".part' '" & opened & "'" & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(Folder, "notepad.exe")).WaitForExit()
        Dim searchPath As String = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", Folder & ":" & searchPath)
        Try
            action()
            Assert.True(PumpUntil(Function() File.Exists(opened)))
        Finally
            Environment.SetEnvironmentVariable("PATH", searchPath)
        End Try
        Return File.ReadAllText(opened).TrimEnd()
    End Function

    ''' <summary>
    ''' Runs action while every modal dialog that opens is answered: each message box's text goes
    ''' to Seen and the button named by answer (its text) is clicked; other forms go to answer too.
    ''' </summary>
    Protected Sub Answering(ByVal answer As Func(Of Form, String, String), ByVal action As Action)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each open As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                       If Not open.Modal OrElse Not open.Visible Then Continue For
                                       Dim text As String = String.Join(" ", open.Controls.Cast(Of Control)().Where(Function(c) TypeOf c IsNot Button).Select(Function(c) c.Text))
                                       If open.GetType().Name = "MessageBoxForm" Then text = GetMessageText(open)
                                       Seen.Add(text)
                                       Dim button As String = answer(open, text)
                                       If button Is Nothing Then Continue For
                                       For Each b As Button In AllControls(open).OfType(Of Button)()
                                           If b.Text.Replace("&", "") = button Then b.PerformClick() : Exit For
                                       Next
                                   Next
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Stop()
            timer.Dispose()
        End Try
    End Sub

    Private Shared Function GetMessageText(ByVal box As Form) As String
        Dim field As FieldInfo = box.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
        Return If(field Is Nothing, box.Text, CStr(field.GetValue(box)))
    End Function

    Protected Shared Function AllControls(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    ''' <summary>Lets queued window messages (watcher events, clicks) run until done says so.</summary>
    Protected Shared Function PumpUntil(ByVal done As Func(Of Boolean)) As Boolean
        Dim stopAt As Date = Now.AddSeconds(10)
        Do Until done() OrElse Now > stopAt
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return done()
    End Function
End Class
