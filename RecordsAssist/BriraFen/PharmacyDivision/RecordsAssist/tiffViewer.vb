Imports BitMiracle.LibTiff.Classic

Namespace BriraFen.PharmacyDivision.RecordsAssist
Partial Public Class tiffViewer

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#Region " Member Variables "

    Private colPosts As New Collection  'Collection of images which are to be added to posted image record.
    Private colImages As New Collection  'Collection of images which are to be displayed in the viewer.
    Private m_blnLoaded As Boolean
    Private n_IMAGE_BYTE_MAX_SIZE As Int32 = 200
    Private m_strFileName As String     'Image file name.
    Private objImage As Image

#End Region

#Region " Public Functions "

    Private Function saveImage() As Boolean
        If colImages.Count > 0 Then
            'Give the save file dialog a filter for the image file.

            Dim fileName As String
            With SaveFileDialog1
                .AddExtension = True
                .Filter = "Tiff files (*.tif)|*.tif"
                If SaveFileDialog1.ShowDialog() <> DialogResult.OK Then Return False

                fileName = Me.SaveFileDialog1.FileName

                'Set the file name to be posted to the same as the one opened in the viewer.
                m_strFileName = fileName
            End With

            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            Try
                'Save every image as a page of one TIFF file.
                Using objFile As New System.IO.FileStream(fileName, System.IO.FileMode.Create)
                    SaveTiffPages(colImages, objFile)
                End Using

                Return True
            Catch ex As Exception
                MsgBox("Save failed: " & ex.Message)
                Return False
            Finally
                Me.Cursor = System.Windows.Forms.Cursors.Default
            End Try

        Else
            MsgBox("No images left to save.")
            Return True
        End If
    End Function

    Public Function postImages(ByVal PatientID As Long) As Boolean
        'Post frames to server for viewing and/or editing at a later time.
        'Return true if post was successful.

        If PatientID = Nothing Then
            MsgBox("Please select patient!")
            Return False
        End If

        'Set up encoder parameters.
        '-------------------------------------------------------------------------------------------------------
        Dim encoderParams As New System.Drawing.Imaging.EncoderParameters(1)

        Dim encoder As System.Drawing.Imaging.Encoder
        encoder = New System.Drawing.Imaging.Encoder(System.Drawing.Imaging.Encoder.Compression.Guid) ' set encoding type.


        ' initialize list of encoder parameters with one parameter.
        encoderParams.Param(0) = New System.Drawing.Imaging.EncoderParameter(encoder, 4)


        Dim objPostStream As System.IO.MemoryStream
        Dim bytFrame() As Byte

        objPostStream = New System.IO.MemoryStream
        objPostStream.Capacity = n_IMAGE_BYTE_MAX_SIZE

        'Add new Name to the list.
        If cboPostName.SelectedIndex = -1 Then
            frmMedRecords.Config.AddFileNames(cboPostName.Text, True)
            PopulateList()
        End If


        'Load the frames into the stream to be posted.
        '------------------------------------------------------------------------------------------------------

        'Get web server interface.
        Dim webRecords As New wsRecordsAssist.RecordsAssist

        'Determine file extension
        Dim strFileExt As String
        strFileExt = m_strFileName.Substring(m_strFileName.LastIndexOf("."c))
        Select Case strFileExt.ToLower
            Case ".tif", ".tiff"
                Try
                    'Encode the posted images as the pages of one TIFF.
                    SaveTiffPages(colPosts, objPostStream)

                Catch ex As Exception
                    MsgBox("Encoder Failed!")
                    Exit Function
                End Try

            Case ".jpg", ".jpeg"
                Try
                    objImage = colPosts(1).clone
                    objImage.Save(objPostStream, GetCodecInfo(System.Drawing.Imaging.ImageFormat.Jpeg), encoderParams)
                Catch ex As Exception
                    MsgBox("Encoder Failed!")
                    Exit Function
                End Try
            Case ".bmp"
                Try
                    objImage = colPosts(1).clone
                    objImage.Save(objPostStream, GetCodecInfo(System.Drawing.Imaging.ImageFormat.Bmp), encoderParams)
                Catch ex As Exception
                    MsgBox("Encoder Failed!")
                    Exit Function
                End Try
            Case ".png"
                Try
                    objImage = colPosts(1).clone
                    objImage.Save(objPostStream, GetCodecInfo(System.Drawing.Imaging.ImageFormat.Png), encoderParams)
                Catch ex As Exception
                    MsgBox("Encoder Failed!")
                    Exit Function
                End Try
            Case ".gif"
                Try
                    objImage = colPosts(1).clone
                    objImage.Save(objPostStream, GetCodecInfo(System.Drawing.Imaging.ImageFormat.Gif), encoderParams)
                Catch ex As Exception
                    MsgBox("Encoder Failed!")
                    Exit Function
                End Try
            Case Else

        End Select


        'Get the entire image into a single byte array.
        bytFrame = objPostStream.ToArray

        Dim blnSuccess As Boolean = False

        If frmMedRecords.Config.SendToRSSFTP = True Or frmMedRecords.Config.SendToOtherFTP = True Then
            Me.RichTextBoxFTPDisplay.Visible = True
            Me.RichTextBoxFTPDisplay.Clear()

            'Get file ID from web server.
            Dim fileid As Integer = webRecords.GetLastImageFileID + 1

            Dim strFileID As String = fileid.ToString
            Do While strFileID.Length < 9
                strFileID = strFileID.Insert(0, "0")
            Loop
            strFileID = "ID" & strFileID & strFileExt

            ' Send the Image locally to the FTP folder
            Try
                RenameFile(strFileID, bytFrame)
                'Connect to FTP.
                Connect()
                'Send image file.
                SendFile(strFileID, bytFrame.Length)
                'Disconnect.
                Disconnect()
                'Add imageID to Database.
                blnSuccess = webRecords.SaveRecord(colPosts.Count, cboPostName.Text, PatientID, strFileID)
            Catch FTPerror As Exception
                Me.RichTextBoxFTPDisplay.AppendText(FTPerror.Message & Chr(13) & Chr(10))
                Exit Function
            Finally
                Disconnect()
            End Try

        Else
            Me.RichTextBoxFTPDisplay.Visible = False
            blnSuccess = webRecords.storeRecord(colPosts.Count, cboPostName.Text, PatientID, bytFrame)
        End If

        'Clear posts collection inside this function.
        If blnSuccess = True Then
            clearPosts()
            'If there are no loaded images left then clear all images.
            If colImages.Count = 0 Then
                clearImages()
            End If

        Else
            MsgBox("Post failed, please try again!")

        End If

        Return blnSuccess
    End Function

    ''' <summary>
    ''' Writes the images as the pages of one TIFF to objTarget. GDI+ under Mono cannot add frames
    ''' to an image (Image.SaveAdd is not implemented there), so the pages are written with LibTiff.
    ''' </summary>
    Private Shared Sub SaveTiffPages(ByVal colPages As Collection, ByVal objTarget As System.IO.Stream)
        Dim objBuffer As New System.IO.MemoryStream
        Using tif As Tiff = Tiff.ClientOpen("pages", "w", objBuffer, New TiffStream)
            For Each objPage As Image In colPages
                Using bmpPage As New Bitmap(objPage)
                    Dim objPixels As System.Drawing.Imaging.BitmapData = bmpPage.LockBits(New Rectangle(0, 0, bmpPage.Width, bmpPage.Height), System.Drawing.Imaging.ImageLockMode.ReadOnly, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
                    tif.SetField(TiffTag.IMAGEWIDTH, bmpPage.Width)
                    tif.SetField(TiffTag.IMAGELENGTH, bmpPage.Height)
                    tif.SetField(TiffTag.SAMPLESPERPIXEL, 3)
                    tif.SetField(TiffTag.BITSPERSAMPLE, 8)
                    tif.SetField(TiffTag.PHOTOMETRIC, Photometric.RGB)
                    tif.SetField(TiffTag.PLANARCONFIG, PlanarConfig.CONTIG)
                    tif.SetField(TiffTag.COMPRESSION, Compression.LZW)
                    tif.SetField(TiffTag.ROWSPERSTRIP, bmpPage.Height)
                    'GDI+ keeps blue, green, red; TIFF wants red, green, blue.
                    Dim bytRow(bmpPage.Width * 3 - 1) As Byte
                    For intRow As Integer = 0 To bmpPage.Height - 1
                        System.Runtime.InteropServices.Marshal.Copy(objPixels.Scan0 + intRow * objPixels.Stride, bytRow, 0, bytRow.Length)
                        For intByte As Integer = 0 To bytRow.Length - 1 Step 3
                            Dim bytBlue As Byte = bytRow(intByte)
                            bytRow(intByte) = bytRow(intByte + 2)
                            bytRow(intByte + 2) = bytBlue
                        Next
                        tif.WriteScanline(bytRow, intRow)
                    Next
                    tif.WriteDirectory()
                    bmpPage.UnlockBits(objPixels)
                End Using
            Next
        End Using
        Dim bytPages() As Byte = objBuffer.ToArray
        objTarget.Write(bytPages, 0, bytPages.Length)
    End Sub

    Private Sub RenameFile(ByVal sNewFileName As String, ByVal bytNewImage As Byte())
        sNewFileName = m_strFileName.Substring(0, m_strFileName.LastIndexOfAny({"\"c, "/"c}) + 1) & sNewFileName
        Dim FileStream As New System.IO.FileStream(sNewFileName, System.IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.ReadWrite, bytNewImage.Length)
        FileStream.Write(bytNewImage, 0, bytNewImage.Length)
        If Not FileStream Is Nothing Then
            FileStream.Flush()
            FileStream.Close()
            FileStream = Nothing
        End If
        m_strFileName = sNewFileName
    End Sub

#Region " FTP Commands "

    Private WithEvents oFTP As cFTP

    Private Sub Connect()
        'Variable declaration
        Dim sFTPServer As String = ""   'FTP server.
        Dim nFTPPort As Integer = 21    'Characteristic of FTP communication
        Dim sPassword As String
        Dim sLogin As String = ""       'Login and password for the FTP server.
        sPassword = ""
        If frmMedRecords.Config.SendToRSSFTP = True Then
            sFTPServer = "www.records-upload.example"
            sLogin = "ftpuser"
            sPassword = "<FTP_PASSWORD>"
        Else
            sFTPServer = frmMedRecords.Config.FTPHostName
            sLogin = frmMedRecords.Config.FTPUserName
            sPassword = frmMedRecords.Config.FTPPassword
        End If
        If IsNothing(oFTP) = False Then
            Disconnect()
        End If
        oFTP = New cFTP(sFTPServer, nFTPPort)
        If IsNothing(oFTP) = False Then
            'Access FTP server with login and password.
            oFTP.IdVerify(sLogin, sPassword)
        End If
    End Sub

    Private Sub SendFile(ByVal sFileName As String, ByVal nbytSize As Long)
        'SendFile open the image file on local drive 
        'and send it on preset server connection

        If IsNothing(oFTP) Then
            Exit Sub
        End If

        Dim sRemoteFile As String = "" 'File name
        If frmMedRecords.Config.SendToRSSFTP = True Then
            sRemoteFile = "/ftpuser/" & frmMedRecords.Config.WebsiteImageFolder & "/" & sFileName
        Else
            sRemoteFile = "/" & frmMedRecords.Config.WebsiteImageFolder & "/" & sFileName
        End If

        'Send the file
        oFTP.FtpPutFile(m_strFileName, sRemoteFile, nbytSize) 'Tell FTP to send the file to the server
        'FtpPutFile deletes the file only once the server has it.
        If System.IO.File.Exists(m_strFileName) Then Throw New Exception("Upload of " & sFileName & " failed.")
    End Sub

    Public Sub Disconnect()
        If IsNothing(oFTP) = False Then
            oFTP.Close()
            oFTP = Nothing
        End If
    End Sub

#Region " FTP logging code "

    Private Sub oFTP_ServerCalled(ByVal sCallMsg As String) Handles oFTP.ServerCalled
        'This event is triggered when FTP server is called
        '    Information about a server known to us 
        '        how many bytes are sent is showing on RichTextBoxFTPdisplay
        If sCallMsg.IndexOf("PASS") > -1 Or sCallMsg.IndexOf("USER") > -1 Then
            Exit Sub
        End If

        Me.RichTextBoxFTPDisplay.AppendText("TOSERVER:   " & sCallMsg)

        Dim ctlActive As System.Windows.Forms.Control
        ctlActive = Me.ActiveControl
        Me.RichTextBoxFTPDisplay.Focus()
        Me.RichTextBoxFTPDisplay.ScrollToCaret()
        If ctlActive IsNot Nothing Then ctlActive.Focus()
    End Sub

    Private Sub oFTP_ServerReplied(ByVal ServerReply As String) Handles oFTP.ServerReplied
        'This event is triggered when FTP server is replied
        '    Information about a server known to us (the positive and negative responses to our commands )
        '        is showing on RichTextBoxFTPdisplay
        Me.RichTextBoxFTPDisplay.AppendText("FROMSERVER: " & ServerReply)

        Dim ctlActive As System.Windows.Forms.Control
        ctlActive = Me.ActiveControl
        Me.RichTextBoxFTPDisplay.Focus()
        Me.RichTextBoxFTPDisplay.ScrollToCaret()
        If ctlActive IsNot Nothing Then ctlActive.Focus()
    End Sub

    Private Sub oFTP_ErrorOccurred(ByVal nErrorCode As Integer, ByVal sErrMessage As String) Handles oFTP.ErrorOccured
        'Displays the associated error code and error description  
        '    RichTextBoxFTPdisplay is showing the error code and error message
        Me.RichTextBoxFTPDisplay.AppendText("FROMERROR: Error#" & nErrorCode.ToString & " - " & sErrMessage & Chr(13) & Chr(10))

        Dim ctlActive As System.Windows.Forms.Control
        ctlActive = Me.ActiveControl
        Me.RichTextBoxFTPDisplay.Focus()
        Me.RichTextBoxFTPDisplay.ScrollToCaret()
        If ctlActive IsNot Nothing Then ctlActive.Focus()
    End Sub

    Private Sub oFTP_Transferring(ByVal nTransferred As Integer, ByVal nTotalFile As Integer) Handles oFTP.Transferring

    End Sub

#End Region

#End Region

    Public Function loadImage(ByVal colNewImages As Collection, Optional ByVal sFileName As String = "") As Boolean

        m_strFileName = sFileName
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Try
            'Load names into the combobox if not already loaded.
            PopulateList()

            'Set new image collection.
            colImages = colNewImages

            fillThumbnails()

            DisplayFrame(colImages(1).Clone)
            normalSize()
            m_blnLoaded = True
            RaiseEvent imageLoaded(m_blnLoaded)
            Return True
        Catch ex As Exception
            Return False
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Function

    Private Sub DisplayFrame(ByVal imgNewImage As Image)
        'Display activities.
        pctView.Image = imgNewImage
        pctView.SizeMode = PictureBoxSizeMode.StretchImage
    End Sub

    Public Shared Function GetCodecInfo(ByVal format As System.Drawing.Imaging.ImageFormat) As System.Drawing.Imaging.ImageCodecInfo
        ' ------------------------------------------------------------
        ' Purpose: Static helper function that retrieves an info object
        ' representing the codec for the specified image format
        ' (such as "image/jpeg" or "image/gif").
        ' ------------------------------------------------------------

        ' Get the unique ID for this image format. 
        Dim tmpID As Guid = format.Guid

        Dim retVal As System.Drawing.Imaging.ImageCodecInfo

        ' Iterate through the collection of known image codecs.
        Dim codecs As System.Drawing.Imaging.ImageCodecInfo() = System.Drawing.Imaging.ImageCodecInfo.GetImageEncoders()
        For Each codec As System.Drawing.Imaging.ImageCodecInfo In codecs
            ' When we find this format's codec, call it retVal.
            If tmpID.Equals(codec.FormatID) Then
                retVal = codec

                ' Exit the loop since we've found what we're looking for.
                Exit For

            End If
        Next codec
        Return retVal
    End Function

    Public Function closeFile() As Boolean
        'False when the close was cancelled or the save failed; the images stay loaded.
        If colPosts.Count > 0 Then
            If MsgBox("Images not posted, click ""Yes"" to cancel close.", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Return False
            End If
        End If
        If m_blnLoaded = True Then
            If MsgBox("Save remaining images to file?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                If Not saveImage() Then Return False
            End If

            'Clear the collection and display.
            clearImages()

            'Clear post collection
            clearPosts()

            m_blnLoaded = False
            RaiseEvent imageLoaded(m_blnLoaded)
        Else
            clearPosts()
        End If
        Return True
    End Function

    Private Sub clearImages()
        'Clear the image collection and loaded images from the screen.
        pnlThumbnails.Controls.Clear()

        colImages = New Collection

        pctView.Image = Nothing
    End Sub

    Private Sub clearPosts()
        'Clear the post collection and active posting data from the screen.
        Me.lstPosts.Items.Clear()

        colPosts = New Collection

        Me.cboPostName.Text = ""
        Me.cboPostName.SelectedIndex = -1

        RaiseEvent postReady(False, m_blnLoaded)
    End Sub

    Private Sub thumb_Click(ByVal sender As System.Object, ByVal ev As System.EventArgs)
        'Select thumbnail and display a large version of the image.
        DisplayFrame(sender.image.clone)

    End Sub

    Private Sub thumb_DoubleClick(ByVal sender As System.Object, ByVal ev As System.EventArgs)
        'Remove thumbnail from images and add to posts.  
        'This allows different sets of image frames to posted to different records.
        colPosts.Add(sender.image.clone)
        colImages.Remove(sender.Tag)
        fillThumbnails()
        fillList()
    End Sub

#End Region

#Region " Content manipulation "

    Public Sub Zoom()
        If m_blnLoaded Then
            pctView.Width = CInt(pctView.Width * 1.25)
            pctView.Height = CInt(pctView.Height * 1.25)
        Else
            'Don't do anything if image not loaded.
        End If
    End Sub

    Public Sub UnZoom()
        If m_blnLoaded Then
            pctView.Width = CInt(pctView.Width / 1.25)
            pctView.Height = CInt(pctView.Height / 1.25)
        Else
            'Don't do anything if image not loaded.
        End If
    End Sub

    Private Sub actualSize()
        If m_blnLoaded Then
            'These are the dimensions of the 1st frame only.
            pctView.Width = objImage.Width
            pctView.Height = objImage.Height
        End If
    End Sub

    Private Sub normalSize()
        If m_blnLoaded Then
            pctView.Width = 600
            pctView.Height = 640
            'The above settings will stretch the image to fit.
        End If
    End Sub

#End Region

#Region " Interface "

    Private Sub fillList()
        'Fill my post control with all posted images to-be.
        Dim intCount As Integer = 0
        lstPosts.Items.Clear()
        For intCount = 1 To colPosts.Count
            lstPosts.Items.Add("Frame" & CStr(intCount))
        Next

        'If all regions are met, inform form that posting is ready (all parts up to "Send to RecordsAssist" menu item are complete).  Otherwise, disable menu item.
        If colPosts.Count > 0 And cboPostName.Text <> "" Then
            RaiseEvent postReady(True, m_blnLoaded)
        Else
            RaiseEvent postReady(False, m_blnLoaded)
        End If
    End Sub

    Private Sub fillThumbnails()
        'Fill my thumbnail control with all the available images.
        Me.pnlThumbnails.Controls.Clear()

        If colImages.Count = 0 Then m_blnLoaded = False : RaiseEvent imageLoaded(m_blnLoaded) : Exit Sub

        m_blnLoaded = True
        RaiseEvent imageLoaded(m_blnLoaded)

        'Build the thumbnails and display them.

        For intcount As Integer = 1 To colImages.Count
            'Create a container picture box object to everything together.
            Dim thumb As New PictureBox
            With thumb
                .Image = colImages(intcount).Clone
                .Tag = intcount
                AddHandler thumb.Click, AddressOf Me.thumb_Click
                AddHandler thumb.DoubleClick, AddressOf Me.thumb_DoubleClick

                'Size the thumbnail so it fits nice.
                .Height = 130
                .Width = 100
                .SizeMode = PictureBoxSizeMode.StretchImage
                .Top = (intcount - 1) * 140
                .Left = 20
            End With

            Me.pnlThumbnails.Controls.Add(thumb)
        Next
    End Sub

    Private Sub lstPosts_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstPosts.SelectedIndexChanged
        If lstPosts.SelectedIndex <> -1 Then
            DisplayFrame(colPosts(lstPosts.SelectedIndex + 1).clone)
        End If
    End Sub

    Private Sub lstPosts_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstPosts.DoubleClick
        'Remove post from collection and return the image into active viewer.
        If sender.SelectedIndex <> -1 Then
            colImages.Add(colPosts(sender.SelectedIndex + 1).clone)
            colPosts.Remove(lstPosts.SelectedIndex + 1)
            fillThumbnails()
            fillList()
        End If
    End Sub

    Private Sub PopulateList()
        'Fill Name combobox with pre-defined post names.
        cboPostName.Items.Clear()
        For intCount As Integer = 0 To frmMedRecords.Config.FileNames.GetUpperBound(0)
            cboPostName.Items.Add(frmMedRecords.Config.FileNames(intCount))
        Next
    End Sub

    Private Sub cboPostName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPostName.TextChanged, cboPostName.SelectedIndexChanged
        'If all regions are met, inform form that posting is ready (all parts up to "Send to RecordsAssist" menu item are complete).  Otherwise, disable menu item.
        If colPosts.Count > 0 And cboPostName.Text <> "" Then
            RaiseEvent postReady(True, m_blnLoaded)
        Else
            RaiseEvent postReady(False, m_blnLoaded)
        End If

    End Sub


#End Region

#Region " Viewer Panel events "

    Private Sub pnlImg_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlImg.Paint
        'This is an event trap for a gesture to scroll any image image through the panel.
        'I abandonded this idea very early on, simply because the current method of changing out an image is very effective.
        '   I keep this event trap here so that maybe someone can figure out an easy way to scroll an image which 
        '   is larger than the panel size but not zoomed.
    End Sub

#End Region

#Region " Events "

    Public Event imageLoaded(ByVal Loaded As Boolean)
    Public Event postReady(ByVal Ready As Boolean, ByVal ImagesLeft As Boolean)

#End Region


End Class
End Namespace
