' Stand-in for a web renderer, which is not rebuilt here. Mono's WebBrowser control loads it when
' MONO_BROWSER_ENGINE=webkit (as the assembly mono-webkit, class Mono.WebKit.WebBrowser) and uses it
' as a Mono.WebBrowser.IWebBrowser. It draws nothing: Load succeeds, and Navigation.Go(url) raises
' LoadStarted, LoadCommited and LoadFinished for the address, which Mono's WebBrowser turns into
' Navigating, Navigated and DocumentCompleted; every other member does nothing.
' Visual Basic can't declare IWebBrowser's CreateNewWindow event (its delegate returns a value), so
' the class is created as a remoting proxy that answers IWebBrowser's and INavigation's calls.
Imports System.Collections.Generic
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies
Imports Mono.WebBrowser

Namespace Global.Mono.WebKit
    <Engine>
    Public Class WebBrowser
        Inherits ContextBoundObject
    End Class

    Public Class EngineAttribute
        Inherits ProxyAttribute

        Public Overrides Function CreateInstance(ByVal serverType As Type) As MarshalByRefObject
            Return CType(New Engine().GetTransparentProxy(), MarshalByRefObject)
        End Function
    End Class

    Public Class Engine
        Inherits RealProxy
        Implements IRemotingTypeInfo

        Private ReadOnly oHandlers As New Dictionary(Of String, [Delegate])

        Public Sub New()
            MyBase.New(GetType(IWebBrowser))
        End Sub

        Public Property TypeName As String Implements IRemotingTypeInfo.TypeName

        Public Function CanCastTo(ByVal fromType As Type, ByVal o As Object) As Boolean Implements IRemotingTypeInfo.CanCastTo
            Return fromType Is GetType(IWebBrowser) OrElse fromType Is GetType(DOM.INavigation) OrElse fromType.IsAssignableFrom(GetType(MarshalByRefObject))
        End Function

        Private Sub Raise(ByVal sEvent As String, ByVal e As EventArgs)
            Dim oHandler As [Delegate] = Nothing
            If oHandlers.TryGetValue(sEvent, oHandler) AndAlso oHandler IsNot Nothing Then oHandler.DynamicInvoke(GetTransparentProxy(), e)
        End Sub

        Public Overrides Function Invoke(ByVal msg As IMessage) As IMessage
            If TypeOf msg Is Activation.IConstructionCallMessage Then
                Return Services.EnterpriseServicesHelper.CreateConstructionReturnMessage(CType(msg, Activation.IConstructionCallMessage), CType(GetTransparentProxy(), MarshalByRefObject))
            End If
            Dim oCall As IMethodCallMessage = CType(msg, IMethodCallMessage)
            Dim oMethod As Reflection.MethodInfo = CType(oCall.MethodBase, Reflection.MethodInfo)
            Dim oResult As Object = Nothing
            Dim sName As String = oCall.MethodName
            If sName.StartsWith("add_") Then
                oHandlers(sName.Substring(4)) = [Delegate].Combine(If(oHandlers.ContainsKey(sName.Substring(4)), oHandlers(sName.Substring(4)), Nothing), CType(oCall.Args(0), [Delegate]))
            ElseIf sName.StartsWith("remove_") AndAlso oHandlers.ContainsKey(sName.Substring(7)) Then
                oHandlers(sName.Substring(7)) = [Delegate].Remove(oHandlers(sName.Substring(7)), CType(oCall.Args(0), [Delegate]))
            ElseIf sName = "Load" OrElse sName = "get_Initialized" Then
                oResult = True
            ElseIf sName = "get_Navigation" Then
                oResult = GetTransparentProxy()
            ElseIf sName = "Go" AndAlso TypeOf oCall.Args(0) Is String Then
                Dim sUrl As String = CStr(oCall.Args(0))
                Dim oStarted As New LoadStartedEventArgs(sUrl, "")
                Raise("LoadStarted", oStarted)
                If Not oStarted.Cancel Then
                    Raise("LoadCommited", New LoadCommitedEventArgs(sUrl))
                    Raise("LoadFinished", New LoadFinishedEventArgs(sUrl))
                End If
            ElseIf oMethod.ReturnType.IsValueType AndAlso oMethod.ReturnType IsNot GetType(Void) Then
                oResult = Activator.CreateInstance(oMethod.ReturnType)
            End If
            Return New ReturnMessage(oResult, Nothing, 0, oCall.LogicalCallContext, oCall)
        End Function
    End Class
End Namespace
