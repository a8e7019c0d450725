Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports TALMEBEX.SystemParameterController.Interface.Services

Namespace Infrastructure.[Interface]

    ''' <summary>
    ''' Base of the module's presenters: the work item is injected by the builder and the view sets
    ''' itself through View.
    ''' </summary>
    Public MustInherit Class Presenter(Of TView)

#Region "Declarations"
        Private ReadOnly _mouseLock As New MouseLock()
#End Region

#Region "Events"
        <EventPublication("StatusUpdate", PublicationScope.Global)> _
        Public Event BusinessAreaMessage As EventHandler(Of EventArgs(Of String))
#End Region

#Region "Public Properties"
        <ServiceDependency()> _
        Public Property WorkItem() As WorkItem

        Public Property View() As TView
#End Region

#Region "Methods"
        Public Overridable Sub OnViewReady()
        End Sub

        ''' <summary>
        ''' The view leaves the workspace that shows it.
        ''' </summary>
        Protected Sub CloseView()
            For Each workspace As Microsoft.Practices.CompositeUI.SmartParts.IWorkspace In WorkItem.Workspaces.Values
                workspace.Close(View)
            Next
        End Sub

        ''' <summary>
        ''' Wait cursor, and mouse clicks are ignored until UnLockMouse.
        ''' </summary>
        Protected Sub LockMouse()
            Cursor.Current = Cursors.WaitCursor
            Application.AddMessageFilter(_mouseLock)
        End Sub

        Protected Sub UnLockMouse()
            Application.RemoveMessageFilter(_mouseLock)
            Cursor.Current = Cursors.Default
        End Sub

        ''' <summary>
        ''' Publishes the area's message, the system parameter "area.BusinessAreaMessage", on the
        ''' status bar; a blank message shows nothing.
        ''' </summary>
        Protected Sub ShowBusinessAreaMessage(ByVal area As String)
            Dim message As String = WorkItem.Services.Get(Of ISystemParameterService)().GetSystemParameter(area & ".BusinessAreaMessage").CharacterValue
            If Not String.IsNullOrWhiteSpace(message) Then
                RaiseEvent BusinessAreaMessage(Me, New EventArgs(Of String)(message))
            End If
        End Sub
#End Region

        ''' <summary>
        ''' Drops the mouse button messages, WM_LBUTTONDOWN to WM_MBUTTONDBLCLK.
        ''' </summary>
        Private Class MouseLock
            Implements IMessageFilter

            Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
                Return m.Msg >= &H201 AndAlso m.Msg <= &H209
            End Function
        End Class

    End Class

    Public Class EventArgs(Of T)
        Inherits System.EventArgs

        Public Sub New(ByVal data As T)
            Me.Data = data
        End Sub

        Public Property Data() As T
    End Class

    Public Class EventArgs(Of T1, T2)
        Inherits System.EventArgs

        Public Sub New(ByVal first As T1, ByVal second As T2)
            Me.First = first
            Me.Second = second
        End Sub

        Public ReadOnly Property First() As T1
        Public ReadOnly Property Second() As T2
    End Class

    Public Module WICExtensions
        ''' <summary>
        ''' Equal, ignoring case.
        ''' </summary>
        <System.Runtime.CompilerServices.Extension()> _
        Public Function EqualsMe(ByVal value As String, ByVal other As String) As Boolean
            Return String.Equals(value, other, StringComparison.OrdinalIgnoreCase)
        End Function
    End Module

End Namespace

Namespace Infrastructure.[Interface].Services

    ''' <summary>
    ''' The current clinic's navigation settings; the host hands it in.
    ''' </summary>
    Public Interface IClinicSelectionService
        Function IsNavigationEnable(ByVal area As String) As Boolean
        Function NavigationExcludedNodes(ByVal area As String) As String
        Function IsGLDataRecon() As Boolean
    End Interface

End Namespace
