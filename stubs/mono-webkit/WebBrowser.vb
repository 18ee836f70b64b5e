' STAND-IN, not a real HTML engine. Mono's WebBrowser control, started with
' MONO_BROWSER_ENGINE=webkit, loads the assembly "mono-webkit" and creates Mono.WebKit.WebBrowser
' as its engine. Debian ships no engine, so this one draws nothing: it finishes every navigation
' and reload at once, keeps the HTML that the page's body is given, gives it back, and writes it
' to standard output. Every other call does nothing and returns its type's default.
' Visual Basic can't implement Mono.WebBrowser.IWebBrowser (an event of its delegate returns a
' value), so a RealProxy answers all of the engine's interfaces by method name.

''' <summary>The engine class that Mono creates; the attribute hands out the proxy instead.</summary>
<EngineProxy>
Public Class WebBrowser
    Inherits ContextBoundObject
End Class

Public Class EngineProxyAttribute
    Inherits ProxyAttribute

    Public Overrides Function CreateInstance(ByVal serverType As Type) As MarshalByRefObject
        Return New Engine(serverType).GetTransparentProxy()
    End Function
End Class

''' <summary>One proxy serves as the engine, its navigation, its document and the body.</summary>
Public Class Engine
    Inherits RealProxy
    Implements IRemotingTypeInfo

    Private loadFinished As [Delegate]
    Private bodyHtml As String = ""
    Private url As String

    Public Sub New(ByVal serverType As Type)
        MyBase.New(serverType)
    End Sub

    Public Overrides Function Invoke(ByVal msg As IMessage) As IMessage
        If TypeOf msg Is Activation.IConstructionCallMessage Then
            ' The engine has no server object: its constructor has nothing to run.
            Return New ConstructionResponse(Nothing, Nothing)
        End If
        Dim methodCall As IMethodCallMessage = CType(msg, IMethodCallMessage)
        Dim result As Object = Nothing
        Select Case methodCall.MethodName
            Case "Load"
                result = True
            Case "get_Navigation", "get_Document", "get_Body"
                result = GetTransparentProxy()
            Case "add_LoadFinished"
                loadFinished = [Delegate].Combine(loadFinished, CType(methodCall.Args(0), [Delegate]))
            Case "Go", "Reload"
                ' Mono's control reloads whenever a dialog disables the form: that finishes at once too.
                If methodCall.MethodName = "Go" Then url = CStr(methodCall.Args(0))
                loadFinished?.DynamicInvoke(GetTransparentProxy(), New Global.Mono.WebBrowser.LoadFinishedEventArgs(url))
            Case "set_InnerHTML"
                bodyHtml = CStr(methodCall.Args(0))
                Console.WriteLine(bodyHtml)
            Case "get_InnerHTML"
                result = bodyHtml
            Case Else
                Dim returnType As Type = CType(methodCall.MethodBase, Reflection.MethodInfo).ReturnType
                If returnType.IsValueType AndAlso returnType IsNot GetType(Void) Then
                    result = Activator.CreateInstance(returnType)
                End If
        End Select
        Return New ReturnMessage(result, Nothing, 0, methodCall.LogicalCallContext, methodCall)
    End Function

    Public Property TypeName As String Implements IRemotingTypeInfo.TypeName

    Public Function CanCastTo(ByVal fromType As Type, ByVal o As Object) As Boolean Implements IRemotingTypeInfo.CanCastTo
        Return True
    End Function
End Class
