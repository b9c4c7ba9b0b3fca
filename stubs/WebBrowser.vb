' Stand-in for System.Windows.Forms.WebBrowser, HtmlDocument, HtmlElement and
' HtmlElementCollection, which have no engine under Mono (Navigate does nothing). Pages are
' fetched with HttpWebRequest (cookies kept per browser, http_proxy honoured) and read with
' HtmlAgilityPack: find elements, read text, HTML and attributes, set values, and
' InvokeMember("click") submits the element's form or follows its link, so that the program's
' scraping code runs unchanged. The control shows the page's text. Only the members that the
' program calls are here. Compiled in on Mono only.
Imports System.IO
Imports System.Net
Imports System.Text
Imports HAP = HtmlAgilityPack

Namespace Global.System.Windows.Forms

    Public Class WebBrowser
        Inherits Control

        Private ReadOnly m_Cookies As New CookieContainer
        Private ReadOnly m_View As New TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical}
        Private m_Bytes As Byte() = {}

        Public Sub New()
            Controls.Add(m_View)
        End Sub

        Public ReadOnly Property Url As Uri
        Public ReadOnly Property Document As HtmlDocument
        Public ReadOnly Property ReadyState As WebBrowserReadyState = WebBrowserReadyState.Uninitialized
        ''' <summary>
        ''' Read-only here, while the real control's DocumentText can also be set to load HTML
        ''' directly.
        ''' </summary>
        Public ReadOnly Property DocumentText As String = ""

        ''' <summary>The page loads before Navigate returns, so the browser is never busy after it.</summary>
        Public ReadOnly Property IsBusy As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' A new stream over the page's bytes each time, as the caller reads it to the end. Like the
        ''' real control's, it is gone once the control is disposed.
        ''' </summary>
        Public ReadOnly Property DocumentStream As Stream
            Get
                If IsDisposed Then Throw New ObjectDisposedException(Name)
                Return New MemoryStream(m_Bytes, False)
            End Get
        End Property

        ''' <summary>
        ''' Fetches and parses the page before returning, unlike the real control, whose Navigate
        ''' returns at once and loads the page in the background; ReadyState here goes from
        ''' Uninitialized straight to Complete.
        ''' </summary>
        Public Sub Navigate(urlString As String)
            Load(New Uri(urlString), Nothing)
        End Sub

        ''' <summary>GET, or POST of form data, and the page that comes back.</summary>
        Friend Sub Load(target As Uri, postData As String)
            Dim request As HttpWebRequest = CType(WebRequest.Create(target), HttpWebRequest)
            request.CookieContainer = m_Cookies
            If postData IsNot Nothing Then
                Dim body As Byte() = Encoding.UTF8.GetBytes(postData)
                request.Method = "POST"
                request.ContentType = "application/x-www-form-urlencoded"
                request.ContentLength = body.Length
                Using s As Stream = request.GetRequestStream()
                    s.Write(body, 0, body.Length)
                End Using
            End If

            Dim charset As String = "utf-8"
            Dim response As WebResponse = Nothing
            Try
                response = request.GetResponse()
            Catch ex As WebException
                ' An error page is shown as it came; no answer gives an empty page.
                response = ex.Response
            End Try
            m_Bytes = {}
            _Url = target
            If response IsNot Nothing Then
                Using ms As New MemoryStream
                    response.GetResponseStream().CopyTo(ms)
                    m_Bytes = ms.ToArray()
                End Using
                _Url = response.ResponseUri
                Dim ct As String = response.ContentType
                If ct IsNot Nothing AndAlso ct.Contains("charset=") Then charset = ct.Substring(ct.IndexOf("charset=") + 8).Trim()
                response.Close()
            End If

            Dim enc As Encoding = Encoding.GetEncoding(charset)
            _DocumentText = enc.GetString(m_Bytes)
            ' Tags keep the case the page sent (WebForm splits cells on "<BR>").
            Dim doc As New HAP.HtmlDocument With {.OptionOutputOriginalCase = True}
            ' HtmlAgilityPack only parses, so scripts in the page never run, unlike in the real
            ' control.
            doc.LoadHtml(_DocumentText)
            _Document = New HtmlDocument(Me, doc, enc.WebName)
            _ReadyState = WebBrowserReadyState.Complete
            ' The control shows the page as plain text, one trimmed non-empty line at a time, not
            ' as the real control's rendered page.
            m_View.Text = String.Join(Environment.NewLine, HAP.HtmlEntity.DeEntitize(doc.DocumentNode.InnerText).Split({vbLf}, StringSplitOptions.None).Select(Function(l) l.Trim()).Where(Function(l) l <> ""))
        End Sub

    End Class

    Public NotInheritable Class HtmlDocument

        Friend ReadOnly Browser As WebBrowser
        Private ReadOnly m_Doc As HAP.HtmlDocument

        Friend Sub New(browser As WebBrowser, doc As HAP.HtmlDocument, encoding As String)
            Me.Browser = browser
            m_Doc = doc
            Me.Encoding = encoding
        End Sub

        Public ReadOnly Property Encoding As String

        Public ReadOnly Property Title As String
            Get
                Dim t As HAP.HtmlNode = m_Doc.DocumentNode.Descendants("title").FirstOrDefault()
                Return If(t Is Nothing, "", HAP.HtmlEntity.DeEntitize(t.InnerText).Trim())
            End Get
        End Property

        ''' <summary>Every element of the page in document order.</summary>
        Public ReadOnly Property All As HtmlElementCollection
            Get
                Return New HtmlElementCollection(Me, m_Doc.DocumentNode.Descendants().Where(Function(n) n.NodeType = HAP.HtmlNodeType.Element))
            End Get
        End Property

        Public Function GetElementsByTagName(tagName As String) As HtmlElementCollection
            Return All.ByTagName(tagName)
        End Function

    End Class

    Public NotInheritable Class HtmlElementCollection
        Implements IEnumerable

        Private ReadOnly m_Document As HtmlDocument
        Private ReadOnly m_Nodes As List(Of HAP.HtmlNode)

        Friend Sub New(document As HtmlDocument, nodes As IEnumerable(Of HAP.HtmlNode))
            m_Document = document
            m_Nodes = nodes.ToList()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return m_Nodes.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As HtmlElement
            Get
                Return New HtmlElement(m_Document, m_Nodes(index))
            End Get
        End Property

        Public Function GetElementsByName(name As String) As HtmlElementCollection
            Return New HtmlElementCollection(m_Document, m_Nodes.Where(Function(n) n.GetAttributeValue("name", "") = name))
        End Function

        Friend Function ByTagName(tagName As String) As HtmlElementCollection
            Return New HtmlElementCollection(m_Document, m_Nodes.Where(Function(n) String.Equals(n.Name, tagName, StringComparison.OrdinalIgnoreCase)))
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_Nodes.Select(Function(n) New HtmlElement(m_Document, n)).GetEnumerator()
        End Function

    End Class

    Public NotInheritable Class HtmlElement

        Private ReadOnly m_Document As HtmlDocument
        Private ReadOnly m_Node As HAP.HtmlNode

        Friend Sub New(document As HtmlDocument, node As HAP.HtmlNode)
            m_Document = document
            m_Node = node
        End Sub

        ''' <summary>The text; set on an input it is the input's value.</summary>
        Public Property InnerText As String
            Get
                Return HAP.HtmlEntity.DeEntitize(m_Node.InnerText)
            End Get
            Set(value As String)
                If m_Node.Name = "input" Then
                    m_Node.SetAttributeValue("value", value)
                Else
                    m_Node.InnerHtml = HAP.HtmlEntity.Entitize(value)
                End If
            End Set
        End Property

        Public ReadOnly Property OuterText As String
            Get
                Return InnerText
            End Get
        End Property

        ''' <summary>The HTML as the page sent it (tags such as &lt;BR&gt; keep their case).</summary>
        Public ReadOnly Property InnerHtml As String
            Get
                Return m_Node.InnerHtml
            End Get
        End Property

        Public ReadOnly Property OuterHtml As String
            Get
                Return m_Node.OuterHtml
            End Get
        End Property

        ''' <summary>An attribute's value; "className" is the class attribute, as in the browser's DOM.</summary>
        Public Function GetAttribute(attributeName As String) As String
            If attributeName = "className" Then attributeName = "class"
            Return HAP.HtmlEntity.DeEntitize(m_Node.GetAttributeValue(attributeName, ""))
        End Function

        ''' <summary>Sets an attribute, or the state that selectedIndex and checked stand for.</summary>
        Public Sub SetAttribute(attributeName As String, value As String)
            Select Case attributeName
                Case "selectedIndex"
                    Dim options As List(Of HAP.HtmlNode) = m_Node.Descendants("option").ToList()
                    For i As Integer = 0 To options.Count - 1
                        If i = CInt(value) Then options(i).SetAttributeValue("selected", "selected") Else options(i).Attributes.Remove("selected")
                    Next
                Case "checked"
                    SetChecked(String.Equals(value, "true", StringComparison.OrdinalIgnoreCase) OrElse value = "checked")
                Case Else
                    m_Node.SetAttributeValue(attributeName, value)
            End Select
        End Sub

        Private Sub SetChecked(value As Boolean)
            If value Then m_Node.SetAttributeValue("checked", "checked") Else m_Node.Attributes.Remove("checked")
        End Sub

        Public Function GetElementsByTagName(tagName As String) As HtmlElementCollection
            Return New HtmlElementCollection(m_Document, m_Node.Descendants().Where(Function(n) String.Equals(n.Name, tagName, StringComparison.OrdinalIgnoreCase)))
        End Function

        ''' <summary>"click": a link is followed, a check box or radio button is checked, a button submits its form.</summary>
        Public Function InvokeMember(methodName As String) As Object
            ' Only "click" does anything, and only on links, check boxes, radio buttons and submit
            ' or image buttons. The real control calls the element's DOM method of that name and
            ' can return its result, but this always returns Nothing.
            If Not String.Equals(methodName, "click", StringComparison.OrdinalIgnoreCase) Then Return Nothing
            Dim type As String = m_Node.GetAttributeValue("type", "").ToLower()
            If m_Node.Name = "a" Then
                Open(New Uri(m_Document.Browser.Url, HAP.HtmlEntity.DeEntitize(m_Node.GetAttributeValue("href", ""))), Nothing, m_Node.GetAttributeValue("target", ""))
            ElseIf m_Node.Name = "input" AndAlso type = "checkbox" Then
                SetChecked(m_Node.Attributes("checked") Is Nothing)
            ElseIf m_Node.Name = "input" AndAlso type = "radio" Then
                Dim form As HAP.HtmlNode = m_Node.Ancestors("form").FirstOrDefault()
                For Each other As HAP.HtmlNode In If(form, m_Node.OwnerDocument.DocumentNode).Descendants("input").Where(Function(n) n.GetAttributeValue("name", "") = m_Node.GetAttributeValue("name", ""))
                    other.Attributes.Remove("checked")
                Next
                SetChecked(True)
            ElseIf m_Node.Name = "button" OrElse (m_Node.Name = "input" AndAlso (type = "submit" OrElse type = "image")) Then
                Submit()
            End If
            Return Nothing
        End Function

        ''' <summary>Sends the form's fields and this button's name and value.</summary>
        Private Sub Submit()
            Dim form As HAP.HtmlNode = m_Node.Ancestors("form").FirstOrDefault()
            If form Is Nothing Then Exit Sub

            Dim fields As New List(Of String)
            Dim add = Sub(name As String, value As String) fields.Add(Uri.EscapeDataString(name) & "=" & Uri.EscapeDataString(value))
            For Each n As HAP.HtmlNode In form.Descendants().Where(Function(x) x.GetAttributeValue("name", "") <> "" AndAlso x.Attributes("disabled") Is Nothing)
                Dim name As String = n.GetAttributeValue("name", "")
                Dim type As String = n.GetAttributeValue("type", "text").ToLower()
                If n.Name = "input" AndAlso (type = "checkbox" OrElse type = "radio") Then
                    If n.Attributes("checked") IsNot Nothing Then add(name, n.GetAttributeValue("value", "on"))
                ElseIf n.Name = "input" AndAlso Not {"submit", "button", "image", "reset"}.Contains(type) Then
                    add(name, HAP.HtmlEntity.DeEntitize(n.GetAttributeValue("value", "")))
                ElseIf n.Name = "select" Then
                    Dim options As List(Of HAP.HtmlNode) = n.Descendants("option").ToList()
                    Dim chosen As HAP.HtmlNode = If(options.FirstOrDefault(Function(o) o.Attributes("selected") IsNot Nothing), options.FirstOrDefault())
                    If chosen IsNot Nothing Then add(name, chosen.GetAttributeValue("value", HAP.HtmlEntity.DeEntitize(chosen.InnerText)))
                ElseIf n.Name = "textarea" Then
                    add(name, HAP.HtmlEntity.DeEntitize(n.InnerText))
                End If
            Next
            If m_Node.GetAttributeValue("name", "") <> "" Then add(m_Node.GetAttributeValue("name", ""), HAP.HtmlEntity.DeEntitize(m_Node.GetAttributeValue("value", "")))

            Dim action As New Uri(m_Document.Browser.Url, HAP.HtmlEntity.DeEntitize(m_Node.GetAttributeValue("formaction", form.GetAttributeValue("action", ""))))
            Dim method As String = m_Node.GetAttributeValue("formmethod", form.GetAttributeValue("method", "get")).ToLower()
            Dim target As String = m_Node.GetAttributeValue("formtarget", form.GetAttributeValue("target", ""))
            Dim data As String = String.Join("&", fields)
            If method = "post" Then
                Open(action, data, target)
            Else
                Open(New Uri(action.GetLeftPart(UriPartial.Path) & "?" & data), Nothing, target)
            End If
        End Sub

        ''' <summary>A new window (target _blank) is the desktop's browser; otherwise this browser loads it.</summary>
        Private Sub Open(target As Uri, postData As String, windowName As String)
            If windowName = "_blank" AndAlso postData Is Nothing Then
                Global.System.Diagnostics.Process.Start(target.AbsoluteUri)
            Else
                m_Document.Browser.Load(target, postData)
            End If
        End Sub

    End Class

End Namespace
