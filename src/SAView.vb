' Outlook-bar entry for the System Administration area, whose button is enabled only when the
' presenter reports access. The presenter is injected through a write-only property that links it
' back to this view, and load is forwarded to it.
Imports TALMEBEX.Infrastructure.Library
Imports SCSFContrib.CompositeUI.WinForms.Workspaces
Imports Microsoft.Practices.CompositeUI.SmartParts
Imports Microsoft.Practices.ObjectBuilder

<SmartPart()> _
Public Class SAView
    Inherits UserControl
    Implements ISAView, Microsoft.Practices.CompositeUI.SmartParts.ISmartPartInfoProvider


#Region "Declarations"

    Private _presenter As SAViewPresenter = Nothing
    Private _access As Boolean
#End Region

#Region "Constructor"

    ''' <summary>
    ''' The framework creates a new presenter and assigns it here; setting View on it gives the
    ''' presenter its reference to this control.
    ''' </summary>
    <CreateNew()> _
    Public WriteOnly Property Presenter() As SAViewPresenter
        Set(ByVal value As SAViewPresenter)
            _presenter = value
            _presenter.View = Me
        End Set
    End Property

    Public Sub New()
      InitializeComponent()
    End Sub

    ''' <summary>
    ''' The presenter runs before base OnLoad, so it is ready before Load event handlers fire.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        _presenter.OnViewReady()
        MyBase.OnLoad(e)
    End Sub

#End Region

#Region "Public Properties"

    Public Property Access() As Boolean Implements ISAView.Access
        Get
            Return _access
        End Get
        Set(ByVal value As Boolean)
            _access = value
        End Set
    End Property
#End Region

#Region "Public Methods"

    Public Function GetSmartPartInfo(ByVal smartPartInfoType As System.Type) As Microsoft.Practices.CompositeUI.SmartParts.ISmartPartInfo Implements Microsoft.Practices.CompositeUI.SmartParts.ISmartPartInfoProvider.GetSmartPartInfo
      ' Access is re-queried each time the info is requested, so the button's Enabled state
      ' reflects current permissions.
      _access = _presenter.GetAccess()

      Dim info As New OutlookBarSmartPartInfo
      info.Title = "System Administration"
      info.EventTopicName = "RequestSA"
      info.PreRequestEventTopicName = "PreRequestSA"
      info.Icon = My.Resources.SystemAdmin48x48
      info.Enabled = _access

      Return info
    End Function
#End Region


End Class
