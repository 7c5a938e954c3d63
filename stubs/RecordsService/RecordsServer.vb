' Stand-in for the pharmacy's records web service (wsRecordsAssist.RecordsAssist) and the
' vendor's error web service (DotNetErrorService.ErrorService): a small SOAP server on
' HttpListener that answers the operations the program calls, working on files in its data folder
' (patients.xml beside it; records.xml, the posted files and errors.xml written there).
Imports System.Net
Imports System.Text
Imports System.Xml.Serialization

Namespace RecordsService
    Public Class RecordsServer
        Private Const RecordsNs As String = "http://tempuri.org/OnlinePharmacy/RecordsAssist"
        Private Const ErrorsNs As String = "http://errors.vendor.example/"

        Private ReadOnly m_listener As New HttpListener
        Private ReadOnly m_dataFolder As String
        Private ReadOnly m_patientsFile As String

        ''' <summary>Serves at prefix (such as http://127.0.0.1:8080/) from dataFolder.</summary>
        Public Sub New(ByVal prefix As String, ByVal dataFolder As String, ByVal patientsFile As String)
            m_dataFolder = dataFolder
            m_patientsFile = patientsFile
            Directory.CreateDirectory(dataFolder)
            m_listener.Prefixes.Add(prefix)
        End Sub

        Public Sub Start()
            m_listener.Start()
            Dim worker As New Threading.Thread(AddressOf Serve) With {.IsBackground = True}
            worker.Start()
        End Sub

        Public Sub [Stop]()
            m_listener.Close()
        End Sub

        Private Sub Serve()
            Do While m_listener.IsListening
                Dim context As HttpListenerContext
                Try
                    context = m_listener.GetContext()
                Catch ex As Exception
                    Exit Do
                End Try
                Try
                    Dim request As New XmlDocument
                    request.Load(context.Request.InputStream)
                    Reply(context, Answer(context.Request.Headers("SOAPAction").Trim(""""c), request))
                Catch ex As Exception
                    context.Response.StatusCode = 500
                    Reply(context, "<soap:Fault><faultcode>soap:Server</faultcode><faultstring>" & System.Security.SecurityElement.Escape(ex.Message) & "</faultstring></soap:Fault>")
                End Try
            Loop
        End Sub

        Private Shared Sub Reply(ByVal context As HttpListenerContext, ByVal body As String)
            Dim envelope As Byte() = Encoding.UTF8.GetBytes("<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/""><soap:Body>" & body & "</soap:Body></soap:Envelope>")
            context.Response.ContentType = "text/xml; charset=utf-8"
            context.Response.OutputStream.Write(envelope, 0, envelope.Length)
            context.Response.Close()
        End Sub

        Private Shared Function Parameter(ByVal request As XmlDocument, ByVal name As String) As String
            Return request.SelectSingleNode("//*[local-name()='Body']//*[local-name()='" & name & "']").InnerText
        End Function

        Private Shared Function Result(ByVal operation As String, ByVal value As String) As String
            Return "<" & operation & "Result xmlns=""" & RecordsNs & """>" & value & "</" & operation & "Result>"
        End Function

        ''' <summary>Does the work of one operation and gives the body of its reply.</summary>
        Private Function Answer(ByVal action As String, ByVal request As XmlDocument) As String
            SyncLock Me
                Select Case action
                    Case RecordsNs & "/getPatients"
                        Return PatientsResult(Parameter(request, "FirstName"), Parameter(request, "LastName"))
                    Case RecordsNs & "/storeRecord"
                        Dim id As Integer = LastRecordID() + 1
                        Dim fileName As String = "record" & id & ".tif"
                        File.WriteAllBytes(Path.Combine(m_dataFolder, fileName), Convert.FromBase64String(Parameter(request, "xFile")))
                        AddRecord(id, request, fileName)
                        Return Result("storeRecord", "true")
                    Case RecordsNs & "/GetLastImageFileID"
                        Return Result("GetLastImageFileID", LastRecordID().ToString)
                    Case RecordsNs & "/SaveRecord"
                        AddRecord(LastRecordID() + 1, request, Parameter(request, "FileName"))
                        Return Result("SaveRecord", "true")
                    Case ErrorsNs & "SetDotNetError"
                        Dim errors As XmlDocument = LoadOrCreate("errors.xml", "Errors")
                        Dim received As XmlNode = request.SelectSingleNode("//*[local-name()='newError']")
                        If received.FirstChild IsNot Nothing AndAlso received.FirstChild.NodeType = XmlNodeType.Element Then received = received.FirstChild
                        errors.DocumentElement.AppendChild(errors.ImportNode(received, True))
                        errors.Save(Path.Combine(m_dataFolder, "errors.xml"))
                        Return "<SetDotNetErrorResponse xmlns=""" & ErrorsNs & """><SetDotNetErrorResult>true</SetDotNetErrorResult></SetDotNetErrorResponse>"
                    Case Else
                        Throw New InvalidOperationException("Unknown operation " & action)
                End Select
            End SyncLock
        End Function

        ''' <summary>
        ''' Every patient whose names contain the given parts, case ignored; PatientName is
        ''' "Last, First" as the main window shows it.
        ''' </summary>
        Private Function PatientsResult(ByVal firstName As String, ByVal lastName As String) As String
            Dim found As New DataSet("PatientData")
            Dim table As DataTable = found.Tables.Add("Patients")
            For Each column As String In {"UserID", "PatientName", "Email", "Address", "City", "State", "ZipCode"}
                table.Columns.Add(column, If(column = "UserID", GetType(Integer), GetType(String)))
            Next
            Dim patients As New XmlDocument
            patients.Load(m_patientsFile)
            For Each patient As XmlElement In patients.SelectNodes("/Patients/Patient")
                If patient.GetAttribute("FirstName").ToLower.Contains(firstName.ToLower) AndAlso patient.GetAttribute("LastName").ToLower.Contains(lastName.ToLower) Then
                    table.Rows.Add(CInt(patient.GetAttribute("UserID")), patient.GetAttribute("LastName") & ", " & patient.GetAttribute("FirstName"),
                                   patient.GetAttribute("Email"), patient.GetAttribute("Address"), patient.GetAttribute("City"), patient.GetAttribute("State"), patient.GetAttribute("ZipCode"))
                End If
            Next
            found.AcceptChanges()
            Dim text As New StringWriter
            Dim settings As New XmlWriterSettings With {.OmitXmlDeclaration = True}
            Using writer As XmlWriter = XmlWriter.Create(text, settings)
                Dim serializer As New XmlSerializer(GetType(DataSet), New XmlRootAttribute("getPatientsResult") With {.Namespace = RecordsNs})
                serializer.Serialize(writer, found)
            End Using
            Return text.ToString
        End Function

        Private Function LoadOrCreate(ByVal fileName As String, ByVal root As String) As XmlDocument
            Dim document As New XmlDocument
            If File.Exists(Path.Combine(m_dataFolder, fileName)) Then
                document.Load(Path.Combine(m_dataFolder, fileName))
            Else
                document.AppendChild(document.CreateElement(root))
            End If
            Return document
        End Function

        Private Function LastRecordID() As Integer
            Dim last As Integer = 0
            For Each record As XmlElement In LoadOrCreate("records.xml", "Records").DocumentElement.ChildNodes
                last = Math.Max(last, CInt(record.GetAttribute("RecordID")))
            Next
            Return last
        End Function

        Private Sub AddRecord(ByVal id As Integer, ByVal request As XmlDocument, ByVal fileName As String)
            Dim records As XmlDocument = LoadOrCreate("records.xml", "Records")
            Dim record As XmlElement = records.CreateElement("Record")
            record.SetAttribute("RecordID", id.ToString)
            record.SetAttribute("UserID", Parameter(request, "UserID"))
            record.SetAttribute("PageCount", Parameter(request, "PageCount"))
            record.SetAttribute("FileDesc", Parameter(request, "FileDesc"))
            record.SetAttribute("FileName", fileName)
            records.DocumentElement.AppendChild(record)
            records.Save(Path.Combine(m_dataFolder, "records.xml"))
        End Sub
    End Class

    Module Program
        ''' <summary>RecordsService.exe [prefix] [data folder]; serves until Enter or the end of input.</summary>
        Sub Main(ByVal args() As String)
            Dim prefix As String = If(args.Length > 0, args(0), "http://127.0.0.1:8080/")
            Dim dataFolder As String = If(args.Length > 1, args(1), Path.Combine(Environment.CurrentDirectory, "RecordsData"))
            Dim server As New RecordsServer(prefix, dataFolder, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "patients.xml"))
            server.Start()
            Console.WriteLine("Records service at " & prefix & " with data in " & dataFolder)
            If Console.ReadLine() Is Nothing Then Threading.Thread.Sleep(Threading.Timeout.Infinite)
        End Sub
    End Module
End Namespace
