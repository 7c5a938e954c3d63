Option Strict On
Option Explicit On 

Imports System.IO
Namespace BriraFen.PharmacyDivision.RecordsAssist
''' <summary>
''' Holds one control connection and at most one data connection at a time. Failures are reported
''' through ErrorOccured, not thrown, so callers must handle that event or check Connected. mBytes
''' is a buffer shared by every method.
''' </summary>
Public Class cFTP

    'Class for basic AP File Transfer Protocol

    '------------------------------------------------------------------------
    'DESCRIPTION OF MODULE          - File Transfer routines
    '------------------------------------------------------------------------

    'cmdact.cmdpasv2port - determines the random data port number issued by the server
    'FTPCommand - sends commands and receives responses from the server
    'ftpputfile - issues a PUT command, opens the source file and buffers it, writes to the already established open data channel

    '-----------------------------Public Events--------------------------
    Event Transferring(ByVal intTransferred As Integer, ByVal intTotalFile As Integer)
    Event ServerReplied(ByVal ServerReply As String)
    Event ServerCalled(ByVal CallMsg As String)
    Event ErrorOccured(ByVal ErrorCode As Integer, ByVal ErrMessage As String)

    Public Delegate Sub DnsCallback(ByVal ar As IAsyncResult)

#Region " Local Vars and Enums "
    Private mTCPClient As New Net.Sockets.TcpClient
    Private mNetStream As Net.Sockets.NetworkStream
    Private mBytes() As Byte
    Private intBytesRec As Long

    Private mDataStream As Net.Sockets.NetworkStream
    Private mTCPData As New Net.Sockets.TcpClient

    Private mServerAddr As Net.IPAddress
    Private mFTPPort As Integer = 21
    Private m_bConnected As Boolean = False
    Private mFTPResponse As String

    Enum EC
        NoError = 0
        'functional error codes
        BuildConnectionFailed = 1
        ConnectionClosingFailed = 2
        DirListFailed = 3
        ProttectedChannelFailed = 4
        DownloadFailed = 5
        UploadFailed = 6
        FTPCommandFailed = 7
        FTPGetFileFailed = 8
        FTPPutFileFailed = 9
        'framework error codes
        InvalidEntry = 30
        ServerImproper = 31
        ServerRejectedUser = 32
        ServerRejectedPass = 33
        ServerDeniedDirList = 34
        InvalidFileLength = 35
        DownUpLoadFailure = 36
        UnknownError = 9999
    End Enum

#End Region
#Region " Constructors "
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Connects during construction, so any ErrorOccured raised here fires before a handler can be
    ''' attached; check Connected afterwards.
    ''' </summary>
    Public Sub New(ByVal ServerAddr As Net.IPAddress, ByVal nFtpPort As Integer)
        BuildConnection(ServerAddr, nFtpPort)
    End Sub

    ''' <summary>
    ''' Only the first resolved address is tried. A resolution or connect exception is shown in a
    ''' message box and the object is still returned.
    ''' </summary>
    Public Sub New(ByVal sServerAddr As String, ByVal nFtpPort As Integer)
        Try
            BuildConnection(Net.Dns.Resolve(sServerAddr).AddressList(0), nFtpPort)
        Catch ex As Exception
            MsgBox(ex.ToString)
            Dispose()
        End Try
    End Sub

    Protected Sub Dispose()
        If m_bConnected = True Then Close()
    End Sub

#End Region
    ''' <summary>
    ''' The port must be 1 to 65535. Connected is set to True even after ServerImproper is raised,
    ''' but not when an exception is caught.
    ''' </summary>
    Private Sub BuildConnection(ByVal ServerAddr As Net.IPAddress, ByVal nFtpPort As Integer)
        If nFtpPort <= 0 Or nFtpPort > 65535 Then
            RaiseEvent ErrorOccured(EC.InvalidEntry, "Port number must be between 1 and 65535!")
            Exit Sub
        End If

        mServerAddr = ServerAddr
        mFTPPort = nFtpPort

        Try
            mTCPClient.Connect(ServerAddr, nFtpPort)
            mNetStream = mTCPClient.GetStream
            Dim sResp As String = GetResponse()
            ' A greeting starting "220" but not "220 " is treated as the first part of a
            ' multi-line greeting, so one more reply is read.
            If sResp.Substring(0, 4) <> "220 " Then
                If sResp.Substring(0, 3) = "220" Then
                    GetResponse()
                Else
                    RaiseEvent ErrorOccured(EC.ServerImproper, "Server replied improperly during connection!")
                End If
            End If
            m_bConnected = True
        Catch ex As Exception
            RaiseEvent ErrorOccured(EC.BuildConnectionFailed, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Does nothing when not connected. Connected is cleared even if QUIT or the socket close
    ''' fails.
    ''' </summary>
    Public Sub Close()
        If m_bConnected = False Then Exit Sub

        mBytes = Nothing

        Try
            mBytes = System.Text.ASCIIEncoding.ASCII.GetBytes("QUIT" & vbCrLf)
            mNetStream.Write(mBytes, 0, mBytes.Length)
            GetResponse()
            mTCPClient.Close()
        Catch ex As Exception
            RaiseEvent ErrorOccured(EC.ConnectionClosingFailed, ex.ToString)
        Finally
            m_bConnected = False
        End Try


    End Sub
    ''' <summary>
    ''' Blocks until at least one byte arrives, then reads again only while more data is already
    ''' waiting. A reply that arrives in two pieces with a pause between them can therefore be split
    ''' across two calls. A closed connection yields an empty string, and callers that take
    ''' Substring(0, 4) of it throw.
    ''' </summary>
    Private Function GetResponse() As String
        GetResponse = ""
        Do
            ' ReDim makes the array one byte longer than ReceiveBufferSize; Read fills at most
            ' ReceiveBufferSize bytes.
            ReDim mBytes(mTCPClient.ReceiveBufferSize)
            intBytesRec = mNetStream.Read(mBytes, 0, CInt(mTCPClient.ReceiveBufferSize))
            GetResponse = GetResponse + System.Text.ASCIIEncoding.ASCII.GetString(mBytes, 0, CInt(intBytesRec))
        Loop While mNetStream.DataAvailable

        If GetResponse.Length > 0 Then RaiseEvent ServerReplied(GetResponse)

        ' Every reply is appended to this log. Only the FTPResponse getter clears it. cmdPasv2Port
        ' and FtpPutFile parse this log, not the single reply.
        mFTPResponse = mFTPResponse & GetResponse

        Return GetResponse

    End Function

#Region " FTP Commands "

    ''' <summary>
    ''' Sends USER, then PASS. Only a "331 " reply to USER leads to PASS, so a server answering USER
    ''' with 230 is reported as ServerRejectedUser. sID must not be Nothing, because its Length is
    ''' read.
    ''' </summary>
    Public Sub IdVerify(ByVal sID As String, ByVal sPW As String)

        'Send Username to the FTP Server
        'Password access is not granted which can be determined by reponse '331 or '230 
        'Password access can be allowed by responses 'sresp.substring(0,4) = "230 " 
        Dim sResp As String = ""
        Dim sCmd As String

        If m_bConnected = False Then Exit Sub
        If sID.Length = 0 Then sID = "anonymous"

        sCmd = "USER " & sID & vbCrLf

        RaiseEvent ServerCalled(sCmd)

        mBytes = System.Text.ASCIIEncoding.ASCII.GetBytes(sCmd)
        mNetStream.Write(mBytes, 0, mBytes.Length)

        sResp = GetResponse()

        If sResp.Substring(0, 4) <> "331 " Then
            RaiseEvent ErrorOccured(EC.ServerRejectedUser, "Server rejected user " & sID & "!")
            Exit Sub
        End If

        sCmd = "PASS " & sPW & vbCrLf
        ' Listeners see a masked copy; the real password goes only to the socket.
        RaiseEvent ServerCalled("PASS ****" & vbCrLf)
        mBytes = System.Text.ASCIIEncoding.ASCII.GetBytes(sCmd)
        mNetStream.Write(mBytes, 0, mBytes.Length)
        sResp = GetResponse()

        If sResp.Substring(0, 4) <> "230 " Then
            RaiseEvent ErrorOccured(EC.ServerRejectedPass, "Incorrect password! Server rejected password...")
            Exit Sub
        End If

        ' Reads any extra reply text already waiting, so it is not taken as the answer to the next
        ' command.
        System.Windows.Forms.Application.DoEvents()
        If mNetStream.DataAvailable Then
            GetResponse()
        End If

    End Sub

    Public ReadOnly Property ServerAddress() As Net.IPAddress
        Get
            Return mServerAddr
        End Get
    End Property

    Public ReadOnly Property FTPPort() As Integer
        Get
            Return mFTPPort
        End Get
    End Property

    Public ReadOnly Property Connected() As Boolean
        Get
            Return m_bConnected
        End Get
    End Property

    ''' <summary>
    ''' Returns 0 when not connected. The port is the last two numbers of the 227 reply, p1*256+p2.
    ''' For example, "(10,0,0,5,19,137)" gives 19*256+137 = 5001. The host numbers in the reply are
    ''' ignored; the data connection goes to the control connection's address. Exceptions raise
    ''' ErrorOccured.
    ''' </summary>
    Public Function cmdPasv2Port() As Integer
        If m_bConnected = False Then Exit Function
        mBytes = Nothing
        Dim comma1, comma2 As Integer
        Dim PassResponse, sCmd As String
        sCmd = "PASV" & vbCrLf
        RaiseEvent ServerCalled(sCmd)
        mBytes = System.Text.ASCIIEncoding.ASCII.GetBytes(sCmd)
        Try
            mNetStream.Write(mBytes, 0, mBytes.Length)
            PassResponse = GetResponse()

            If PassResponse.Substring(0, 4) <> "227 " Then GetResponse()
            ' Parsing works on the whole log, so the PASV reply must be the last text in it.
            PassResponse = mFTPResponse

            'the Microsoft method for interpreting Pasv, seen as not most reliable by many
            comma2 = PassResponse.LastIndexOf(",")
            comma1 = PassResponse.LastIndexOf(")")
            cmdPasv2Port = CInt(PassResponse.Substring(comma2 + 1, comma1 - comma2 - 1))
            ' Keeps the log from index 1 up to just before the last comma. Every position after
            ' this is one less than in the full log, hence the -2 below.
            PassResponse = PassResponse.Substring(1, comma2 - 1)
            comma1 = comma2
            comma2 = PassResponse.LastIndexOf(",")
            cmdPasv2Port = (256 * CInt(PassResponse.Substring(comma2 + 1, comma1 - comma2 - 2))) + cmdPasv2Port

            'start the data connection:
            mTCPData = New Net.Sockets.TcpClient(mServerAddr.ToString(), cmdPasv2Port)
            mTCPData.ReceiveBufferSize = 16384
            mDataStream = mTCPData.GetStream
        Catch ex As Exception
            RaiseEvent ErrorOccured(EC.FTPCommandFailed, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Reads the whole file into mBytes, then walks it in steps of at most 16384 bytes. When done
    ''' it closes the data connection that cmdPasv2Port opened.
    ''' </summary>
    Private Function OtherPortPut1(ByVal nDataPort As Integer, ByVal sFN As String, Optional ByVal nBytesWillRec As Long = 0) As MemoryStream


        '--------------------------------------------------------------------------
        ' Private routine established to PUT a file to a FTP Server
        '--------------------------------------------------------------------------

        Dim lngDataIdx As Long
        Dim mStream As New MemoryStream
        Dim fsSourceStream As FileStream
        Dim ReadBuffSize As Integer
        If nBytesWillRec < 0 Then
            RaiseEvent ErrorOccured(EC.InvalidFileLength, "Invalid declared file length!")
            Exit Function
        End If

        Try
            ReDim mBytes(CInt(FileLen(sFN)))

            fsSourceStream = File.OpenRead(sFN)
            intBytesRec = fsSourceStream.Read(mBytes, 0, CInt(FileLen(sFN)))
            ReadBuffSize = 16384

            'the buffer sizes can pretty much be anything, but might as well be the same as the PASV TCP max
            'the max i think is anywhere from socket to socket...some lower-level lingo here
            While lngDataIdx < mBytes.Length
                'make sure the buffer does not read past into what is not actually there
                If (mBytes.Length - lngDataIdx) < 16384 Then ReadBuffSize = CInt(mBytes.Length - lngDataIdx)
                mStream.Write(mBytes, CInt(lngDataIdx), ReadBuffSize)
                mStream.WriteTo(mDataStream)
                lngDataIdx = lngDataIdx + ReadBuffSize
                System.Windows.Forms.Application.DoEvents()
            End While

            mDataStream.Close()
            OtherPortPut1 = mStream
            mTCPData.Close()

        Catch ex As Exception
            RaiseEvent ErrorOccured(EC.UploadFailed, ex.ToString)
        Finally
            mStream.Flush()
            If fsSourceStream IsNot Nothing Then fsSourceStream.Flush()
            mStream.Close()
            If fsSourceStream IsNot Nothing Then fsSourceStream.Close()
            ' Closed on failure too, or the server never ends the transfer and the 226 wait blocks.
            mTCPData.Close()
        End Try
    End Function


    ''' <summary>
    ''' A negative nBytesWillRec raises InvalidFileLength and returns Nothing. The whole file is
    ''' held in memory. A file too long for Integer makes CInt throw, which is reported as
    ''' UploadFailed.
    ''' </summary>
    Private Function OtherPortPut(ByVal nDataPort As Integer, ByVal sFN As String, Optional ByVal nBytesWillRec As Long = 0) As MemoryStream


        '--------------------------------------------------------------------------
        ' Private routine established to PUT a file to a FTP Server
        '--------------------------------------------------------------------------

        Dim mStream As New MemoryStream
        Dim fsSourceStream As FileStream

        If nBytesWillRec < 0 Then
            RaiseEvent ErrorOccured(EC.InvalidFileLength, "Invalid declared file length!")
            Exit Function
        End If

        Try
            ReDim mBytes(CInt(FileLen(sFN)))

            fsSourceStream = File.OpenRead(sFN)
            intBytesRec = fsSourceStream.Read(mBytes, 0, CInt(FileLen(sFN)))
            ' mBytes has one element more than the file, so Length - 1 is exactly the file size. A
            ' 1000-byte file gives 1001 elements and 1000 bytes written.
            mStream.Write(mBytes, 0, mBytes.Length - 1)
            mStream.WriteTo(mDataStream)
            ' The server takes the closed data connection as the end of the file. This must happen
            ' before FtpPutFile waits for the 226 reply, or that read blocks.
            mDataStream.Close()
            ' The Finally block closes this stream before the caller receives it.
            OtherPortPut = mStream
            mTCPData.Close()

        Catch ex As Exception
            RaiseEvent ErrorOccured(EC.UploadFailed, ex.ToString)
        Finally
            mStream.Flush()
            If fsSourceStream IsNot Nothing Then fsSourceStream.Flush()
            mStream.Close()
            If fsSourceStream IsNot Nothing Then fsSourceStream.Close()
            ' Closed on failure too, or the server never ends the transfer and the 226 wait blocks.
            mTCPData.Close()
        End Try
    End Function


    ''' <summary>
    ''' Appends CRLF and returns the first reply read. Returns Nothing when not connected or when an
    ''' exception is caught.
    ''' </summary>
    Public Function FtpCommand(ByVal sCommand As String) As String
        If m_bConnected = False Then Exit Function
        Try
            mBytes = Nothing
            RaiseEvent ServerCalled(sCommand & vbCrLf)
            mBytes = System.Text.ASCIIEncoding.ASCII.GetBytes(sCommand & vbCrLf)
            mNetStream.Write(mBytes, 0, mBytes.Length)
            Return GetResponse()
        Catch ex As Exception
            RaiseEvent ErrorOccured(EC.FTPCommandFailed, ex.ToString)
        End Try
    End Function


    ''' <summary>
    ''' Steps run in this order: binary type so bytes are not altered, PASV to open the data
    ''' connection, STOR, send the data, then read the completion reply. The result is set to
    ''' Nothing in Finally, so the caller always gets Nothing and learns the outcome only from
    ''' ErrorOccured. sFile is deleted only after the server confirmed the whole file with 226.
    ''' </summary>
    Public Function FtpPutFile(ByVal sFile As String, ByVal sDest As String, ByVal nSize As Long) As MemoryStream

        Dim nDataPort As Integer

        Dim putStream As New MemoryStream
        Dim blnStored As Boolean

        If m_bConnected = False Then Exit Function

        Try
            Dim sResp As String
            sResp = FtpCommand("TYPE I")
            nDataPort = cmdPasv2Port()
            sResp = FtpCommand("STOR " & sDest)
            ' Only a 1xx reply opens the transfer; a refused STOR gets no 226 to wait for.
            If sResp.Substring(0, 1) <> "1" Then
                RaiseEvent ErrorOccured(EC.FTPPutFileFailed, "Server refused the file: " & sResp)
                Exit Function
            End If
            Dim cb1, cb2 As Integer
            cb2 = mFTPResponse.LastIndexOf(")", mFTPResponse.Length - 1)
            cb1 = mFTPResponse.LastIndexOf("(", cb2)
            cb2 = mFTPResponse.IndexOf(" ", cb1)
            sResp = mFTPResponse.Substring(cb1 + 1, cb2 - cb1 - 1)
            putStream = OtherPortPut(nDataPort, sFile, nSize)
            FtpPutFile = putStream
            sResp = GetResponse()
            ' Any reply other than "226 " after the data connection closes is reported as
            ' DownUpLoadFailure.
            If sResp.Substring(0, 4) <> "226 " Then
                RaiseEvent ErrorOccured(EC.DownUpLoadFailure, "Transfer failure!")
            ElseIf putStream IsNot Nothing Then
                blnStored = True
            End If
        Catch ex As Exception
            RaiseEvent ErrorOccured(EC.FTPPutFileFailed, ex.ToString)
        Finally
            putStream.Flush()
            putStream.Close()
            putStream = Nothing

            If FtpPutFile IsNot Nothing Then
                FtpPutFile.Flush()
                FtpPutFile.Close()
            End If
            FtpPutFile = Nothing

            If blnStored Then System.IO.File.Delete(sFile)

        End Try

    End Function

#End Region

    ''' <summary>
    ''' Reading this returns the whole log and empties it, which changes what later PASV and STOR
    ''' parsing sees.
    ''' </summary>
    Public ReadOnly Property FTPResponse() As String
        Get
            Dim strTemp As String = mFTPResponse
            mFTPResponse = ""
            Return strTemp
        End Get
    End Property


End Class
End Namespace
