' Stand-in for the TWAIN scanner toolkit (PegasusImaging.WinForms.TwainPro3), which drives a
' device that is not here. Written from frmMedRecords' calls: a session takes its pages from the
' image files in the folder named by the environment variable RECORDSASSIST_SCAN_FOLDER, one page a
' file, in name order. Capabilities are kept but change nothing; there is no source to select.
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.InteropServices
Imports BitMiracle.LibTiff.Classic

Namespace PegasusImaging.WinForms.TwainPro3
    Public Enum tagenumCapType
        OneValue = 0
    End Enum

    Public Enum tagenumCapability
        PixelType = 6
        XResolution = 11
        YResolution = 12
        Duplex = 20
        FeederOnly = 25
    End Enum

    Public Class UnlockPICTwainPro
        ''' <summary>Unlocks nothing: the stand-in needs no licence codes.</summary>
        Public Shared Sub PS_Unlock(ByVal Code1 As Integer, ByVal Code2 As Integer, ByVal Code3 As Integer, ByVal Code4 As Integer)
        End Sub
    End Class

    Public Class PICTwainPro
        Inherits Component

        Public Const FolderVariable As String = "RECORDSASSIST_SCAN_FOLDER"
        Private Shared ReadOnly PageTypes As String() = {".tif", ".tiff", ".png", ".bmp", ".jpg", ".jpeg", ".gif"}

        Public Event PreScandotNet(ByVal classPtr As Integer, ByVal objID As Integer, ByVal Cancel As Boolean)
        Public Event PostScandotNet(ByVal classPtr As Integer, ByVal objID As Integer, ByVal Cancel As Boolean)

        Private m_page As Bitmap

        Public Property Caption As String
        Public Property FTPPassword As String
        Public Property FTPUserName As String
        Public Property Manufacturer As String
        Public Property PICPassword As String
        Public Property ProductFamily As String
        Public Property ProductName As String
        Public Property ProxyServer As String
        Public Property SN As String
        Public Property VersionInfo As String
        Public Property hParentWnd As Integer
        Public Property Debug As Boolean
        Public Property ShowUI As Boolean
        Public Property CloseOnCancel As Boolean
        Public Property CapTypeOut As tagenumCapType
        Public Property Capability As tagenumCapability
        Public Property CapAdvanced As Integer
        Public Property CapValueOut As Single
        Public Property SaveMultiPage As Boolean
        Public Property ErrorCode As Integer
        Public Property ErrorString As String = ""

        Public Sub OpenSession()
            ErrorCode = 0
            ErrorString = ""
        End Sub

        ''' <summary>
        ''' Empty body, so whatever Capability, CapTypeOut, CapAdvanced and CapValueOut hold is
        ''' dropped, where a TWAIN source would be sent that capability value.
        ''' </summary>
        Public Sub SetCapOut()
        End Sub

        ''' <summary>
        ''' Always throws here and sets ErrorCode 2, where a TWAIN data source manager would show
        ''' its dialog for choosing a source.
        ''' </summary>
        Public Sub SelectSource()
            Fail(2, "No TWAIN source to select")
        End Sub

        ''' <summary>Scans every page of the feed folder: PreScandotNet, then PostScandotNet, for each.</summary>
        Public Sub StartSession()
            Dim folder As String = Environment.GetEnvironmentVariable(FolderVariable)
            If String.IsNullOrEmpty(folder) OrElse Not Directory.Exists(folder) Then Fail(1, "No pages to scan: set " & FolderVariable & " to a folder of page images")
            Dim pages As New List(Of String)
            For Each name As String In Directory.GetFiles(folder)
                If Array.IndexOf(PageTypes, Path.GetExtension(name).ToLower) >= 0 Then pages.Add(name)
            Next
            If pages.Count = 0 Then Fail(1, "No pages to scan in " & folder)
            pages.Sort(StringComparer.Ordinal)
            For i As Integer = 0 To pages.Count - 1
                RaiseEvent PreScandotNet(0, i, False)
                Using source As Image = Image.FromStream(New MemoryStream(File.ReadAllBytes(pages(i))))
                    m_page = New Bitmap(source)
                End Using
                RaiseEvent PostScandotNet(0, i, False)
            Next
        End Sub

        Public Sub CloseSession()
            m_page = Nothing
        End Sub

        ''' <summary>Writes the current page as TIFF: a new file, or the next frame when SaveMultiPage is True.</summary>
        Public Sub SaveFile(ByVal FileName As String)
            Dim mode As String = If(SaveMultiPage AndAlso File.Exists(FileName), "a", "w")
            Dim pixels As System.Drawing.Imaging.BitmapData = m_page.LockBits(New Rectangle(0, 0, m_page.Width, m_page.Height), System.Drawing.Imaging.ImageLockMode.ReadOnly, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
            Using tif As Tiff = Tiff.Open(FileName, mode)
                tif.SetField(TiffTag.IMAGEWIDTH, m_page.Width)
                tif.SetField(TiffTag.IMAGELENGTH, m_page.Height)
                tif.SetField(TiffTag.SAMPLESPERPIXEL, 3)
                tif.SetField(TiffTag.BITSPERSAMPLE, 8)
                tif.SetField(TiffTag.PHOTOMETRIC, Photometric.RGB)
                tif.SetField(TiffTag.PLANARCONFIG, PlanarConfig.CONTIG)
                tif.SetField(TiffTag.COMPRESSION, Compression.LZW)
                tif.SetField(TiffTag.ROWSPERSTRIP, m_page.Height)
                Dim row(m_page.Width * 3 - 1) As Byte
                For y As Integer = 0 To m_page.Height - 1
                    Marshal.Copy(pixels.Scan0 + y * pixels.Stride, row, 0, row.Length)
                    For x As Integer = 0 To row.Length - 1 Step 3
                        Dim blue As Byte = row(x)
                        row(x) = row(x + 2)
                        row(x + 2) = blue
                    Next
                    tif.WriteScanline(row, y)
                Next
                tif.WriteDirectory()
            End Using
            m_page.UnlockBits(pixels)
        End Sub

        Private Sub Fail(ByVal code As Integer, ByVal message As String)
            ErrorCode = code
            ErrorString = message
            Throw New InvalidOperationException(message)
        End Sub
    End Class
End Namespace
