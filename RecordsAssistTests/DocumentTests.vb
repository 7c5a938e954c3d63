Imports BriraFen.PharmacyDivision.RecordsAssist

''' <summary>
''' Drives the main window and its viewer through private handlers and answers dialogs through a
''' callback, then checks lists, thumbnails, toolbar buttons and saved files.
''' </summary>
Public Class DocumentTests
    Inherits RecordsAssistTest

    ''' <summary>
    ''' Selects only the list item whose text equals name, then runs the private double-click
    ''' handler as the user would. First throws when no item has that text.
    ''' </summary>
    Private Shared Function Open(ByVal form As frmMedRecords, ByVal name As String) As tiffViewer
        form.lstFolders.SelectedItems.Clear()
        form.lstFolders.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = name).Selected = True
        CallPrivate(form, "lstFolders_DoubleClick", form.lstFolders, EventArgs.Empty)
        Return form.TiffViewer1
    End Function

    <Fact>
    Public Sub OpenFromTheWatchFolderShowsEveryFrameAsAThumbnail()
        MakeDocument("record.tif", 3)
        Using form As frmMedRecords = StartMainWindow()
            Dim viewer As tiffViewer = Open(form, "record.tif")

            ' One thumbnail per frame in frame order, so three frames give widths 10, 20 and 30.
            Assert.Equal({10, 20, 30}, viewer.pnlThumbnails.Controls.Cast(Of PictureBox)().Select(Function(t) t.Image.Width))
            Assert.Equal("Image Loaded", form.StatusBar.Panels(1).Text)
            ' Of the toolbar buttons checked, only button 2 stays disabled once an image is
            ' loaded.
            Assert.Equal({False, True, True, True}, {2, 4, 5, 6}.Select(Function(b) form.ToolBar.Buttons(b).Enabled))
        End Using
    End Sub

    <Fact>
    Public Sub WatchFolderRefreshesAndDeletesFromItsMenu()
        Using form As frmMedRecords = StartMainWindow()
            Dim names As Func(Of String()) = Function() form.lstFolders.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray()
            MakePage("new.tif", 10, Color.White)
            ' The watch folder list has to come to hold exactly the new file without any action on
            ' the form.
            Assert.True(PumpUntil(Function() names().SequenceEqual({"new.tif"})))
            form.mnuOpenFile.PerformClick()
            ' Opening through the menu with nothing chosen leaves the viewer empty.
            Assert.Empty(form.TiffViewer1.pnlThumbnails.Controls)

            ' Linux lets an open file be deleted; what cannot be deleted here is a folder.
            form.lstFolders.Items(0).Selected = True
            Dim listed As String = form.lstFolders.Items(0).SubItems(1).Text
            ' Pointing the item's path at the folder makes the delete fail, and "File in use" must
            ' be the only message shown.
            form.lstFolders.Items(0).SubItems(1).Text = Folder
            Answering(Function(dialog, text) "OK", Sub() form.mnuDeleteFile.PerformClick())
            Assert.Equal({"File in use"}, Seen)

            ' With the real path restored, the delete works and the list empties again.
            form.lstFolders.Items(0).SubItems(1).Text = listed
            form.mnuDeleteFile.PerformClick()
            Assert.False(File.Exists(Path.Combine(Folder, "new.tif")))
            Assert.True(PumpUntil(Function() names().Length = 0))
        End Using
    End Sub

    <Fact>
    Public Sub ViewerShowsMovesPagesAndEnablesPost()
        MakeDocument("record.tif", 2)
        Using form As frmMedRecords = StartMainWindow()
            Dim viewer As tiffViewer = Open(form, "record.tif")
            ' Clicking the second thumbnail shows the 20-pixel second frame in the main view.
            CallPrivate(viewer, "thumb_Click", viewer.pnlThumbnails.Controls(1), EventArgs.Empty)
            Assert.Equal(20, viewer.pctView.Image.Width)

            MovePagesToPostList(viewer, 1)
            Assert.Equal({"Frame1"}, viewer.lstPosts.Items.Cast(Of String)())
            ' Once one page is moved, the first remaining thumbnail is 20 wide, so the first frame
            ' was the one moved.
            Assert.Equal(20, DirectCast(viewer.pnlThumbnails.Controls(0), PictureBox).Image.Width)
            ' Button 3 needs both a posted page and a chosen post name before it is enabled.
            Assert.False(form.ToolBar.Buttons(3).Enabled)
            viewer.cboPostName.SelectedIndex = 0
            Assert.True(form.ToolBar.Buttons(3).Enabled)

            viewer.lstPosts.SelectedIndex = 0
            ' Double-clicking a posted page sends it back to the thumbnails and disables button 3
            ' again.
            CallPrivate(viewer, "lstPosts_DoubleClick", viewer.lstPosts, EventArgs.Empty)
            Assert.Empty(viewer.lstPosts.Items)
            Assert.Equal(2, viewer.pnlThumbnails.Controls.Count)
            Assert.False(form.ToolBar.Buttons(3).Enabled)

            Dim width As Integer = viewer.pctView.Width
            viewer.Zoom()
            ' Zoom scales the view width by 1.25, so 400 becomes 500, and UnZoom returns it to the
            ' width before.
            Assert.Equal(CInt(width * 1.25), viewer.pctView.Width)
            viewer.UnZoom()
            Assert.Equal(width, viewer.pctView.Width)
            MovePagesToPostList(viewer, 2)
            viewer.lstPosts.SelectedIndex = 0
            CallPrivate(viewer, "lstPosts_DoubleClick", viewer.lstPosts, EventArgs.Empty)
            MovePagesToPostList(viewer, 1)
            ' Two pages moved, one sent back and one moved again leave two pages in the post list.
            Assert.Equal(2, viewer.lstPosts.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub CloseWarnsOfUnpostedPagesAndSavesTheRestToOneFile()
        MakeDocument("record.tif", 3)
        MakePage("single.tif", 70, Color.White)
        Dim saved As String = Path.Combine(Folder, "rest.tif")
        Using form As frmMedRecords = StartMainWindow()
            Dim viewer As tiffViewer = Open(form, "record.tif")
            MovePagesToPostList(viewer, 1)

            'Cancel in the save dialog cancels the close, and with it the opening of another file.
            Answering(Function(dialog, text) If(dialog.GetType().Name <> "MessageBoxForm", "Cancel", If(text.StartsWith("Images not posted"), "No", If(text.StartsWith("Save remaining"), "Yes", "OK"))),
                      Sub() Open(form, "record.tif"))
            ' The cancelled close leaves the viewer as it was: two thumbnails, one posted page,
            ' and no save attempted.
            Assert.DoesNotContain(Seen, Function(text) text.StartsWith("Save failed"))
            Assert.Equal(2, viewer.pnlThumbnails.Controls.Count)
            Assert.Equal(1, viewer.lstPosts.Items.Count)
            Seen.Clear()

            Answering(Function(dialog, text)
                          If dialog Is Nothing OrElse dialog.GetType().Name <> "MessageBoxForm" Then
                              ' The save dialog is answered by finding its editable file name box
                              ' and typing the target path; a message box gets No for the unposted
                              ' warning and Yes otherwise.
                              Dim fileName As ComboBox = AllControls(dialog).OfType(Of ComboBox)().FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown AndAlso (c.Text = "" OrElse c.Text = saved))
                              If fileName Is Nothing Then Return Nothing
                              fileName.Text = saved
                              Return "Save"
                          End If
                          Return If(text.StartsWith("Images not posted"), "No", "Yes")
                      End Function, Sub() form.mnuClose.PerformClick())

            ' The close asks about unposted pages first and only then offers to save the rest.
            Assert.Equal("Images not posted, click ""Yes"" to cancel close.", Seen(0))
            Assert.Equal("Save remaining images to file?", Seen(1))
            Using rest As Image = Image.FromFile(saved)
                ' The two pages left unposted are written together as one two-page file.
                Assert.Equal(2, rest.GetFrameCount(Imaging.FrameDimension.Page))
            End Using
            Assert.Empty(viewer.pnlThumbnails.Controls)
            Assert.Equal("Image Not Loaded", form.StatusBar.Panels(1).Text)

            'With every page in the post list, a close answered No leaves none of them for the next file.
            Open(form, "record.tif")
            MovePagesToPostList(viewer, 3)
            Answering(Function(dialog, text) "No", Sub() Open(form, "single.tif"))
            ' After the No answer, no posted page carries over, and the 70-pixel single page is
            ' shown.
            Assert.Empty(viewer.lstPosts.Items)
            Assert.Equal(70, DirectCast(viewer.pnlThumbnails.Controls(0), PictureBox).Image.Width)
        End Using
    End Sub
End Class
