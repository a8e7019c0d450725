' Stand-in for CAB's WorkItem and ObjectBuilder: only the members that the module, its
' infrastructure and the shell stand-in call, written from those callers.
Imports Microsoft.Practices.CompositeUI.Collections
Imports Microsoft.Practices.CompositeUI.Commands
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports Microsoft.Practices.CompositeUI.SmartParts
Imports Microsoft.Practices.ObjectBuilder

Namespace Microsoft.Practices.CompositeUI

    ''' <summary>
    ''' The container of the shell: services, items, smart parts, workspaces, commands and event
    ''' topics. Objects built here get their dependencies injected and their topics wired.
    ''' </summary>
    Public Class WorkItem

#Region "Declarations"
        Private ReadOnly _services As New ServiceCollection()
        Private ReadOnly _items As ManagedObjectCollection
        Private ReadOnly _smartParts As ManagedObjectCollection
        Private ReadOnly _workspaces As WorkspaceCollection
        Private ReadOnly _commands As New Dictionary(Of String, Command)
        Private ReadOnly _eventTopics As New Dictionary(Of String, EventTopic)
#End Region

        Public Sub New()
            _items = New ManagedObjectCollection(Me)
            _smartParts = New ManagedObjectCollection(Me)
            _workspaces = New WorkspaceCollection(Me)
        End Sub

#Region "Public Properties"
        ''' <summary>
        ''' The shell has one work item, so it is its own root.
        ''' </summary>
        Public ReadOnly Property RootWorkItem() As WorkItem
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Services() As ServiceCollection
            Get
                Return _services
            End Get
        End Property

        Public ReadOnly Property Items() As ManagedObjectCollection
            Get
                Return _items
            End Get
        End Property

        Public ReadOnly Property SmartParts() As ManagedObjectCollection
            Get
                Return _smartParts
            End Get
        End Property

        Public ReadOnly Property Workspaces() As WorkspaceCollection
            Get
                Return _workspaces
            End Get
        End Property

        ''' <summary>
        ''' One Command for each name, made on first use.
        ''' </summary>
        Public ReadOnly Property Commands(ByVal name As String) As Command
            Get
                If Not _commands.ContainsKey(name) Then _commands.Add(name, New Command())
                Return _commands(name)
            End Get
        End Property

        ''' <summary>
        ''' One EventTopic for each topic name, made on first use.
        ''' </summary>
        Public ReadOnly Property EventTopics(ByVal topic As String) As EventTopic
            Get
                If Not _eventTopics.ContainsKey(topic) Then _eventTopics.Add(topic, New EventTopic(topic))
                Return _eventTopics(topic)
            End Get
        End Property
#End Region

#Region "Building"
        Public Function BuildNew(ByVal type As Type) As Object
            Return BuildUp(Activator.CreateInstance(type))
        End Function

        ''' <summary>
        ''' Injects [ServiceDependency] properties (the work item itself, or the registered service),
        ''' builds a new object for each [CreateNew] property, then wires publications, subscriptions
        ''' and command handlers. A control's subscriptions, and those of the objects made for it, end
        ''' when it is disposed.
        ''' </summary>
        Public Function BuildUp(ByVal item As Object) As Object
            Dim built As New List(Of Object)
            built.Add(item)
            For Each prop As PropertyInfo In item.GetType().GetProperties()
                If prop.IsDefined(GetType(ServiceDependencyAttribute), True) Then
                    prop.SetValue(item, If(prop.PropertyType Is GetType(WorkItem), Me, _services.Get(prop.PropertyType)), Nothing)
                ElseIf prop.IsDefined(GetType(CreateNewAttribute), True) Then
                    Dim part As Object = BuildNew(prop.PropertyType)
                    built.Add(part)
                    prop.SetValue(item, part, Nothing)
                End If
            Next
            Wire(item)
            If TypeOf item Is System.ComponentModel.Component Then
                AddHandler DirectCast(item, System.ComponentModel.Component).Disposed, _
                    Sub() built.ForEach(Sub(target) _eventTopics.Values.ToList().ForEach(Sub(topic) topic.RemoveSubscriptions(target)))
            End If
            Return item
        End Function

        Private Sub Wire(ByVal item As Object)
            Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
            For Each info As EventInfo In item.GetType().GetEvents(flags)
                For Each publication As EventPublicationAttribute In info.GetCustomAttributes(GetType(EventPublicationAttribute), True)
                    info.AddEventHandler(item, [Delegate].CreateDelegate(info.EventHandlerType, EventTopics(publication.Topic), GetType(EventTopic).GetMethod("Fire")))
                Next
            Next
            For Each method As MethodInfo In item.GetType().GetMethods(flags)
                For Each subscription As EventSubscriptionAttribute In method.GetCustomAttributes(GetType(EventSubscriptionAttribute), True)
                    EventTopics(subscription.Topic).AddSubscription(item, method, subscription.Thread)
                Next
                For Each handler As CommandHandlerAttribute In method.GetCustomAttributes(GetType(CommandHandlerAttribute), True)
                    Commands(handler.CommandName).AddHandler(item, method)
                Next
            Next
        End Sub
#End Region

    End Class

    ''' <summary>
    ''' Services by their registered type.
    ''' </summary>
    Public Class ServiceCollection
        Private ReadOnly _services As New Dictionary(Of Type, Object)

        Public Sub Add(Of TService)(ByVal service As TService)
            _services(GetType(TService)) = service
        End Sub

        Public Function [Get](Of TService)() As TService
            Return [Get](Of TService)(False)
        End Function

        ''' <summary>
        ''' With ensureExists a missing service throws instead of giving Nothing.
        ''' </summary>
        Public Function [Get](Of TService)(ByVal ensureExists As Boolean) As TService
            If ensureExists AndAlso Not _services.ContainsKey(GetType(TService)) Then
                Throw New InvalidOperationException("Service " & GetType(TService).FullName & " is not registered.")
            End If
            Return DirectCast([Get](GetType(TService)), TService)
        End Function

        Public Function [Get](ByVal serviceType As Type) As Object
            Dim service As Object = Nothing
            _services.TryGetValue(serviceType, service)
            Return service
        End Function
    End Class

    ''' <summary>
    ''' Started by the module loader: built by the work item, then Load is called once.
    ''' </summary>
    Public MustInherit Class ModuleInit
        Public Overridable Sub Load()
        End Sub
    End Class

    <AttributeUsage(AttributeTargets.Property)> _
    Public Class ServiceDependencyAttribute
        Inherits Attribute
    End Class

