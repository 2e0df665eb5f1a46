' Stand-in for the browser engine (not a real browser): the class Mono creates.
'
' Mono.WebBrowser.Manager loads the assembly "mono-webkit" when MONO_BROWSER_ENGINE=webkit and
' casts a new Mono.WebKit.WebBrowser to IWebBrowser. That interface has an event whose delegate
' returns a value (CreateNewWindow), which Visual Basic cannot declare, so the object handed to
' Mono is a transparent proxy: it answers IWebBrowser and passes each call on to an Engine by
' the member's name. Subscriptions to events the Engine does not have are accepted and never
' called; any other member the Engine does not have throws NotSupportedException.
Namespace Mono.WebKit

    <EngineProxy>
    Public Class WebBrowser
        Inherits ContextBoundObject
    End Class

    Public Class EngineProxyAttribute
        Inherits ProxyAttribute

        Public Overrides Function CreateInstance(serverType As Type) As MarshalByRefObject
            Return DirectCast(New EngineProxy(serverType).GetTransparentProxy(), MarshalByRefObject)
        End Function
    End Class

    Friend Class EngineProxy
        Inherits RealProxy
        Implements IRemotingTypeInfo

        Private ReadOnly target As New Engine()
        Private typeNameValue As String

        Friend Sub New(serverType As Type)
            MyBase.New(serverType)
        End Sub

        Public Overrides Function Invoke(msg As IMessage) As IMessage
            Dim construction As IConstructionCallMessage = TryCast(msg, IConstructionCallMessage)
            If construction IsNot Nothing Then
                Return Runtime.Remoting.Services.EnterpriseServicesHelper.CreateConstructionReturnMessage(
                    construction, DirectCast(GetTransparentProxy(), MarshalByRefObject))
            End If
            Dim c As IMethodCallMessage = DirectCast(msg, IMethodCallMessage)
            Dim types As Type() = DirectCast(c.MethodBase, Reflection.MethodBase).GetParameters().Select(Function(p) p.ParameterType).ToArray()
            Dim m As Reflection.MethodInfo = GetType(Engine).GetMethod(c.MethodName, types)
            If m Is Nothing Then
                If c.MethodName.StartsWith("add_") OrElse c.MethodName.StartsWith("remove_") Then
                    Return New ReturnMessage(Nothing, Nothing, 0, c.LogicalCallContext, c)
                End If
                Return New ReturnMessage(New NotSupportedException("mono-webkit: " & c.MethodName), c)
            End If
            Try
                Return New ReturnMessage(m.Invoke(target, c.Args), Nothing, 0, c.LogicalCallContext, c)
            Catch ex As Reflection.TargetInvocationException
                Return New ReturnMessage(ex.InnerException, c)
            End Try
        End Function

        Public Function CanCastTo(fromType As Type, o As Object) As Boolean Implements IRemotingTypeInfo.CanCastTo
            Return fromType Is GetType(IWebBrowser) OrElse fromType.IsAssignableFrom(GetType(WebBrowser))
        End Function

        Public Property TypeName As String Implements IRemotingTypeInfo.TypeName
            Get
                Return typeNameValue
            End Get
            Set(value As String)
                typeNameValue = value
            End Set
        End Property
    End Class

End Namespace
