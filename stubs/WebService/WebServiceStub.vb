''' <summary>
''' Stand-in for the server's WebService.asmx that BelvoTro, SyneRo and ZenbeMex register with and
''' update from; that server is not part of this code. It answers SOAP 1.1 (document/literal,
''' namespace http://tempuri.org/) on 127.0.0.1 at the port given first on the command line, for any
''' path ending in /WebService.asmx, with only the operations the programs call: RefreshIP, ClearIP,
''' LyCheckSoftVar and LyGetUpdateFile. Its companies, identifiers, client version and update files
''' come from WebService.data beside it, or from the file named second on the command line.
''' Registrations are kept in memory for the life of the process.
''' </summary>
Public Module WebServiceStub
    Private Const cntSoapNs As String = "http://schemas.xmlsoap.org/soap/envelope/"
    Private Const cntNs As String = "http://tempuri.org/"

    Private mstrVersion As String = ""
    Private mstrUpdateFolder As String = ""
    Private mobjCompanies As New List(Of String)
    ''' <summary>Company + "/" + identifier, and whether it is disabled.</summary>
    Private mobjIDs As New Dictionary(Of String, Boolean)(StringComparer.OrdinalIgnoreCase)
    ''' <summary>Company + "/" + identifier, and the machine that registered it.</summary>
    Private mobjMachines As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    Function Main(ByVal args() As String) As Integer
        Dim lstrData As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "WebService.data")
        If args.Length = 0 Then
            Console.Error.WriteLine("usage: mono WebServiceStub.exe PORT [DATAFILE]")
            Return 2
        End If
        If args.Length > 1 Then lstrData = Path.GetFullPath(args(1))
        ReadData(lstrData)

        Dim lobjListener As New HttpListener
        lobjListener.Prefixes.Add("http://127.0.0.1:" & CInt(args(0)) & "/")
        lobjListener.Start()
        Console.WriteLine("WebService.asmx stand-in on http://127.0.0.1:" & args(0) & "/ with " & lstrData)
        Do
            Serve(lobjListener.GetContext())
        Loop
    End Function

    Private Sub ReadData(ByVal strFile As String)
        For Each lstrLine As String In File.ReadAllLines(strFile)
            Dim lintEq As Integer = lstrLine.IndexOf("="c)
            If lstrLine.StartsWith("#") OrElse lintEq < 0 Then Continue For
            Dim lstrValue As String = lstrLine.Substring(lintEq + 1).Trim()
            Select Case lstrLine.Substring(0, lintEq).Trim().ToUpper()
                Case "VERSION"
                    mstrVersion = lstrValue
                Case "UPDATEFOLDER"
                    mstrUpdateFolder = Path.Combine(Path.GetDirectoryName(strFile), lstrValue)
                Case "COMPANY"
                    mobjCompanies.Add(lstrValue)
                Case "ID"
                    Dim lstrParts() As String = lstrValue.Split(","c)
                    mobjIDs(lstrParts(0).Trim() & "/" & lstrParts(1).Trim()) = lstrParts.Length > 2 AndAlso lstrParts(2).Trim().ToLower() = "disabled"
            End Select
        Next
    End Sub

    Private Sub Serve(ByVal objContext As HttpListenerContext)
        Dim lobjResponse As HttpListenerResponse = objContext.Response
        Try
            ' Only a SOAP POST is served: a GET such as WebService.asmx?wsdl reaches the XML load
            ' with no body, fails, and gets a bare 500, while an ASP.NET .asmx service returns its
            ' WSDL there.
            If Not objContext.Request.Url.AbsolutePath.EndsWith("/WebService.asmx", StringComparison.OrdinalIgnoreCase) Then
                lobjResponse.StatusCode = 404
                Return
            End If
            Dim lobjRequest As New XmlDocument
            lobjRequest.Load(objContext.Request.InputStream)
            Dim lobjNs As New XmlNamespaceManager(lobjRequest.NameTable)
            lobjNs.AddNamespace("soap", cntSoapNs)
            ' The operation is taken from the first element in the SOAP body and the SOAPAction
            ' header is ignored, while an ASP.NET web service routes on SOAPAction by default.
            Dim lobjCall As XmlElement = CType(lobjRequest.SelectSingleNode("/soap:Envelope/soap:Body/*", lobjNs), XmlElement)
            Dim lobjOut As New MemoryStream
            Using lobjWriter As XmlWriter = XmlWriter.Create(lobjOut, New XmlWriterSettings With {.Encoding = New Text.UTF8Encoding(False)})
                lobjWriter.WriteStartElement("soap", "Envelope", cntSoapNs)
                lobjWriter.WriteStartElement("Body", cntSoapNs)
                lobjWriter.WriteStartElement(lobjCall.LocalName & "Response", cntNs)
                Answer(lobjCall, objContext.Request.RemoteEndPoint.Address.ToString(), lobjWriter)
                lobjWriter.WriteEndDocument()
            End Using
            lobjResponse.ContentType = "text/xml; charset=utf-8"
            lobjResponse.OutputStream.Write(lobjOut.ToArray(), 0, CInt(lobjOut.Length))
        Catch ex As Exception
            Console.Error.WriteLine(ex.Message)
            ' Every failure, including an unknown operation, ends as an empty 500 reply here,
            ' while an ASP.NET web service answers 500 with a soap:Fault in the body.
            lobjResponse.StatusCode = 500
        Finally
            lobjResponse.Close()
        End Try
    End Sub

    Private Function Arg(ByVal objCall As XmlElement, ByVal strName As String) As String
        Dim lobjNode As XmlNode = objCall.Item(strName, cntNs)
        If lobjNode Is Nothing Then Return ""
        Return lobjNode.InnerText
    End Function

    ''' <summary>Writes the operation's result and its ByRef values, in the order of the proxy.</summary>
    Private Sub Answer(ByVal objCall As XmlElement, ByVal strAddress As String, ByVal objWriter As XmlWriter)
        Dim lstrOp As String = objCall.LocalName
        Dim lstrComp As String = Arg(objCall, "vstrCompID")
        Dim lstrKey As String = lstrComp & "/" & Arg(objCall, "strUpID")
        Dim lstrNow As String = XmlConvert.ToString(Now, XmlDateTimeSerializationMode.Local)
        Select Case lstrOp
            Case "RefreshIP"
                Dim lstrResult As String = RefreshIP(lstrComp, lstrKey, Arg(objCall, "strMACNm"), Arg(objCall, "strVar"))
                objWriter.WriteElementString("RefreshIPResult", cntNs, lstrResult)
                If lstrResult = "0" Then
                    objWriter.WriteElementString("objUpdatedate", cntNs, lstrNow)
                    objWriter.WriteElementString("strIP", cntNs, strAddress)
                Else
                    objWriter.WriteElementString("objUpdatedate", cntNs, Arg(objCall, "objUpdatedate"))
                    objWriter.WriteElementString("strIP", cntNs, Arg(objCall, "strIP"))
                End If
            Case "ClearIP"
                Dim lstrMachine As String = Nothing
                Dim lstrResult As String = "-1"
                If mobjMachines.TryGetValue(lstrKey, lstrMachine) AndAlso lstrMachine = Arg(objCall, "strMACNm") Then
                    mobjMachines.Remove(lstrKey)
                    lstrResult = "0"
                End If
                objWriter.WriteElementString("ClearIPResult", cntNs, lstrResult)
                objWriter.WriteElementString("objUpdatedate", cntNs, lstrNow)
            Case "LyCheckSoftVar"
                objWriter.WriteElementString("LyCheckSoftVarResult", cntNs, IIf(IsOlder(Arg(objCall, "strVrsion")), "-4", "0"))
            Case "LyGetUpdateFile"
                Dim lobjData As DataSet = UpdateFiles()
                objWriter.WriteElementString("LyGetUpdateFileResult", cntNs, IIf(lobjData.Tables(0).Rows.Count = 0, "-1", "0"))
                objWriter.WriteStartElement("rdsData", cntNs)
                lobjData.WriteXmlSchema(objWriter)
                lobjData.WriteXml(objWriter, XmlWriteMode.DiffGram)
                objWriter.WriteEndElement()
            Case Else
                Throw New NotSupportedException(lstrOp)
        End Select
    End Sub

    Private Function RefreshIP(ByVal strComp As String, ByVal strKey As String, ByVal strMachine As String, ByVal strVar As String) As String
        Dim lblnDisabled As Boolean
        Dim lstrMachine As String = Nothing
        If Not mobjCompanies.Contains(strComp) Then Return "-9"
        If Not mobjIDs.TryGetValue(strKey, lblnDisabled) Then Return "-1"
        If lblnDisabled Then Return "-3"
        If mobjMachines.TryGetValue(strKey, lstrMachine) AndAlso lstrMachine <> strMachine Then Return "-2"
        If IsOlder(strVar) Then Return "-8"
        mobjMachines(strKey) = strMachine
        Return "0"
    End Function

    ''' <summary>True when the dotted version is older than the current one, compared by number.</summary>
    Private Function IsOlder(ByVal strVersion As String) As Boolean
        Dim lstrMine() As String = strVersion.Split("."c)
        Dim lstrCurrent() As String = mstrVersion.Split("."c)
        For i As Integer = 0 To Math.Max(lstrMine.Length, lstrCurrent.Length) - 1
            Dim lintMine As Integer = If(i < lstrMine.Length, CInt(Val(lstrMine(i))), 0)
            Dim lintCurrent As Integer = If(i < lstrCurrent.Length, CInt(Val(lstrCurrent(i))), 0)
            If lintMine <> lintCurrent Then Return lintMine < lintCurrent
        Next
        Return False
    End Function

    ''' <summary>One row per file of the update folder: filenm, filedata and path ("\lib", or "").</summary>
    Private Function UpdateFiles() As DataSet
        Dim lobjData As New DataSet("NewDataSet")
        Dim lobjTable As DataTable = lobjData.Tables.Add("Table")
        lobjTable.Columns.Add("filenm", GetType(String))
        lobjTable.Columns.Add("filedata", GetType(Byte()))
        lobjTable.Columns.Add("path", GetType(String))
        If Directory.Exists(mstrUpdateFolder) Then
            For Each lstrFile As String In Directory.GetFiles(mstrUpdateFolder, "*", SearchOption.AllDirectories)
                Dim lstrSub As String = Path.GetDirectoryName(lstrFile).Substring(mstrUpdateFolder.TrimEnd("/"c).Length)
                lobjTable.Rows.Add(Path.GetFileName(lstrFile), File.ReadAllBytes(lstrFile), lstrSub.Replace("/"c, "\"c))
            Next
        End If
        Return lobjData
    End Function
End Module
