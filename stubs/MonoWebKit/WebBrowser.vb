' Stand-in browser engine (assembly mono-webkit) for Mono's System.Windows.Forms.WebBrowser, which
' loads it when MONO_BROWSER_ENGINE=webkit. It renders nothing and runs no script: it keeps the page
' it is handed and answers the page's own functions (centerlon, centerlat, centerzoom, switchmap)
' from that text.
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Activation
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies
Imports System.Text.RegularExpressions
Imports Mono.WebBrowser
Imports Mono.WebBrowser.DOM

Namespace Mono.WebKit

    ''' <summary>
    ''' IWebBrowser has an event whose delegate returns a value, which a Visual Basic class cannot
    ''' declare; so what Mono creates here is a PageProxy that answers IWebBrowser's members.
    ''' </summary>
    <EngineProxy>
    Public Class WebBrowser
        Inherits ContextBoundObject
    End Class

    <AttributeUsage(AttributeTargets.Class)>
    Public Class EngineProxyAttribute
        Inherits ProxyAttribute

        Public Overrides Function CreateInstance(ServerType As Type) As MarshalByRefObject
            Return New PageProxy(ServerType, New PageState).GetTransparentProxy()
        End Function
    End Class

    Friend Class PageState
        Public Page As String = ""
        Public LoadFinished As LoadFinishedEventHandler
    End Class

    ''' <summary>
    ''' Stands for the engine, its IDocument and the document's IElement: it answers the members that
    ''' Mono's WebBrowser and the program call, and gives the default value for the rest.
    ''' </summary>
    Friend Class PageProxy
        Inherits RealProxy
        Implements IRemotingTypeInfo

        Private ReadOnly State As PageState

        Public Sub New(Type As Type, State As PageState)
            MyBase.New(Type)
            Me.State = State
        End Sub

        Public Property TypeName As String Implements IRemotingTypeInfo.TypeName

        Public Function CanCastTo(FromType As Type, O As Object) As Boolean Implements IRemotingTypeInfo.CanCastTo
            Return FromType.IsAssignableFrom(GetProxiedType()) OrElse (FromType Is GetType(IWebBrowser) AndAlso GetProxiedType() Is GetType(WebBrowser))
        End Function

        Public Overrides Function Invoke(Message As IMessage) As IMessage
            Dim CallMessage As IMethodCallMessage = Message
            Dim Result As Object = Nothing
            If TypeOf Message Is IConstructionCallMessage Then Return New ConstructionResponse(Nothing, Nothing)
            Select Case CallMessage.MethodName
                Case "Load", "get_Initialized"
                    Result = True
                Case "add_LoadFinished"
                    State.LoadFinished = [Delegate].Combine(State.LoadFinished, CallMessage.Args(0))
                Case "get_Document"
                    Result = New PageProxy(GetType(IDocument), State).GetTransparentProxy()
                Case "get_DocumentElement"
                    Result = New PageProxy(GetType(IElement), State).GetTransparentProxy()
                Case "get_Navigation"
                    Result = New PageProxy(GetType(INavigation), State).GetTransparentProxy()
                Case "get_OuterHTML"
                    Result = State.Page
                Case "set_OuterHTML", "Render"
                    If CallMessage.ArgCount = 1 AndAlso TypeOf CallMessage.Args(0) Is String Then
                        State.Page = CallMessage.Args(0)
                        Loaded()
                    End If
                Case "Reload"
                    Loaded()
                Case "InvokeScript"
                    Result = RunScript(CallMessage.Args(0))
                Case Else
                    Dim ReturnType As Type = CType(CallMessage.MethodBase, Reflection.MethodInfo).ReturnType
                    If ReturnType.IsValueType AndAlso ReturnType IsNot GetType(Void) Then Result = Activator.CreateInstance(ReturnType)
            End Select
            Return New ReturnMessage(Result, Nothing, 0, Nothing, CallMessage)
        End Function

        ''' <summary>Tells the WebBrowser that the page has loaded: until then its Document is Nothing.</summary>
        Private Sub Loaded()
            State.LoadFinished?.Invoke(Nothing, New LoadFinishedEventArgs("about:blank"))
        End Sub

        ''' <summary>Answers a call such as eval ('switchmap("address")'); from the kept page.</summary>
        Private Function RunScript(Script As String) As String
            Dim Called As Match = Regex.Match(Script, "^eval \('(\w+)\((.*)\)'\);$")
            Dim Center As Match = Regex.Match(State.Page, "map\.setCenter\(new OpenLayers\.LonLat\(([^,]*),([^)]*)\),([^)]*)\)")
            Select Case Called.Groups(1).Value
                Case "centerlon"
                    Return Center.Groups(1).Value
                Case "centerlat"
                    Return Center.Groups(2).Value
                Case "centerzoom"
                    Return Center.Groups(3).Value
                Case "switchmap"
                    State.Page = Regex.Replace(State.Page, "(new OpenLayers\.Layer\.OSM\(""[^""]*"","")[^""]*", Function(Layer) Layer.Groups(1).Value & Called.Groups(2).Value.Trim(""""c))
            End Select
            Return ""
        End Function
    End Class

End Namespace
