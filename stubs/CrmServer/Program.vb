' Stand-in for the CRM web service (Crm_Service), which can't be had here. It answers, on
' 127.0.0.1 port 80, the SOAP 1.1 calls the add-in makes (mGetiperver, login, describeGlobal,
' describeSObject) from the organisations, users and objects in crm.xml.
Imports System.Net
Imports System.Xml

''' <summary>
''' Main serves one request at a time in a loop, and Answer turns each SOAP call into a reply built
''' from crm.xml: it takes the first child of Body as the operation and wraps the output in that
''' operation's Response and Result elements. A failed login or unknown object leaves Result empty,
''' and an unknown organisation in mGetiperver gets the listener's own address. Exceptions go to
''' standard error. Sessions are kept only in memory, so describeGlobal and describeSObject need a
''' login made during the same run.
''' </summary>
Module Program
    Private Const Soap As String = "http://schemas.xmlsoap.org/soap/envelope/"
    Private Const Service As String = "http://tempuri.org/crm_server/Crm_Service"
    Private ReadOnly Data As New XmlDocument
    ''' <summary>
    ''' The organisation of each logged-in session, by the session cookie's value.
    ''' </summary>
    Private ReadOnly Sessions As New Dictionary(Of String, XmlElement)

    Sub Main()
        Data.Load(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "crm.xml"))
        Dim Listener As New HttpListener
        Listener.Prefixes.Add("http://127.0.0.1:80/crm_server/")
        Listener.Start()
        Do
            Dim Context As HttpListenerContext = Listener.GetContext()
            Try
                Answer(Context)
            Catch ex As Exception
                Console.Error.WriteLine(ex)
                Context.Response.StatusCode = 500
            End Try
            Context.Response.Close()
        Loop
    End Sub

    Private Sub Answer(ByVal Context As HttpListenerContext)
        Dim Request As New XmlDocument
        Request.Load(Context.Request.InputStream)
        Dim Operation As XmlElement = CType(Request.GetElementsByTagName("Body", Soap)(0).FirstChild, XmlElement)
        Dim Session As Cookie = Context.Request.Cookies("SessionId")
        Dim Org As XmlElement = Nothing
        If Session IsNot Nothing Then Sessions.TryGetValue(Session.Value, Org)

        Context.Response.ContentType = "text/xml; charset=utf-8"
        Using Writer As XmlWriter = XmlWriter.Create(Context.Response.OutputStream, New XmlWriterSettings With {.Encoding = New Text.UTF8Encoding(False)})
            Writer.WriteStartElement("soap", "Envelope", Soap)
            Writer.WriteStartElement("soap", "Body", Soap)
            Writer.WriteStartElement(Operation.LocalName & "Response", Service)
            Writer.WriteStartElement(Operation.LocalName & "Result", Service)
            Select Case Operation.LocalName
                Case "mGetiperver"
                    Dim Found As XmlElement = Find("org", Arg(Operation, "OrgName"), Data.DocumentElement)
                    If Found Is Nothing Then
                        Writer.WriteString(Context.Request.LocalEndPoint.Address.ToString())
                    Else
                        Writer.WriteString(Found.GetAttribute("server"))
                    End If
                Case "login"
                    Dim User As XmlElement = Find("user", Arg(Operation, "username"), Find("org", Arg(Operation, "orgname"), Data.DocumentElement))
                    If User IsNot Nothing AndAlso User.GetAttribute("password") = Arg(Operation, "password") Then
                        Dim Id As String = Guid.NewGuid().ToString("N")
                        Sessions(Id) = CType(User.ParentNode, XmlElement)
                        Context.Response.SetCookie(New Cookie("SessionId", Id, "/"))
                        Writer.WriteElementString("sessionID", Service, Id)
                        Writer.WriteElementString("userID", Service, User.GetAttribute("id"))
                    End If
                Case "describeGlobal"
                    If Org IsNot Nothing Then
                        Writer.WriteStartElement("types", Service)
                        For Each Item As XmlElement In Org.GetElementsByTagName("object")
                            Writer.WriteElementString("string", Service, Item.GetAttribute("name"))
                        Next
                        Writer.WriteEndElement()
                    End If
                Case "describeSObject"
                    Dim Item As XmlElement = Find("object", Arg(Operation, "sObjectType"), Org)
                    If Item IsNot Nothing Then
                        Writer.WriteElementString("label", Service, Item.GetAttribute("label"))
                        Writer.WriteStartElement("fields", Service)
                        For Each Field As XmlElement In Item.GetElementsByTagName("field")
                            Writer.WriteStartElement("Field", Service)
                            Writer.WriteElementString("label", Service, Field.GetAttribute("label"))
                            Writer.WriteElementString("nameField", Service, Field.GetAttribute("nameField"))
                            Writer.WriteElementString("selectable", Service, Field.GetAttribute("selectable"))
                            Writer.WriteEndElement()
                        Next
                        Writer.WriteEndElement()
                        Writer.WriteElementString("name", Service, Item.GetAttribute("name"))
                    End If
                Case Else
                    Throw New NotSupportedException(Operation.LocalName)
            End Select
            Writer.WriteEndDocument()
        End Using
    End Sub

    ''' <summary>
    ''' The text of the call's argument of that name; "" when it is missing.
    ''' </summary>
    Private Function Arg(ByVal Operation As XmlElement, ByVal Name As String) As String
        Dim Value As XmlNodeList = Operation.GetElementsByTagName(Name, Service)
        If Value.Count = 0 Then Return ""
        Return Value(0).InnerText
    End Function

    ''' <summary>
    ''' The element under Parent with that tag whose name attribute is Name; Nothing when there is
    ''' none, or no Parent.
    ''' </summary>
    Private Function Find(ByVal Tag As String, ByVal Name As String, ByVal Parent As XmlElement) As XmlElement
        If Parent Is Nothing Then Return Nothing
        For Each Child As XmlElement In Parent.GetElementsByTagName(Tag)
            If Child.GetAttribute("name") = Name Then Return Child
        Next
        Return Nothing
    End Function
End Module