End Namespace

Namespace Microsoft.Practices.CompositeUI.Collections

    ''' <summary>
    ''' Objects by id. Add refuses an id already in use.
    ''' </summary>
    Public Class ManagedObjectCollection
        Private ReadOnly _workItem As WorkItem
        Private ReadOnly _items As New Dictionary(Of String, Object)

        Friend Sub New(ByVal workItem As WorkItem)
            _workItem = workItem
        End Sub

        Public Sub Add(ByVal item As Object, ByVal id As String)
            _items.Add(id, item)
        End Sub

        Public Function AddNew(Of T)() As T
            Dim item As T = DirectCast(_workItem.BuildNew(GetType(T)), T)
            _items.Add(Guid.NewGuid().ToString(), item)
            Return item
        End Function

        Public Function Contains(ByVal id As String) As Boolean
            Return _items.ContainsKey(id)
        End Function

        Public Function [Get](ByVal id As String) As Object
            Return _items(id)
        End Function

        Default Public ReadOnly Property Item(ByVal id As String) As Object
            Get
                Return _items(id)
            End Get
        End Property

        Public Sub Remove(ByVal item As Object)
            For Each id As String In _items.Where(Function(pair) pair.Value.Equals(item)).Select(Function(pair) pair.Key).ToList()
                _items.Remove(id)
            Next
        End Sub
    End Class

    ''' <summary>
    ''' Workspaces by name; an added workspace is built up, so it can fire topics.
    ''' </summary>
    Public Class WorkspaceCollection
        Inherits Dictionary(Of String, IWorkspace)
        Private ReadOnly _workItem As WorkItem

        Friend Sub New(ByVal workItem As WorkItem)
            _workItem = workItem
        End Sub

        Public Overloads Sub Add(ByVal workspace As IWorkspace, ByVal name As String)
            _workItem.BuildUp(workspace)
            MyBase.Add(name, workspace)
        End Sub
    End Class

End Namespace

Namespace Microsoft.Practices.ObjectBuilder
    <AttributeUsage(AttributeTargets.Property)> _
    Public Class CreateNewAttribute
        Inherits Attribute
    End Class
End Namespace
