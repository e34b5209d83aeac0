' Stand-in for a browser engine (no renderer): Mono's WebBrowser control creates
' Mono.WebKit.WebBrowser from this assembly when MONO_BROWSER_ENGINE=webkit. Navigation fetches
' the URL and serves the fetched text as the document, or the error text when the fetch fails, as
' a browser shows an error page; the load events are raised on the UI thread. Only what WinForms
' and the program call does anything.
Imports System.IO
Imports System.Net
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies
Imports System.Threading
Imports Mono.WebBrowser
Imports Mono.WebBrowser.DOM

Namespace Mono.WebKit

    ''' <summary>
    ''' Creating it gives the engine: a proxy that answers IWebBrowser's calls by name (Visual
    ''' Basic cannot declare IWebBrowser's CreateNewWindow event, whose handler returns a value).
    ''' </summary>
    <Engine>
    Public Class WebBrowser
        Inherits ContextBoundObject
    End Class

    Friend Class EngineAttribute
        Inherits ProxyAttribute

        Public Overrides Function CreateInstance(ByVal serverType As Type) As MarshalByRefObject
            Return CType(New Dom(serverType, AddressOf New Engine().Answer).GetTransparentProxy(), MarshalByRefObject)
        End Function
    End Class

    Friend Class Engine
        Private url As String = "about:blank"
        Private text As String = ""
        Private self As Object
        Private load_started As LoadStartedEventHandler
        Private load_commited As LoadCommitedEventHandler
        Private load_finished As LoadFinishedEventHandler

        ''' <summary>The IWebBrowser calls the control makes.</summary>
        Public Function Answer(ByVal proxy As Object, ByVal name As String, ByVal args() As Object) As Object
            self = proxy
            Select Case name
                Case "Load", "get_Initialized" : Return True
                Case "get_Document" : Return Dom.Make(Of IDocument)(AddressOf DocumentCall)
                ' Only Go acts. Any other navigation call, such as Back, Forward, Reload or Stop,
                ' does nothing and gives the default value, where a browser engine would move
                ' through its history or stop the load.
                Case "get_Navigation" : Return Dom.Make(Of INavigation)(AddressOf NavigationCall)
                Case "Render" : If TypeOf args(0) Is String Then text = CStr(args(0))
                Case "add_LoadStarted" : load_started = [Delegate].Combine(load_started, args(0))
                Case "add_LoadCommited" : load_commited = [Delegate].Combine(load_commited, args(0))
                Case "add_LoadFinished" : load_finished = [Delegate].Combine(load_finished, args(0))
                Case "remove_LoadStarted" : load_started = [Delegate].Remove(load_started, args(0))
                Case "remove_LoadCommited" : load_commited = [Delegate].Remove(load_commited, args(0))
                Case "remove_LoadFinished" : load_finished = [Delegate].Remove(load_finished, args(0))
            End Select
            Return Nothing
        End Function

        Private Function NavigationCall(ByVal proxy As Object, ByVal name As String, ByVal args() As Object) As Object
            If name = "Go" AndAlso TypeOf args(0) Is String Then Go(CStr(args(0)))
            Return Nothing
        End Function

        ''' <summary>Fetches the URL on a worker thread; the events follow on the caller's thread.</summary>
        Private Sub Go(ByVal address As String)
            Dim ui As SynchronizationContext = If(SynchronizationContext.Current, New SynchronizationContext())
            ThreadPool.QueueUserWorkItem(
                Sub()
                    Dim page As String = Fetch(address)
                    ' LoadStarted is raised only after the fetch has ended, together with the
                    ' other two, whereas a browser engine raises it before the page is fetched.
                    ui.Post(Sub()
                                If load_started IsNot Nothing Then load_started(self, New LoadStartedEventArgs(address, ""))
                                url = address
                                text = page
                                If load_commited IsNot Nothing Then load_commited(self, New LoadCommitedEventArgs(address))
                                If load_finished IsNot Nothing Then load_finished(self, New LoadFinishedEventArgs(address))
                            End Sub, Nothing)
                End Sub)
        End Sub

        Private Shared Function Fetch(ByVal address As String) As String
            Try
                Using client As New WebClient()
                    client.Encoding = System.Text.Encoding.UTF8
                    Return client.DownloadString(address)
                End Using
            Catch ex As WebException When ex.Response IsNot Nothing
                Using reader As New StreamReader(ex.Response.GetResponseStream())
                    Return reader.ReadToEnd()
                End Using
            Catch ex As System.Exception
                Return "The page cannot be displayed: " & ex.Message
            End Try
        End Function

        Private Function DocumentCall(ByVal proxy As Object, ByVal name As String, ByVal args() As Object) As Object
            Select Case name
                Case "get_DocumentElement" : Return Dom.Make(Of IElement)(AddressOf ElementCall)
                Case "get_Url" : Return url
                ' The title is always empty, whereas a browser engine gives the page's title.
                Case "get_Title" : Return ""
                ' This is always an empty collection, whereas a DOM gives the page's elements with
                ' that tag.
                Case "GetElementsByTagName" : Return Dom.Make(Of IElementCollection)(Function(p, n, a) If(n = "GetEnumerator", New Object() {}.GetEnumerator(), Nothing))
            End Select
            Return Nothing
        End Function

        Private Function ElementCall(ByVal proxy As Object, ByVal name As String, ByVal args() As Object) As Object
            Select Case name
                ' All four give the fetched text as it came, markup included, whereas a DOM strips
                ' the tags for the text properties.
                Case "get_OuterHTML", "get_InnerHTML", "get_InnerText", "get_OuterText" : Return text
            End Select
            Return Nothing
        End Function
    End Class

    ''' <summary>Answers an interface's calls by name, so only the members called need code.</summary>
    Friend Class Dom
        Inherits RealProxy
        Implements IRemotingTypeInfo

        Private ReadOnly answer As Func(Of Object, String, Object(), Object)

        Public Sub New(ByVal type As Type, ByVal answer As Func(Of Object, String, Object(), Object))
            MyBase.New(type)
            Me.answer = answer
        End Sub

        Public Shared Function Make(Of T)(ByVal answer As Func(Of Object, String, Object(), Object)) As T
            Return CType(New Dom(GetType(T), answer).GetTransparentProxy(), T)
        End Function

        Public Overrides Function Invoke(ByVal msg As IMessage) As IMessage
            If TypeOf msg Is Activation.IConstructionCallMessage Then
                Return Make(Of Activation.IConstructionReturnMessage)(Function(p, name, args) If(name = "get_OutArgs", New Object() {}, Nothing))
            End If
            Dim call_msg As IMethodCallMessage = CType(msg, IMethodCallMessage)
            Dim result As Object = answer(GetTransparentProxy(), call_msg.MethodName, call_msg.Args)
            Dim returns As Type = CType(call_msg.MethodBase, Reflection.MethodInfo).ReturnType
            If result Is Nothing AndAlso returns.IsValueType AndAlso returns IsNot GetType(Void) Then result = Activator.CreateInstance(returns)
            Return New ReturnMessage(result, Nothing, 0, call_msg.LogicalCallContext, call_msg)
        End Function

        Public Property TypeName As String Implements IRemotingTypeInfo.TypeName

        Public Function CanCastTo(ByVal fromType As Type, ByVal o As Object) As Boolean Implements IRemotingTypeInfo.CanCastTo
            Return fromType.IsInterface OrElse fromType.IsAssignableFrom(GetProxiedType())
        End Function
    End Class
End Namespace
