Imports System.Collections
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Activation
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies

Namespace Mono.WebKit

    ''' <summary>
    ''' A browser host for the tests: Mono's WebBrowser loads it when MONO_BROWSER_ENGINE is webkit.
    ''' It renders nothing; the document's HTML and the address navigated to are kept, so DocumentText
    ''' and Url read back what was set.
    ''' </summary>
    <HostProxy()>
    Public Class WebBrowser
        Inherits ContextBoundObject
    End Class

    ''' <summary>
    ''' Placed on the WebBrowser class above, so each New of that ContextBoundObject goes through
    ''' CreateInstance here and yields a proxy instead of a real object.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Class)>
    Public Class HostProxyAttribute
        Inherits ProxyAttribute
        Public Overrides Function CreateInstance(ByVal serverType As Type) As MarshalByRefObject
            ' Each browser starts with its own empty state dictionary; proxies made later for its
            ' interface results share that dictionary.
            Return CType(New Host(serverType, New Dictionary(Of String, Object)).GetTransparentProxy(), MarshalByRefObject)
        End Function
    End Class

    ''' <summary>Answers every call of the browser's interfaces: properties keep what is set.</summary>
    Public Class Host
        Inherits RealProxy
        Implements IRemotingTypeInfo

        ''' <summary>
        ''' Keyed by property name without the accessor prefix, so set_DocumentText and
        ''' get_DocumentText both use the key "DocumentText".
        ''' </summary>
        Private ReadOnly state As Dictionary(Of String, Object)

        Public Sub New(ByVal t As Type, ByVal values As Dictionary(Of String, Object))
            MyBase.New(t)
            state = values
            ' Reported through IRemotingTypeInfo as the proxied type's full name.
            TypeName = t.AssemblyQualifiedName
        End Sub

        Public Property TypeName As String Implements IRemotingTypeInfo.TypeName

        ''' <summary>
        ''' Answering True lets the transparent proxy be cast to any type or interface the caller
        ''' asks for, so no cast fails.
        ''' </summary>
        Public Function CanCastTo(ByVal fromType As Type, ByVal o As Object) As Boolean Implements IRemotingTypeInfo.CanCastTo
            Return True
        End Function

        ''' <summary>
        ''' Checks run in a fixed order: construction, then setters, then getters with a stored
        ''' value, then Go and Load, and last a default chosen by return type.
        ''' </summary>
        Public Overrides Function Invoke(ByVal msg As IMessage) As IMessage
            Dim m As IMethodCallMessage = CType(msg, IMethodCallMessage)
            ' The constructor call is answered with the proxy itself, so the caller's New returns
            ' it.
            If TypeOf msg Is IConstructionCallMessage Then Return New Constructed(GetTransparentProxy())
            Dim mi As Reflection.MethodInfo = CType(m.MethodBase, Reflection.MethodInfo)
            Dim name As String = m.MethodName
            Dim result As Object = Nothing
            If name.StartsWith("set_") Then
                ' The value is the last argument; any earlier index arguments are dropped, so all
                ' indexes of a property share one slot.
                state(name.Substring(4)) = m.GetArg(m.ArgCount - 1)
            ElseIf name.StartsWith("get_") AndAlso state.ContainsKey(name.Substring(4)) Then
                result = state(name.Substring(4))
            ElseIf name = "Go" Then
                ' The address given to Go becomes Url, so reading Url after navigating returns it.
                state("Url") = m.GetArg(0)
            ElseIf name = "Load" Then
                ' Load always reports success.
                result = True
            ElseIf mi.ReturnType.IsInterface Then
                ' Interface results become new proxies over the same state, so a value set through
                ' one interface reads back through another.
                result = New Host(mi.ReturnType, state).GetTransparentProxy()
            ElseIf mi.ReturnType Is GetType(String) Then
                result = ""
            ElseIf mi.ReturnType.IsValueType AndAlso mi.ReturnType IsNot GetType(Void) Then
                ' Value types get their zero value, such as 0 or False; Void and reference types
                ' other than String return Nothing.
                result = Activator.CreateInstance(mi.ReturnType)
            End If
            ' Replies with no out arguments, keeping the caller's call context.
            Return New ReturnMessage(result, Nothing, 0, m.LogicalCallContext, m)
        End Function
    End Class

    ''' <summary>The reply to the constructor call: the proxy itself is the new browser.</summary>
    Friend Class Constructed
        Implements IConstructionReturnMessage

        ''' <summary>
        ''' The transparent proxy returned by the constructor call.
        ''' </summary>
        Private ReadOnly objValue As Object

        Public Sub New(ByVal value As Object)
            objValue = value
        End Sub

        Public ReadOnly Property ReturnValue As Object Implements IMethodReturnMessage.ReturnValue
            Get
                Return objValue
            End Get
        End Property
        ''' <summary>
        ''' Apart from ReturnValue, the members below stay at defaults: Nothing, zero, or empty
        ''' arrays and strings, with MethodName fixed at ".ctor".
        ''' </summary>
        Public ReadOnly Property Exception As Exception Implements IMethodReturnMessage.Exception
        Public ReadOnly Property OutArgCount As Integer Implements IMethodReturnMessage.OutArgCount
        Public ReadOnly Property OutArgs As Object() = {} Implements IMethodReturnMessage.OutArgs
        Public ReadOnly Property ArgCount As Integer Implements IMethodMessage.ArgCount
        Public ReadOnly Property Args As Object() = {} Implements IMethodMessage.Args
        Public ReadOnly Property HasVarArgs As Boolean Implements IMethodMessage.HasVarArgs
        Public ReadOnly Property LogicalCallContext As LogicalCallContext Implements IMethodMessage.LogicalCallContext
        Public ReadOnly Property MethodBase As Reflection.MethodBase Implements IMethodMessage.MethodBase
        Public ReadOnly Property MethodName As String = ".ctor" Implements IMethodMessage.MethodName
        Public ReadOnly Property MethodSignature As Object Implements IMethodMessage.MethodSignature
        Public ReadOnly Property TypeName As String = "" Implements IMethodMessage.TypeName
        Public ReadOnly Property Uri As String = "" Implements IMethodMessage.Uri
        Public ReadOnly Property Properties As IDictionary = New Hashtable() Implements IMessage.Properties

        ''' <summary>
        ''' Reports no out or regular arguments, matching the empty OutArgs and Args.
        ''' </summary>
        Public Function GetOutArg(ByVal argNum As Integer) As Object Implements IMethodReturnMessage.GetOutArg
            Return Nothing
        End Function
        Public Function GetOutArgName(ByVal index As Integer) As String Implements IMethodReturnMessage.GetOutArgName
            Return Nothing
        End Function
        Public Function GetArg(ByVal argNum As Integer) As Object Implements IMethodMessage.GetArg
            Return Nothing
        End Function
        Public Function GetArgName(ByVal index As Integer) As String Implements IMethodMessage.GetArgName
            Return Nothing
        End Function
    End Class

End Namespace
