' 002_MailBee: the event providers that the runtime makes, as each events interface's
' ComEventInterface names, when a WithEvents or += on the component adds or removes a handler.
Public Class EventProviderTests

    <TestCase(GetType(MailBee._IIMAP4Events_Event)), TestCase(GetType(MailBee._IPOP3Events_Event)), TestCase(GetType(MailBee._ISMTPEvents_Event))>
    Public Sub RemovingAHandlerThatWasNeverAddedChangesNothing(events As Type)
        ' No handler is added, so the provider never asks its container for a connection point.
        Dim provider = Activator.CreateInstance(events.GetCustomAttribute(Of Runtime.InteropServices.ComEventInterfaceAttribute)().EventProvider,
            BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic, Nothing, New Object() {Nothing}, Nothing)

        For Each [event] In events.GetEvents()
            Dim parameters = [event].EventHandlerType.GetMethod("Invoke").GetParameters().Select(
                Function(parameter) Linq.Expressions.Expression.Parameter(parameter.ParameterType))
            Dim handler = Linq.Expressions.Expression.Lambda([event].EventHandlerType, Linq.Expressions.Expression.Empty(), parameters).Compile()
            Assert.DoesNotThrow(Sub() [event].RemoveEventHandler(provider, handler), [event].Name)
        Next
    End Sub

End Class
