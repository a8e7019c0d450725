' Stand-in for the shell's main form: File menu, Change Clinic menu, status bar and the
' outlook bar "LeftWorkspace"; the rest of the window stays empty.
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.Commands
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports Microsoft.Practices.CompositeUI.SmartParts
Imports SCSFContrib.CompositeUI.WinForms.Workspaces
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.SecurityController.Interface.Services

Public Class ShellForm
    Inherits Form

#Region "Declarations"
    Private ReadOnly _workItem As WorkItem
    Private ReadOnly _data As ShellData
    Private ReadOnly _fileMenu As New ToolStripMenuItem("&File")
    Private ReadOnly _clinicMenu As New ToolStripMenuItem("&Change Clinic")
    Private ReadOnly _status As New ToolStripStatusLabel()
    Private ReadOnly _leftWorkspace As New OutlookBarWorkspace With {.Dock = DockStyle.Left, .Width = 260}
    Private _currentArea As String = ""
#End Region

    Public Sub New(ByVal workItem As WorkItem, ByVal data As ShellData)
        _workItem = workItem
        _data = data
        Text = "Shell"
        Size = New Size(900, 720)

        _fileMenu.DropDownItems.Add("E&xit", Nothing, Sub() Close())
        For Each clinic As XElement In data.Clinics
            Dim code As String = clinic.@Code
            _clinicMenu.DropDownItems.Add(clinic.@Name, Nothing, Sub() ChangeClinic(code))
        Next
        Dim menu As New MenuStrip()
        menu.Items.AddRange(New ToolStripItem() {_fileMenu, _clinicMenu})
        Dim statusBar As New StatusStrip()
        statusBar.Items.Add(_status)
        Controls.Add(_leftWorkspace)
        Controls.Add(menu)
        Controls.Add(statusBar)
        MainMenuStrip = menu

        ' The Change Clinic menu follows the command, which the area enables once it is ready.
        Dim changeClinicCommand As Command = workItem.Commands("Change Clinic")
        AddHandler changeClinicCommand.Changed, Sub() _clinicMenu.Enabled = (changeClinicCommand.Status = CommandStatus.Enabled)
        changeClinicCommand.Status = CommandStatus.Disabled

        workItem.BuildUp(Me)
        workItem.Workspaces.Add(_leftWorkspace, "LeftWorkspace")
    End Sub

    ''' <summary>
    ''' Plain bar entries, with no content, for the other areas the module names.
    ''' </summary>
    Public Sub AddAreaEntries()
        For Each area As String In New String() {"CS", "OP", "FN", "FM", "VM", "Scheduler", "Reports"}
            _leftWorkspace.Show(New AreaEntry(area))
        Next
    End Sub

    ''' <summary>
    ''' The picked clinic becomes current, the security service forgets the rights it read, and
    ''' ClinicChanged carries the current area.
    ''' </summary>
    Private Sub ChangeClinic(ByVal code As String)
        _data.CurrentClinic = _data.Clinics.First(Function(c) c.@Code = code)
        _workItem.Services.Get(Of ISecurityService)().ResetSecurity()
        _workItem.EventTopics("ClinicChanged").Fire(Me, New EventArgs(Of String)(_currentArea))
    End Sub

#Region "Event Subscribers"
    <EventSubscription("RequestSA"), EventSubscription("RequestCS"), EventSubscription("RequestOP"), _
     EventSubscription("RequestFN"), EventSubscription("RequestFM"), EventSubscription("RequestVM"), _
     EventSubscription("RequestScheduler"), EventSubscription("RequestReports")> _
    Public Sub OnRequestArea(ByVal sender As Object, ByVal e As System.EventArgs)
        _currentArea = DirectCast(sender, OutlookBarSmartPartInfo).EventTopicName.Substring("Request".Length)
        _workItem.EventTopics("BeforeLoad" & _currentArea).Fire(Me, System.EventArgs.Empty)
        _workItem.EventTopics("Load" & _currentArea).Fire(Me, System.EventArgs.Empty)
    End Sub

    <EventSubscription("StatusUpdate", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnStatusUpdate(ByVal sender As Object, ByVal e As EventArgs(Of String))
        _status.Text = e.Data
    End Sub

    <EventSubscription("FileMenuUpdate", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnFileMenuUpdate(ByVal sender As Object, ByVal e As EventArgs(Of ToolStripMenuItem))
        _fileMenu.DropDownItems.Insert(0, e.Data)
    End Sub

    <EventSubscription("FileMenuDelete", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnFileMenuDelete(ByVal sender As Object, ByVal e As EventArgs(Of String))
        For Each item As ToolStripItem In _fileMenu.DropDownItems.Cast(Of ToolStripItem)().Where(Function(i) i.Text = e.Data).ToList()
            _fileMenu.DropDownItems.Remove(item)
        Next
    End Sub
#End Region

    Private Class AreaEntry
        Implements ISmartPartInfoProvider
        Private ReadOnly _area As String

        Public Sub New(ByVal area As String)
            _area = area
        End Sub

        Public Function GetSmartPartInfo(ByVal smartPartInfoType As Type) As ISmartPartInfo Implements ISmartPartInfoProvider.GetSmartPartInfo
            Return New OutlookBarSmartPartInfo With {.Title = _area, .EventTopicName = "Request" & _area, .PreRequestEventTopicName = "PreRequest" & _area}
        End Function
    End Class

End Class
