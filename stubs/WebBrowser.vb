' Stand-in for the WebBrowser control, whose engine (Internet Explorer) Mono does not have.
' Compiled into the program only off Windows, where it takes the place of the real control.
' It loads pages over HTTP (one cookie container for the control's life, redirects followed,
' the proxy that Mono takes from http_proxy) and gives FormMain, for its late-bound calls,
' the parts of the page it uses: Forms.Item(name), Body.InnerHtml, a form's elements and
' submit(), and each input's Name, Value and Checked. HtmlAgilityPack parses the pages.
Namespace Global.System.Windows.Forms

    Public Class WebBrowser
        Inherits Control

        Private ReadOnly mCookies As New CookieContainer
        Private mDocument As WebBrowserDocument

        Public Event Navigating As WebBrowserNavigatingEventHandler
        Public Event DocumentCompleted As WebBrowserDocumentCompletedEventHandler

        Shared Sub New()
            ' Inputs become children of their form instead of its siblings.
            HtmlNode.ElementsFlags.Remove("form")
        End Sub

        Public ReadOnly Property Document As WebBrowserDocument
            Get
                Return mDocument
            End Get
        End Property

        Public Sub Navigate(ByVal url As Uri)
            Navigate(url, Nothing)
        End Sub

        ''' <summary>
        ''' Raises Navigating, then loads the page later on the UI thread, so a caller inside
        ''' DocumentCompleted goes on first. With postData the request is a form POST.
        ''' </summary>
        Friend Sub Navigate(ByVal url As Uri, ByVal postData As String)
            Dim e As New WebBrowserNavigatingEventArgs(url, "")
            RaiseEvent Navigating(Me, e)
            If Not e.Cancel Then
                BeginInvoke(New MethodInvoker(Sub() Load(url, postData)))
            End If
        End Sub

        Private Sub Load(ByVal url As Uri, ByVal postData As String)
            Dim html As String = ""
            Dim request As HttpWebRequest = CType(WebRequest.Create(url), HttpWebRequest)
            request.CookieContainer = mCookies
            Try
                If postData IsNot Nothing Then
                    request.Method = "POST"
                    request.ContentType = "application/x-www-form-urlencoded"
                    Dim bytes() As Byte = System.Text.Encoding.UTF8.GetBytes(postData)
                    Using stream As IO.Stream = request.GetRequestStream()
                        stream.Write(bytes, 0, bytes.Length)
                    End Using
                End If
                Dim response As WebResponse
                Try
                    response = request.GetResponse()
                Catch ex As WebException When ex.Response IsNot Nothing
                    ' An error status is shown like any page.
                    response = ex.Response
                End Try
                Using reader As New IO.StreamReader(response.GetResponseStream(), System.Text.Encoding.UTF8)
                    url = response.ResponseUri
                    html = reader.ReadToEnd()
                End Using
                response.Close()
            Catch ex As WebException
                ' No answer at all: an empty page at the URL asked for.
            End Try
            mDocument = New WebBrowserDocument(Me, url, html)
            RaiseEvent DocumentCompleted(Me, New WebBrowserDocumentCompletedEventArgs(url))
        End Sub
    End Class

    ''' <summary>
    ''' The loaded page; DomDocument is the page itself.
    ''' </summary>
    Public Class WebBrowserDocument
        ''' <summary>Forms by name; a Hashtable's Item gives Nothing for a name it lacks.</summary>
        Public ReadOnly Property Forms As New Hashtable
        Public ReadOnly Property Body As HtmlNode

        Friend Sub New(ByVal browser As WebBrowser, ByVal url As Uri, ByVal html As String)
            Dim page As New HtmlAgilityPack.HtmlDocument With {.OptionOutputOriginalCase = True}
            page.LoadHtml(html)
            Body = If(page.DocumentNode.SelectSingleNode("//body"), page.DocumentNode)
            For Each node As HtmlNode In page.DocumentNode.Descendants("form")
                Dim form As New HTMLFormElement(browser, url, node)
                If Not Forms.ContainsKey(form.Name) Then
                    Forms.Add(form.Name, form)
                End If
            Next
        End Sub

        Public ReadOnly Property DomDocument As Object
            Get
                Return Me
            End Get
        End Property

        Friend Shared Function Attribute(ByVal node As HtmlNode, ByVal name As String) As String
            Return HtmlEntity.DeEntitize(node.GetAttributeValue(name, ""))
        End Function
    End Class

    Public Class HTMLFormElement
        Private ReadOnly mBrowser As WebBrowser
        Private ReadOnly mAction As Uri
        Private ReadOnly mPost As Boolean
        Private ReadOnly mInputs As New List(Of HTMLInputElement)
        Friend ReadOnly Name As String

        Friend Sub New(ByVal browser As WebBrowser, ByVal pageUrl As Uri, ByVal node As HtmlNode)
            mBrowser = browser
            Name = WebBrowserDocument.Attribute(node, "name")
            mAction = New Uri(pageUrl, WebBrowserDocument.Attribute(node, "action"))
            mPost = WebBrowserDocument.Attribute(node, "method").ToUpperInvariant() = "POST"
            For Each input As HtmlNode In node.Descendants("input")
                mInputs.Add(New HTMLInputElement(input))
            Next
        End Sub

        Public ReadOnly Property elements As List(Of HTMLInputElement)
            Get
                Return mInputs
            End Get
        End Property

        Public ReadOnly Property elements(ByVal name As String) As HTMLInputElement
            Get
                Return mInputs.Find(Function(input) input.Name = name)
            End Get
        End Property

        ''' <summary>
        ''' Sends the hidden, text and password inputs and the checked checkboxes, UTF-8 URL-encoded.
        ''' </summary>
        Public Sub submit()
            Dim fields As New List(Of String)
            For Each input As HTMLInputElement In mInputs
                If input.Sent Then
                    fields.Add(Uri.EscapeDataString(input.Name) & "=" & Uri.EscapeDataString(input.Value))
                End If
            Next
            Dim data As String = String.Join("&", fields)
            If mPost Then
                mBrowser.Navigate(mAction, data)
            Else
                mBrowser.Navigate(New UriBuilder(mAction) With {.Query = data}.Uri)
            End If
        End Sub
    End Class

    Public Class HTMLInputElement
        Private ReadOnly mType As String
        Public Property Name As String
        Public Property Value As String
        Public Property Checked As Boolean

        Friend Sub New(ByVal node As HtmlNode)
            mType = WebBrowserDocument.Attribute(node, "type").ToLowerInvariant()
            Name = WebBrowserDocument.Attribute(node, "name")
            Value = WebBrowserDocument.Attribute(node, "value")
            Checked = node.Attributes.Contains("checked")
        End Sub

        Friend ReadOnly Property Sent As Boolean
            Get
                Select Case mType
                    Case "", "text", "hidden", "password"
                        Return Name <> ""
                    Case "checkbox"
                        Return Name <> "" And Checked
                End Select
                Return False
            End Get
        End Property
    End Class
End Namespace
