' Stand-in for the head-office web service that au.com.valtatia.wstime.Service1 calls. It answers
' SOAP 1.1 on 127.0.0.1, addressed as 127.0.0.1 or localhost (namespace http://tempuri.org/):
' DownloadFromServer_<table> returns the table as a DataSet (its XML schema followed by its
' diffgram), UploadToServer_<table> stores the DataSet it receives and returns its row count,
' GetServerDateTime returns this machine's time.
' The tables live in its own data file. A wrong password gets a response without a result, which
' the proxy hands back as Nothing (0 for an upload).
' Arguments: port (8080), password (""), data file (data/WsTime.xml beside the project, made from
' SampleData.xml when it does not exist).
Imports System.Data
Imports System.IO
Imports System.Net
Imports System.Xml

''' <summary>
''' Serves SOAP 1.1 requests one at a time from a single GetContext loop, so every request sees the
''' shared dsStore DataSet without locking. Main loads dsStore from the data file. When that file is
''' missing, Main builds the tables from the column lists in strTables, fills them with the sample
''' rows and saves them first. Answer takes the operation from the SOAPAction header after the
''' tempuri prefix and checks the password for every operation except GetServerDateTime. It then
''' passes the request element to Download, which copies the rows passing the last matching bln
''' filter into a new DataSet, or to Upload, which merges the received table into the store and
''' rewrites the data file at once. Reply wraps each result, or a Fault after any exception, in a
''' SOAP envelope.
''' </summary>
Module WsTime

    Private Const Tempuri As String = "http://tempuri.org/"
    Private Const Soap As String = "http://schemas.xmlsoap.org/soap/envelope/"

    ' The tables frmSynch downloads, with their columns in the order it reads them. A Boolean
    ' argument blnX of a download keeps the rows whose column ending in X holds that value.
    Private ReadOnly strTables() As String = {
        "xStatus|StatusID:Decimal,StatusDescription:String",
        "xSuburbs|SuburbID:Decimal,SuburbName:String",
        "xCompanies|CompanyID:Decimal,CompanyName:String,CompanyPhone:String,CompanyFax:String,CompanyevLog:DateTime,CompanyBenefitsPlans:Boolean,CompanyAbn:String,AddressID:Int64,CompanyGUID:String,CompanyIsActive:Boolean",
        "xContacts|ContactID:Decimal,DisplayAs:String,AlphaKey:String,FirstName:String,FamilyName:String,Title:String,Salutation:String,Email:String,PhoneHome:String,PhoneWork:String,PhoneCell:String,PhoneFax:String,Consultant:Boolean,CompanyID:Int64,AddressHomeID:Int64,AddressPostalID:Int64,Photo:Byte[],Sex:Decimal,DOB:String,ContactGUID:String,ContactIsActive:Boolean",
        "xAddresses|AddressID:Decimal,AddressLine1:String,AddressLine2:String,SuburbID:Int64,CarerID1:Int64,CarerID2:Int64,CarerID3:Int64,CarerID4:Int64,CarerID5:Int64",
        "tJobs|JobID:Decimal,JobName:String,StartDate:DateTime,HasEndDate:Boolean,EndDate:String,Attributes:String,ClientID:Decimal,FollowUpCall:Boolean,FollowUpCallDate:DateTime,StatusID:String,JobIsComplete:Boolean",
        "xUsers|UserID:Int64,Firstname:String,Surname:String,IsInstructor:Boolean,NormalHours:Int64,ContactID:Int64,UserIsActive:Boolean",
        "PERSON|PERSONID:String,LASTNAME:String,ISINSTRUCTOR:Int32,LASTMODIFIEDDATE:DateTime,NORMALHOURS:Decimal",
        "TEMPLATES|TEMPLATECODE:String,FINGERSELECT:String,VALIDCODE:Decimal,FMT:Decimal,GUAR:Byte[],RESIDENTID:Decimal",
        "tConfiguration|ConfigurationID:Decimal,ConfigurationKey:String,ConfigurationValue:String,ConfigurationDescription:String",
        "tDigitalOutput|TriggerID:Decimal,TriggerName:String,TriggerState:Boolean,TriggerIsActive:Boolean,TriggerOrder:Decimal",
        "tPublicHolidays|PublicHolidayID:Decimal,PublicHolidayDescription:String,PublicHolidayDateTime:DateTime,PublicHolidayIsActive:Boolean,PublicHolidayIsExpired:Boolean,PublicHolidayEndDateTime:DateTime,PublicHolidayIsResolved:Boolean,PublicHolidayResolvedDate:DateTime",
        "tTransactionTypes|TransactionTypeID:Decimal,TransactionTypeDescription:String,TransactionTypeIsActive:Boolean,TransactionTypeDate:DateTime",
        "xAddressTypes|AddressTypeID:Decimal,AddressTypeName:String,AddressTypeShow:Boolean",
        "xCompanyTypes|CompanyTypeID:Decimal,CompanyTypeName:String,CompanyTypeShow:Boolean",
        "xCountries|CountryID:Decimal,CountryName:String,CountryCode:String",
        "xDepartment|DepartmentID:Decimal,DepartmentCode:String,DepartmentName:String",
        "xPostcodes|PostcodeID:Decimal,PostcodeNumber:String"}

    Private strPassword As String
    Private strDataFile As String
    Private ReadOnly dsStore As New DataSet("WsTime")

    Sub Main(ByVal args As String())
        Dim strPort As String = If(args.Length > 0, args(0), "8080")
        strPassword = If(args.Length > 1, args(1), "")
        strDataFile = If(args.Length > 2, args(2), Path.Combine(AppContext.BaseDirectory, "..", "..", "..", "data", "WsTime.xml"))
        If File.Exists(strDataFile) Then
            dsStore.ReadXml(strDataFile, XmlReadMode.ReadSchema)
        Else
            For Each strTable As String In strTables
                Dim table As DataTable = dsStore.Tables.Add(strTable.Split("|"c)(0))
                For Each strColumn As String In strTable.Split("|"c)(1).Split(","c)
                    table.Columns.Add(strColumn.Split(":"c)(0), Type.GetType("System." & strColumn.Split(":"c)(1)))
                Next
            Next
            ' A new data file starts with the sample head-office rows of SampleData.xml.
            dsStore.ReadXml(Path.Combine(AppContext.BaseDirectory, "SampleData.xml"), XmlReadMode.IgnoreSchema)
            Save()
        End If
        dsStore.AcceptChanges()

        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & strPort & "/")
        listener.Prefixes.Add("http://localhost:" & strPort & "/")
        listener.Start()
        Console.WriteLine("WsTime on port " & strPort & ", data " & Path.GetFullPath(strDataFile))
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Try
                Answer(context)
            Catch ex As Exception
                Console.WriteLine(ex.Message)
                Reply(context, 500, Sub(w) Fault(w, ex.Message))
            End Try
        Loop
    End Sub

    Private Sub Save()
        Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(strDataFile)))
        dsStore.WriteXml(strDataFile, XmlWriteMode.WriteSchema)
    End Sub

    Private Sub Answer(ByVal context As HttpListenerContext)
        Dim strOperation As String = context.Request.Headers("SOAPAction").Trim(""""c).Substring(Tempuri.Length)
        Dim doc As New XmlDocument
        doc.Load(context.Request.InputStream)
        Dim request As XmlElement = CType(doc.GetElementsByTagName("Body", Soap)(0), XmlElement).Item(strOperation, Tempuri)
        Console.WriteLine(strOperation)

        Dim result As Action(Of XmlWriter) = Nothing
        If strOperation = "GetServerDateTime" Then
            result = Sub(w) w.WriteString(XmlConvert.ToString(Now, XmlDateTimeSerializationMode.Local))
        ElseIf request("strPassword", Tempuri)?.InnerText <> strPassword Then
            Console.WriteLine("Wrong password")
        ElseIf strOperation.StartsWith("DownloadFromServer_") Then
            Dim ds As DataSet = Download(strOperation.Substring(19), request)
            result = Sub(w)
                         ds.WriteXmlSchema(w)
                         ds.WriteXml(w, XmlWriteMode.DiffGram)
                     End Sub
        ElseIf strOperation.StartsWith("UploadToServer_") Then
            Dim intRows As Integer = Upload(strOperation.Substring(15), request.LastChild)
            result = Sub(w) w.WriteString(intRows.ToString())
        Else
            Throw New InvalidOperationException("Unknown operation " & strOperation)
        End If

        Reply(context, 200, Sub(w)
                                w.WriteStartElement(strOperation & "Response", Tempuri)
                                If result IsNot Nothing Then
                                    w.WriteStartElement(strOperation & "Result", Tempuri)
                                    result(w)
                                    w.WriteEndElement()
                                End If
                                w.WriteEndElement()
                            End Sub)
    End Sub

    Private Function Download(ByVal strTable As String, ByVal request As XmlElement) As DataSet
        Dim table As DataTable = dsStore.Tables(strTable)
        If table Is Nothing Then Throw New InvalidOperationException("No table " & strTable)
        Dim strFilter As String = ""
        For Each argument As XmlElement In request.ChildNodes.OfType(Of XmlElement)()
            If argument.LocalName.StartsWith("bln") Then
                For Each column As DataColumn In table.Columns
                    If column.ColumnName.EndsWith(argument.LocalName.Substring(3)) Then
                        strFilter = "[" & column.ColumnName & "] = " & argument.InnerText
                    End If
                Next
            End If
        Next
        Dim ds As New DataSet
        ds.Tables.Add(table.Clone())
        For Each row As DataRow In table.Select(strFilter)
            ds.Tables(0).ImportRow(row)
        Next
        Return ds
    End Function

    Private Function Upload(ByVal strTable As String, ByVal argument As XmlElement) As Integer
        Dim ds As New DataSet
        Using reader As New XmlNodeReader(argument)
            reader.MoveToContent()
            CType(ds, Serialization.IXmlSerializable).ReadXml(reader)
        End Using
        Dim table As DataTable = ds.Tables(0)
        table.TableName = strTable
        table.Namespace = dsStore.Namespace
        If Not dsStore.Tables.Contains(strTable) Then dsStore.Tables.Add(table.Clone())
        dsStore.Tables(strTable).Merge(table)
        dsStore.AcceptChanges()
        Save()
        Return table.Rows.Count
    End Function

    Private Sub Fault(ByVal w As XmlWriter, ByVal strMessage As String)
        w.WriteStartElement("Fault", Soap)
        w.WriteElementString("faultcode", "soap:Server")
        w.WriteElementString("faultstring", strMessage)
        w.WriteEndElement()
    End Sub

    Private Sub Reply(ByVal context As HttpListenerContext, ByVal intStatus As Integer, ByVal body As Action(Of XmlWriter))
        context.Response.StatusCode = intStatus
        context.Response.ContentType = "text/xml; charset=utf-8"
        Using w As XmlWriter = XmlWriter.Create(context.Response.OutputStream, New XmlWriterSettings With {.Encoding = New Text.UTF8Encoding(False)})
            w.WriteStartElement("soap", "Envelope", Soap)
            w.WriteStartElement("Body", Soap)
            body(w)
            w.WriteEndElement()
            w.WriteEndElement()
        End Using
        context.Response.Close()
    End Sub

End Module
