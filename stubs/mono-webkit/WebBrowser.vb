' Stand-in browser engine: Mono's System.Windows.Forms.WebBrowser loads it (MONO_BROWSER_ENGINE=webkit); it fetches pages as raw text, keeps that text as the document and draws nothing.
Imports System.IO
Imports System.Linq
Imports System.Reflection
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Activation
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies
Imports System.Runtime.Remoting.Services
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Threading
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports Mono.WebBrowser
Imports Mono.WebBrowser.DOM

Namespace Mono.WebKit

    ''' <summary>The class that Mono.WebBrowser.Manager creates (Assembly.LoadWithPartialName("mono-webkit")
    ''' .CreateInstance("Mono.WebKit.WebBrowser"), then a cast to IWebBrowser). Visual Basic cannot declare the
    ''' interface's CreateNewWindow event (its delegate returns a value), so the class does not implement
    ''' IWebBrowser itself: its ProxyAttribute hands out a proxy that takes the cast and passes each call on
    ''' to an Engine.</summary>
    <EngineProxy>
    Public Class WebBrowser
        Inherits ContextBoundObject
    End Class

    <AttributeUsage(AttributeTargets.Class)>
    Friend Class EngineProxyAttribute
        Inherits ProxyAttribute

        ' The proxy stands for a plain MarshalByRefObject: for a context-bound one Mono may call the
        ' interface method directly instead of the proxy (seen with Shutdown from a finalizer at exit).
        Public Overrides Function CreateInstance(serverType As Type) As MarshalByRefObject
            Return CType(New EngineProxy(GetType(EngineHost)).GetTransparentProxy(), MarshalByRefObject)
        End Function
    End Class

    Friend Class EngineHost
        Inherits MarshalByRefObject
    End Class

    ''' <summary>Passes an IWebBrowser call to the Engine method of the same name and parameter types
    ''' (get_Document, add_LoadFinished, ...); a member the Engine lacks does nothing and returns the default.</summary>
    Friend Class EngineProxy
        Inherits RealProxy
        Implements IRemotingTypeInfo

        Private ReadOnly engine As New Engine()

        Public Sub New(serverType As Type)
            MyBase.New(serverType)
        End Sub

        Public Overrides Function Invoke(msg As IMessage) As IMessage
            Dim ctor = TryCast(msg, IConstructionCallMessage)
            If ctor IsNot Nothing Then
                Return EnterpriseServicesHelper.CreateConstructionReturnMessage(ctor, CType(GetTransparentProxy(), MarshalByRefObject))
            End If
            Dim callMsg = CType(msg, IMethodCallMessage)
            Dim called = CType(callMsg.MethodBase, MethodInfo)
            Dim types = called.GetParameters().Select(Function(p) p.ParameterType).ToArray()
            Dim target = GetType(Engine).GetMethod(called.Name, types)
            Dim result As Object = Nothing
            Try
                If target IsNot Nothing Then
                    result = target.Invoke(engine, callMsg.Args)
                ElseIf called.ReturnType.IsValueType AndAlso called.ReturnType IsNot GetType(Void) Then
                    result = Activator.CreateInstance(called.ReturnType)
                End If
            Catch ex As TargetInvocationException
                Return New ReturnMessage(ex.InnerException, callMsg)
            End Try
            Return New ReturnMessage(result, Nothing, 0, callMsg.LogicalCallContext, callMsg)
        End Function

        Public Function CanCastTo(fromType As Type, o As Object) As Boolean Implements IRemotingTypeInfo.CanCastTo
            Return fromType Is GetType(IWebBrowser) OrElse fromType.IsAssignableFrom(GetType(EngineHost))
        End Function

        Public Property TypeName As String = GetType(WebBrowser).FullName Implements IRemotingTypeInfo.TypeName
    End Class

    ''' <summary>The engine behind one WebBrowser control: the IWebBrowser members that S.W.F.WebBrowser uses
    ''' (under their metadata names) and INavigation.</summary>
    Friend Class Engine
        Implements INavigation

        Friend PageText As String = ""      ' the document: the page text as it came
        Friend PageUrl As String            ' the document's URL (Nothing before the first page)
        Private writeOpen As Boolean        ' Document.Write appends while True (after OpenNew or a first Write)
        Private host As Control             ' the WebBrowser control: events are raised on its thread
        Private gen As Integer              ' number of the latest navigation; older replies are dropped
        Private loadFinished As LoadFinishedEventHandler
        Private ReadOnly doc As Node
        Private ReadOnly history As New List(Of String)
        Private hIndex As Integer = -1

        Public Sub New()
            doc = New Node(Me, "")
        End Sub

        ' ---- IWebBrowser, as S.W.F.WebBrowser uses it ----
        Public Function Load(handle As IntPtr, width As Integer, height As Integer) As Boolean
            host = Control.FromHandle(handle)
            Return True
        End Function

        Public Function get_Document() As IDocument
            Return doc
        End Function

        Public Function get_Navigation() As INavigation
            Return Me
        End Function

        Public Sub add_LoadFinished(handler As LoadFinishedEventHandler)
            loadFinished = CType([Delegate].Combine(loadFinished, handler), LoadFinishedEventHandler)
        End Sub

        Public Sub remove_LoadFinished(handler As LoadFinishedEventHandler)
            loadFinished = CType([Delegate].Remove(loadFinished, handler), LoadFinishedEventHandler)
        End Sub

        ''' <summary>WebBrowser.DocumentStream: the stream's bytes become the document (no event).</summary>
        Public Sub Render(data As Byte())
            PageText = Decode(data, "")
        End Sub

        Public Sub Shutdown()
            ' This only makes pending page replies stale; there is no renderer to release, and the
            ' LoadFinished handlers stay attached.
            gen += 1
        End Sub

        ' ---- INavigation ----
        Public Sub Go(url As String) Implements INavigation.Go
            Navigate(url, True)
        End Sub

        ''' <summary>Called only by HtmlDocument.OpenNew (Go("about:blank", flags)): an empty document
        ''' that Document.Write fills; the URL stays and no event follows, as with document.open.</summary>
        Public Sub Go(url As String, flags As LoadFlags) Implements INavigation.Go
            If url <> "about:blank" Then Navigate(url, True) : Return
            gen += 1
            PageText = ""
            writeOpen = True
        End Sub

        Public Sub [Stop]() Implements INavigation.Stop
            gen += 1
        End Sub

        Public Sub Reload() Implements INavigation.Reload
            ' Mono's Control.OnEnabledChanged calls Refresh, so every modal dialog would reload the page; only the program's own Refresh does.
            ' Refresh has dropped the WebBrowser's document: the page stays, so it is readable again at once, as in a browser.
            If New Diagnostics.StackTrace().GetFrames().Any(Function(f) f.GetMethod().Name = "OnEnabledChanged") Then
                GetType(WebBrowserBase).GetField("documentReady", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(host, True)
                Return
            End If
            If PageUrl IsNot Nothing Then Navigate(PageUrl, False)
        End Sub

        Public Sub Reload(opt As ReloadOption) Implements INavigation.Reload
            Reload()
        End Sub

        Public ReadOnly Property CanGoBack As Boolean Implements INavigation.CanGoBack
            Get
                Return hIndex > 0
            End Get
        End Property

        Public ReadOnly Property CanGoForward As Boolean Implements INavigation.CanGoForward
            Get
                Return hIndex < history.Count - 1
            End Get
        End Property

        Public Function Back() As Boolean Implements INavigation.Back
            If Not CanGoBack Then Return False
            hIndex -= 1
            Navigate(history(hIndex), False)
            Return True
        End Function

        Public Function Forward() As Boolean Implements INavigation.Forward
            If Not CanGoForward Then Return False
            hIndex += 1
            Navigate(history(hIndex), False)
            Return True
        End Function

        Public ReadOnly Property HistoryCount As Integer Implements INavigation.HistoryCount
            Get
                Return history.Count
            End Get
        End Property

        ''' <summary>
        ''' Empty here, unlike a browser engine, where Home loads the home page.
        ''' </summary>
        Public Sub Home() Implements INavigation.Home
        End Sub

        ''' <summary>
        ''' Moving to a history index does nothing in this stub, whereas a browser engine goes to
        ''' that entry; here only Back and Forward move through the history.
        ''' </summary>
        Public Sub Go(index As Integer) Implements INavigation.Go
        End Sub

        Public Sub Go(index As Integer, relative As Boolean) Implements INavigation.Go
        End Sub

        ' ---- the document's text ----
        Friend Sub Write(text As String)
            If Not writeOpen Then PageText = "" : writeOpen = True
            PageText &= text
        End Sub

        ''' <summary>DocumentText set: the text is the document at once; DocumentCompleted follows
        ''' (about:blank), as in a browser.</summary>
        Friend Sub SetText(text As String)
            gen += 1
            Dim id = gen
            PageText = If(text, "")
            PageUrl = "about:blank"
            writeOpen = False
            Post(Sub() If id = gen Then RaiseLoadFinished("about:blank"), Nothing)
        End Sub

        Private Sub RaiseLoadFinished(url As String)
            If loadFinished IsNot Nothing Then loadFinished(Me, New LoadFinishedEventArgs(url))
            ' as in a browser, a page with a new title raises DocumentTitleChanged (Mono's WebBrowser never does), once the
            ' WebBrowser has made its document: DocumentTitle reads only a document that Document has made
            Dim title As String = doc.Title
            If title <> lastTitle AndAlso host IsNot Nothing AndAlso CType(host, Global.System.Windows.Forms.WebBrowser).Document IsNot Nothing Then
                lastTitle = title
                host.GetType().GetMethod("OnDocumentTitleChanged", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(host, {EventArgs.Empty})
            End If
        End Sub
        Private lastTitle As String = ""

        ' ---- navigation ----
        Private Sub Navigate(url As String, push As Boolean)
            Dim target = Absolute(url)
            gen += 1
            Dim id = gen
            Dim ctx = SynchronizationContext.Current
            ThreadPool.QueueUserWorkItem(
                Sub(state)
                    Dim page = Fetch(target)
                    Post(Sub() Finish(id, target, page, push), ctx)
                End Sub)
        End Sub

        ' on the UI thread, after Navigate has returned; a page that completes goes into the history
        Private Sub Finish(id As Integer, target As String, page As String, push As Boolean)
            If id <> gen Then Return
            If push Then
                If hIndex < history.Count - 1 Then history.RemoveRange(hIndex + 1, history.Count - hIndex - 1)
                history.Add(target)
                hIndex = history.Count - 1
            End If
            PageText = page
            PageUrl = target
            writeOpen = False
            RaiseLoadFinished(target)
        End Sub

        Private Sub Post(work As Action, ctx As SynchronizationContext)
            If host IsNot Nothing Then
                If host.IsDisposed Then Return
                Try
                    host.BeginInvoke(work)
                Catch ex As InvalidOperationException   ' the control's window is gone
                End Try
            ElseIf ctx IsNot Nothing Then
                ctx.Post(Sub(s) work(), Nothing)
            Else
                work()
            End If
        End Sub

        ''' <summary>The URL as a browser shows it: about:, http(s):, file: URLs, or a local path (backslashes
        ''' of Windows-style paths turned into slashes) as a file: URL.</summary>
        Private Shared Function Absolute(url As String) As String
            Dim s = If(url, "").Trim()
            Try
                If s = "" Then Return "about:blank"
                If s.StartsWith("about:", StringComparison.OrdinalIgnoreCase) Then Return s
                If s.StartsWith("file:", StringComparison.OrdinalIgnoreCase) Then Return New Uri(s.Replace("\"c, "/"c)).AbsoluteUri
                If Regex.IsMatch(s, "^[A-Za-z][A-Za-z0-9+.-]+:") Then Return New Uri(s).AbsoluteUri
                Return New Uri(Path.GetFullPath(s.Replace("\"c, "/"c))).AbsoluteUri
            Catch ex As Exception
                Return "about:blank"
            End Try
        End Function

        ''' <summary>The page text, or the error page's text; "" when nothing came (refused, missing file).</summary>
        Private Shared Function Fetch(target As String) As String
            Try
                Dim u As New Uri(target)
                If u.IsFile Then
                    If Not File.Exists(u.LocalPath) Then Return ""
                    Return Page(target, File.ReadAllBytes(u.LocalPath), "")
                End If
                ' Any scheme other than file, http and https gives an empty document, where a
                ' browser would show content or an error page.
                If u.Scheme <> Uri.UriSchemeHttp AndAlso u.Scheme <> Uri.UriSchemeHttps Then Return ""
                Dim resp As WebResponse
                Try
                    ' WebRequest follows redirects, but Finish records the requested URL, so
                    ' PageUrl and the history keep the first address rather than the final one a
                    ' browser shows.
                    resp = WebRequest.Create(u).GetResponse()
                Catch ex As WebException
                    If ex.Response Is Nothing Then Return ""    ' refused, no reply
                    resp = ex.Response                          ' 404 and the like: the error page is the document
                End Try
                Using resp
                    Dim ms As New MemoryStream()
                    resp.GetResponseStream().CopyTo(ms)
                    Return Page(target, ms.ToArray(), resp.ContentType)
                End Using
            Catch ex As Exception
                Return ""
            End Try
        End Function

        ' An image becomes a page that shows it, as in a browser; anything else is its text.
        Private Shared Function Page(target As String, data As Byte(), contentType As String) As String
            If If(contentType, "").StartsWith("image/", StringComparison.OrdinalIgnoreCase) OrElse
               Regex.IsMatch(New Uri(target).AbsolutePath, "\.(png|gif|jpe?g|bmp)$", RegexOptions.IgnoreCase) Then
                Return "<html><body><img src=""" & target & """></body></html>"
            End If
            Return Decode(data, contentType)
        End Function

        ''' <summary>Charset of the Content-Type header, else of a meta tag near the top, else UTF-8; a byte order mark wins.</summary>
        Private Shared Function Decode(data As Byte(), contentType As String) As String
            Dim enc As Encoding = New UTF8Encoding(False)
            Dim m = Regex.Match(If(contentType, ""), "charset\s*=\s*[""']?([\w.:-]+)", RegexOptions.IgnoreCase)
            If Not m.Success Then
                Dim head = Encoding.ASCII.GetString(data, 0, Math.Min(data.Length, 1024))
                m = Regex.Match(head, "<meta[^>]*charset\s*=\s*[""']?([\w.:-]+)", RegexOptions.IgnoreCase)
            End If
            If m.Success Then
                Try
                    enc = Encoding.GetEncoding(m.Groups(1).Value)
                Catch ex As Exception
                End Try
            End If
            Using r As New StreamReader(New MemoryStream(data), enc, True)
                Return r.ReadToEnd()
            End Using
        End Function
    End Class

    ''' <summary>The document (id "": it is also its own root element, whose OuterHTML is DocumentText) and the
    ''' elements found by GetElementById; all of them read the engine's page text.</summary>
    Friend Class Node
        Implements IDocument, IElement

        Private ReadOnly b As Engine
        Private ReadOnly id As String

        Friend Sub New(browser As Engine, elementId As String)
            b = browser
            id = elementId
        End Sub

        ' The element's start tag (group 1: tag name) in the page text.
        Private Function Find() As Match
            ' RegexOptions.IgnoreCase also applies to the id, so "Main" finds id="main", whereas a
            ' DOM's getElementById matches case exactly; the first match in the raw text wins,
            ' even inside a comment or script.
            Return Regex.Match(b.PageText, "<(\w+)\b[^>]*?\bid\s*=\s*[""']?" & Regex.Escape(id) & "(?=[""'\s/>])[^>]*>", RegexOptions.IgnoreCase)
        End Function

        Private Function Inner() As String
            If id = "" Then Return b.PageText
            Dim m = Find()
            If Not m.Success Then Return ""
            Dim start = m.Index + m.Length
            ' The content ends at the first closing tag of the same name, so for <div
            ' id="a"><div>x</div>y</div> it is "<div>x", whereas a DOM would include the nested
            ' element and "y".
            Dim e = b.PageText.IndexOf("</" & m.Groups(1).Value, start, StringComparison.OrdinalIgnoreCase)
            Return If(e < 0, "", b.PageText.Substring(start, e - start))
        End Function

        Private Shared Function TextOf(html As String) As String
            ' Only the tags are removed: script and style contents and the source's whitespace
            ' stay in the text, unlike a browser's innerText.
            Return WebUtility.HtmlDecode(Regex.Replace(html, "<[^>]*>", ""))
        End Function

        ' ---- what S.W.F uses ----
        Public ReadOnly Property DocumentElement As IElement Implements IDocument.DocumentElement
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Url As String Implements IDocument.Url
            Get
                Return b.PageUrl
            End Get
        End Property

        Public Sub Write(text As String) Implements IDocument.Write
            b.Write(text)
        End Sub

        Public Function GetElementById(elementId As String) As IElement Implements IDocument.GetElementById
            Dim n As New Node(b, If(elementId, ""))
            If elementId = "" OrElse Not n.Find().Success Then Return Nothing
            Return n
        End Function

        ''' <summary>
        ''' Setting Title does nothing here because the setter is empty, unlike a browser, where it
        ''' changes the document's title.
        ''' </summary>
        Public Property Title As String Implements IDocument.Title
            Get
                Dim m = Regex.Match(b.PageText, "<title[^>]*>(.*?)</title>", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                Return If(m.Success, WebUtility.HtmlDecode(m.Groups(1).Value).Trim(), "")
            End Get
            Set(value As String)
            End Set
        End Property

        Public Property OuterHTML As String Implements IElement.OuterHTML
            Get
                If id = "" Then Return b.PageText
                Dim m = Find()
                Return If(m.Success, m.Value & Inner() & "</" & m.Groups(1).Value & ">", "")
            End Get
            Set(value As String)
                ' Only the document accepts new HTML, replacing the whole page text as
                ' DocumentText does; on an element the value is ignored, whereas a browser would
                ' replace that element.
                If id = "" Then b.SetText(value)
            End Set
        End Property

        Public Property InnerHTML As String Implements IElement.InnerHTML
            Get
                Return Inner()
            End Get
            Set(value As String)
                ' As with OuterHTML, setting an element's InnerHTML is ignored here.
                If id = "" Then b.SetText(value)
            End Set
        End Property

        ''' <summary>
        ''' Setting InnerText is ignored in this stub, whereas a browser replaces the element's
        ''' content with the text.
        ''' </summary>
        Public Property InnerText As String Implements IElement.InnerText
            Get
                Return TextOf(Inner())
            End Get
            Set(value As String)
            End Set
        End Property

        Public Property OuterText As String Implements IElement.OuterText
            Get
                Return InnerText
            End Get
            Set(value As String)
            End Set
        End Property

        Public ReadOnly Property TagName As String Implements IElement.TagName
            Get
                If id = "" Then Return "HTML"
                Dim m = Find()
                Return If(m.Success, m.Groups(1).Value.ToUpperInvariant(), "")
            End Get
        End Property

        Public ReadOnly Property Owner As IDocument Implements INode.Owner
            Get
                Return b.get_Document()
            End Get
        End Property

        Public Function NodeEquals(obj As Object) As Boolean Implements INode.Equals
            Dim n = TryCast(obj, Node)
            Return n IsNot Nothing AndAlso n.b Is b AndAlso n.id = id
        End Function

        Public Function NodeHash() As Integer Implements INode.GetHashCode, IDocument.GetHashCode, IElement.GetHashCode
            Return b.GetHashCode() Xor id.GetHashCode()
        End Function

        ' ---- the rest of the DOM: a page that is only text has none of it ----
        Public ReadOnly Property Active As IElement Implements IDocument.Active
        Public Property ActiveLinkColor As String = "" Implements IDocument.ActiveLinkColor
        Public ReadOnly Property Anchors As IElementCollection Implements IDocument.Anchors
        Public ReadOnly Property Applets As IElementCollection Implements IDocument.Applets
        Public Property Background As String = "" Implements IDocument.Background
        Public Property BackColor As String = "" Implements IDocument.BackColor
        ''' <summary>
        ''' Body is always Nothing, as are Forms, Links, Images and the other collections, whereas a
        ''' browser's document provides them.
        ''' </summary>
        Public ReadOnly Property Body As IElement Implements IDocument.Body
        ''' <summary>
        ''' Charset always reads utf-8, whatever encoding Decode used for the page, unlike a
        ''' browser, which reports the page's encoding.
        ''' </summary>
        Public Property Charset As String = "utf-8" Implements IDocument.Charset
        ''' <summary>
        ''' Cookie only holds what is assigned to it; it is neither sent with requests nor filled
        ''' from responses, unlike a browser's document.cookie.
        ''' </summary>
        Public Property Cookie As String = "" Implements IDocument.Cookie
        Public ReadOnly Property DocType As IDocumentType Implements IDocument.DocType
        Public ReadOnly Property Domain As String = "" Implements IDocument.Domain
        Public Property ForeColor As String = "" Implements IDocument.ForeColor
        Public ReadOnly Property Forms As IElementCollection Implements IDocument.Forms
        Public ReadOnly Property Images As IElementCollection Implements IDocument.Images
        Public ReadOnly Property Implementation As IDOMImplementation Implements IDocument.Implementation
        Public Property LinkColor As String = "" Implements IDocument.LinkColor
        Public ReadOnly Property Links As IElementCollection Implements IDocument.Links
        Public ReadOnly Property Stylesheets As IStylesheetList Implements IDocument.Stylesheets
        Public Property VisitedLinkColor As String = "" Implements IDocument.VisitedLinkColor
        Public ReadOnly Property Window As IWindow Implements IDocument.Window
        Public Function CreateAttribute(name As String) As IAttribute Implements IDocument.CreateAttribute
            Return Nothing
        End Function
        Public Function CreateElement(tagName As String) As IElement Implements IDocument.CreateElement
            Return Nothing
        End Function
        Public Function GetElement(x As Integer, y As Integer) As IElement Implements IDocument.GetElement
            Return Nothing
        End Function
        Public Function GetElementsByTagName(name As String) As IElementCollection Implements IDocument.GetElementsByTagName, IElement.GetElementsByTagName
            Return Nothing
        End Function
        ''' <summary>
        ''' No script runs: InvokeScript returns Nothing, unlike a browser engine, which evaluates
        ''' the script.
        ''' </summary>
        Public Function InvokeScript(script As String) As String Implements IDocument.InvokeScript
            Return Nothing
        End Function
        Public Event LoadStopped As EventHandler Implements IDocument.LoadStopped

        Public ReadOnly Property All As IElementCollection Implements IElement.All
        Public ReadOnly Property Children As IElementCollection Implements IElement.Children
        Public ReadOnly Property ClientWidth As Integer Implements IElement.ClientWidth
        Public ReadOnly Property ClientHeight As Integer Implements IElement.ClientHeight
        Public ReadOnly Property ScrollHeight As Integer Implements IElement.ScrollHeight
        Public ReadOnly Property ScrollWidth As Integer Implements IElement.ScrollWidth
        Public Property ScrollLeft As Integer Implements IElement.ScrollLeft
        Public Property ScrollTop As Integer Implements IElement.ScrollTop
        Public ReadOnly Property OffsetHeight As Integer Implements IElement.OffsetHeight
        Public ReadOnly Property OffsetWidth As Integer Implements IElement.OffsetWidth
        Public ReadOnly Property OffsetLeft As Integer Implements IElement.OffsetLeft
        Public ReadOnly Property OffsetTop As Integer Implements IElement.OffsetTop
        Public ReadOnly Property OffsetParent As IElement Implements IElement.OffsetParent
        Public Property Style As String = "" Implements IElement.Style
        Public Property TabIndex As Integer Implements IElement.TabIndex
        Public Property Disabled As Boolean Implements IElement.Disabled
        Public ReadOnly Property ContentStream As Stream Implements IElement.ContentStream
        Public Function AppendChild(child As IElement) As IElement Implements IElement.AppendChild
            Return Nothing
        End Function
        Public Sub Blur() Implements IElement.Blur
        End Sub
        Public Sub Focus() Implements IElement.Focus
        End Sub
        ''' <summary>
        ''' HasAttribute gives False and GetAttribute gives "" even when the tag carries the
        ''' attribute, and SetAttribute is ignored, unlike a DOM element.
        ''' </summary>
        Public Function HasAttribute(name As String) As Boolean Implements IElement.HasAttribute
            Return False
        End Function
        Public Function GetAttribute(name As String) As String Implements IElement.GetAttribute
            Return ""
        End Function
        Public Sub ScrollIntoView(alignWithTop As Boolean) Implements IElement.ScrollIntoView
        End Sub
        Public Sub SetAttribute(name As String, value As String) Implements IElement.SetAttribute
        End Sub

        Public ReadOnly Property Attributes As IAttributeCollection Implements INode.Attributes
        Public ReadOnly Property ChildNodes As INodeList Implements INode.ChildNodes
        Public ReadOnly Property FirstChild As INode Implements INode.FirstChild
        Public ReadOnly Property LastChild As INode Implements INode.LastChild
        Public ReadOnly Property LocalName As String = "" Implements INode.LocalName
        Public ReadOnly Property [Next] As INode Implements INode.Next
        Public ReadOnly Property Parent As INode Implements INode.Parent
        Public ReadOnly Property Previous As INode Implements INode.Previous
        Public ReadOnly Property Type As NodeType Implements INode.Type
        Public Property Value As String = "" Implements INode.Value
        Public ReadOnly Property AccessibleObject As IntPtr Implements INode.AccessibleObject
        Public Function InsertBefore(newChild As INode, refChild As INode) As INode Implements INode.InsertBefore
            Return Nothing
        End Function
        Public Function ReplaceChild(newChild As INode, oldChild As INode) As INode Implements INode.ReplaceChild
            Return Nothing
        End Function
        Public Function RemoveChild(child As INode) As INode Implements INode.RemoveChild
            Return Nothing
        End Function
        Public Function AppendChild(child As INode) As INode Implements INode.AppendChild
            Return Nothing
        End Function
        Public Sub FireEvent(eventName As String) Implements INode.FireEvent
        End Sub
        Public Sub AttachEventHandler(eventName As String, handler As EventHandler) Implements INode.AttachEventHandler
        End Sub
        Public Sub DetachEventHandler(eventName As String, handler As EventHandler) Implements INode.DetachEventHandler
        End Sub
        Public Sub AttachEventHandler(eventName As String, handler As [Delegate]) Implements INode.AttachEventHandler
        End Sub
        Public Sub DetachEventHandler(eventName As String, handler As [Delegate]) Implements INode.DetachEventHandler
        End Sub
        Public Event Click As NodeEventHandler Implements INode.Click
        Public Event DoubleClick As NodeEventHandler Implements INode.DoubleClick
        Public Event KeyDown As NodeEventHandler Implements INode.KeyDown
        Public Event KeyPress As NodeEventHandler Implements INode.KeyPress
        Public Event KeyUp As NodeEventHandler Implements INode.KeyUp
        Public Event MouseDown As NodeEventHandler Implements INode.MouseDown
        Public Event MouseEnter As NodeEventHandler Implements INode.MouseEnter
        Public Event MouseLeave As NodeEventHandler Implements INode.MouseLeave
        Public Event MouseMove As NodeEventHandler Implements INode.MouseMove
        Public Event MouseOver As NodeEventHandler Implements INode.MouseOver
        Public Event MouseUp As NodeEventHandler Implements INode.MouseUp
        Public Event OnFocus As NodeEventHandler Implements INode.OnFocus
        Public Event OnBlur As NodeEventHandler Implements INode.OnBlur
    End Class

End Namespace
