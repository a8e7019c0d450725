' Stand-in for CAB's event broker and commands: topics by name, reached by every built object.

Namespace Microsoft.Practices.CompositeUI.EventBroker

    Public Enum PublicationScope
        [Global]
    End Enum

    Public Enum ThreadOption
        ''' <summary>
        ''' This stub has no Background option, unlike CAB, which can run a subscriber on a
        ''' background thread.
        ''' </summary>
        Publisher
        UserInterface
    End Enum

    <AttributeUsage(AttributeTargets.Event)> _
    Public Class EventPublicationAttribute
        Inherits Attribute
        Public ReadOnly Topic As String

        ''' <summary>
        ''' The scope argument is ignored, so every publication reaches all subscribers of its topic
        ''' in this stub, whereas CAB can limit it to the publisher's work item or its descendants.
        ''' </summary>
        Public Sub New(ByVal topic As String, ByVal scope As PublicationScope)
            Me.Topic = topic
        End Sub
    End Class

    <AttributeUsage(AttributeTargets.Method, AllowMultiple:=True)> _
    Public Class EventSubscriptionAttribute
        Inherits Attribute
        Public ReadOnly Topic As String
        Public Property Thread() As ThreadOption

        Public Sub New(ByVal topic As String)
            Me.Topic = topic
        End Sub
    End Class

    ''' <summary>
    ''' One topic: Fire calls every subscription with the sender and args as raised, so a
    ''' subscriber may change the args for the publisher to read back.
    ''' </summary>
    Public Class EventTopic
        Private ReadOnly _name As String
        Private ReadOnly _subscriptions As New List(Of Tuple(Of Object, MethodInfo, ThreadOption))

        Friend Sub New(ByVal name As String)
            _name = name
        End Sub

        Public Sub Fire(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim data As PropertyInfo = If(e Is Nothing, Nothing, e.GetType().GetProperty("Data"))
            ' Each firing is written to the console here, which CAB does not do.
            Console.WriteLine("Topic: " & _name & If(data Is Nothing, "", " Data: " & Convert.ToString(data.GetValue(e, Nothing))))
            For Each subscription In _subscriptions.ToArray()
                Dim target As Tuple(Of Object, MethodInfo, ThreadOption) = subscription
                Dim invoke As MethodInvoker = Sub() target.Item2.Invoke(target.Item1, New Object() {sender, e})
                Dim ui As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault()
                If target.Item3 = ThreadOption.UserInterface AndAlso ui IsNot Nothing AndAlso ui.InvokeRequired Then
                    ui.Invoke(invoke)
                Else
                    invoke()
                End If
            Next
        End Sub

        Friend Sub AddSubscription(ByVal target As Object, ByVal method As MethodInfo, ByVal thread As ThreadOption)
            _subscriptions.Add(Tuple.Create(target, method, thread))
        End Sub

        Friend Sub RemoveSubscriptions(ByVal target As Object)
            _subscriptions.RemoveAll(Function(subscription) subscription.Item1 Is target)
        End Sub
    End Class

End Namespace

Namespace Microsoft.Practices.CompositeUI.Commands

    Public Enum CommandStatus
        Enabled
        Disabled
    End Enum

    <AttributeUsage(AttributeTargets.Method)> _
    Public Class CommandHandlerAttribute
        Inherits Attribute
        Public ReadOnly CommandName As String

        Public Sub New(ByVal commandName As String)
            Me.CommandName = commandName
        End Sub
    End Class

    ''' <summary>
    ''' A named command: Execute runs every [CommandHandler] method; the host follows Status.
    ''' </summary>
    Public Class Command
        Private _status As CommandStatus = CommandStatus.Enabled
        Private ReadOnly _handlers As New List(Of KeyValuePair(Of Object, MethodInfo))

        Public Event Changed As EventHandler

        Public Property Status() As CommandStatus
            Get
                Return _status
            End Get
            Set(ByVal value As CommandStatus)
                _status = value
                RaiseEvent Changed(Me, System.EventArgs.Empty)
            End Set
        End Property

        Public Sub Execute()
            For Each handler As KeyValuePair(Of Object, MethodInfo) In _handlers
                handler.Value.Invoke(handler.Key, If(handler.Value.GetParameters().Length = 0, Nothing, New Object() {Me, System.EventArgs.Empty}))
            Next
        End Sub

        Friend Sub [AddHandler](ByVal target As Object, ByVal method As MethodInfo)
            _handlers.Add(New KeyValuePair(Of Object, MethodInfo)(target, method))
        End Sub
    End Class

End Namespace
