' Stand-in for the browser engine that Mono's WebBrowser control loads with MONO_BROWSER_ENGINE=webkit
' (Debian ships none). It fetches each page with WebClient, keeps the history and the page's title,
' and draws nothing.
Namespace Mono.WebKit

    ''' <summary>
    ''' What Mono.WebBrowser.Manager creates. Visual Basic cannot declare IWebBrowser.CreateNewWindow (its
    ''' delegate returns a value), so this class is made as a proxy that casts to IWebBrowser, INavigation
    ''' and IDocument and hands each call to the Engine member of the same name and parameters.
    ''' </summary>
    <EngineProxy>
    Public Class WebBrowser
        Inherits ContextBoundObject
    End Class

    Public Class EngineProxyAttribute
        Inherits ProxyAttribute

        Public Overrides Function CreateInstance(ByVal serverType As Type) As MarshalByRefObject
            Return New Forwarder(serverType).GetTransparentProxy()
        End Function
    End Class

    Friend Class Forwarder
        Inherits RealProxy
        Implements IRemotingTypeInfo

        Private ReadOnly engine As New Engine

        Public Sub New(ByVal serverType As Type)
            MyBase.New(serverType)
            engine.Self = GetTransparentProxy()
        End Sub

        Public Property TypeName As String Implements IRemotingTypeInfo.TypeName

        Public Function CanCastTo(ByVal fromType As Type, ByVal o As Object) As Boolean Implements IRemotingTypeInfo.CanCastTo
            Return {GetType(IWebBrowser), GetType(INavigation), GetType(IDocument), GetType(INode)}.Contains(fromType) OrElse
                fromType.IsAssignableFrom(GetProxiedType())
        End Function

        ''' <summary>Events that the engine never raises take their handlers and drop them; other members that it lacks throw NotSupportedException.</summary>
        Public Overrides Function Invoke(ByVal msg As IMessage) As IMessage
            If TypeOf msg Is Activation.IConstructionCallMessage Then Return Services.EnterpriseServicesHelper.CreateConstructionReturnMessage(msg, GetTransparentProxy())
            Dim methodCall As IMethodCallMessage = msg
            Dim method As Reflection.MethodInfo = GetType(Engine).GetMethod(methodCall.MethodName, methodCall.MethodSignature)
            If method IsNot Nothing Then
                Try
                    Return New ReturnMessage(method.Invoke(engine, methodCall.Args), Nothing, 0, Nothing, methodCall)
                Catch e As Reflection.TargetInvocationException
                    Return New ReturnMessage(e.InnerException, methodCall)
                End Try
            ElseIf methodCall.MethodName.StartsWith("add_") OrElse methodCall.MethodName.StartsWith("remove_") Then
                Return New ReturnMessage(Nothing, Nothing, 0, Nothing, methodCall)
            End If
            Return New ReturnMessage(New NotSupportedException(methodCall.MethodName), methodCall)
        End Function
    End Class

    Friend Class Engine
        Private ReadOnly history As New List(Of String)
        Private position As Integer = -1
        Private client As WebClient

        Public Event LoadStarted As LoadStartedEventHandler
        Public Event LoadCommited As LoadCommitedEventHandler
        Public Event LoadFinished As LoadFinishedEventHandler

        ''' <summary>The proxy that stands for this engine as IWebBrowser, INavigation and IDocument.</summary>
        Public Property Self As Object
        Public ReadOnly Property Initialized As Boolean = True
        Public Property Offline As Boolean
        Public Property Title As String = ""

        Public Function Load(ByVal handle As IntPtr, ByVal width As Integer, ByVal height As Integer) As Boolean
            ' Mono's control leaves DocumentTitle empty unless its Document was read after the load.
            Dim control As System.Windows.Forms.WebBrowser = System.Windows.Forms.Control.FromHandle(handle)
            AddHandler control.DocumentCompleted, Sub() control.Document.GetHashCode()
            Return True
        End Function

        Public ReadOnly Property Document As Object
            Get
                Return Self
            End Get
        End Property

        Public ReadOnly Property Navigation As Object
            Get
                Return Self
            End Get
        End Property

        Public Sub Activate()
        End Sub

        Public Sub Deactivate()
        End Sub

        Public Sub FocusIn(ByVal focus As FocusOption)
        End Sub

        Public Sub FocusOut()
        End Sub

        Public Sub Resize(ByVal width As Integer, ByVal height As Integer)
        End Sub

        Public Sub Shutdown()
            [Stop]()
        End Sub

        Public Sub Go(ByVal url As String)
            Fetch(url, -1)
        End Sub

        Public Function Back() As Boolean
            If CanGoBack Then Fetch(history(position - 1), position - 1)
            Return CanGoBack
        End Function

        Public Function Forward() As Boolean
            If CanGoForward Then Fetch(history(position + 1), position + 1)
            Return CanGoForward
        End Function

        Public ReadOnly Property CanGoBack As Boolean
            Get
                Return position > 0
            End Get
        End Property

        Public ReadOnly Property CanGoForward As Boolean
            Get
                Return position < history.Count - 1
            End Get
        End Property

        Public ReadOnly Property Url As String
            Get
                Return If(position >= 0, history(position), Nothing)
            End Get
        End Property

        Public ReadOnly Property HistoryCount As Integer
            Get
                Return history.Count
            End Get
        End Property

        Public Sub Reload()
            If position >= 0 Then Fetch(history(position), position)
        End Sub

        Public Sub Reload(ByVal options As ReloadOption)
            Reload()
        End Sub

        ''' <summary>Cancels the load under way; it raises nothing more.</summary>
        Public Sub [Stop]()
            If client IsNot Nothing Then client.CancelAsync()
            client = Nothing
        End Sub

        ''' <summary>Loads url, which stands at entry in the history, or is new there when entry is -1.</summary>
        Private Sub Fetch(ByVal url As String, ByVal entry As Integer)
            [Stop]()
            RaiseEvent LoadStarted(Self, New LoadStartedEventArgs(url, ""))
            Dim loader As New WebClient
            client = loader
            AddHandler loader.DownloadStringCompleted,
                Sub(sender, e)
                    If loader Is client Then Loaded(url, entry, e)
                End Sub
            loader.DownloadStringAsync(New Uri(url))
        End Sub

        Private Sub Loaded(ByVal url As String, ByVal entry As Integer, ByVal e As DownloadStringCompletedEventArgs)
            client = Nothing
            If entry < 0 Then
                history.RemoveRange(position + 1, history.Count - position - 1)
                history.Add(url)
                entry = history.Count - 1
            End If
            position = entry
            ' A page that fails to load ends the same way, with an empty title, as a browser's error page.
            Title = ""
            If e.Error Is Nothing Then Title = Regex.Match(e.Result, "<title>(.*?)</title>", RegexOptions.IgnoreCase Or RegexOptions.Singleline).Groups(1).Value
            RaiseEvent LoadCommited(Self, New LoadCommitedEventArgs(url))
            RaiseEvent LoadFinished(Self, New LoadFinishedEventArgs(url))
        End Sub
    End Class

End Namespace
