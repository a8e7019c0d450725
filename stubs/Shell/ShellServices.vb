' Stand-ins for the back-end services the host hands in: they read the data file (see
' ShellData.xml) instead of a server.
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.SecurityController.Interface.BusinessEntities
Imports TALMEBEX.SecurityController.Interface.Services
Imports TALMEBEX.SystemParameterController.Interface.BusinessEntities
Imports TALMEBEX.SystemParameterController.Interface.Services
Imports TALMEBEX.CacheConfigController.Interface.Services

''' <summary>
''' The data file: clinics with their navigation settings, the areas and permission records of
''' the user in each, the system parameters and Connected. It answers as the system parameter,
''' clinic selection and FM cache services.
''' </summary>
Public Class ShellData
    Implements ISystemParameterService, IClinicSelectionService, ICacheConfigService
    Private ReadOnly _root As XElement

    Public Sub New(ByVal path As String)
        _root = XElement.Load(path)
        CurrentClinic = Clinics.First()
    End Sub

    Public Property CurrentClinic() As XElement

    Public ReadOnly Property Clinics() As IEnumerable(Of XElement)
        Get
            Return _root.Elements("Clinic")
        End Get
    End Property

    Public ReadOnly Property Connected() As String
        Get
            Return _root.@Connected
        End Get
    End Property

    ''' <summary>
    ''' A parameter missing from the data file has no character value.
    ''' </summary>
    Public Function GetSystemParameter(ByVal name As String) As SystemParameter Implements ISystemParameterService.GetSystemParameter
        Return New SystemParameter With {.CharacterValue = _root.Elements("Parameter").Where(Function(p) p.@Name = name).Select(Function(p) p.@Value).FirstOrDefault()}
    End Function

    ''' <summary>
    ''' The current clinic's attributes area + "Navigation", area + "ExcludedNodes" and GLDataRecon.
    ''' </summary>
    Public Function IsNavigationEnable(ByVal area As String) As Boolean Implements IClinicSelectionService.IsNavigationEnable
        Return CStr(CurrentClinic.Attribute(area & "Navigation")) = "true"
    End Function

    Public Function NavigationExcludedNodes(ByVal area As String) As String Implements IClinicSelectionService.NavigationExcludedNodes
        Return CStr(CurrentClinic.Attribute(area & "ExcludedNodes"))
    End Function

    Public Function IsGLDataRecon() As Boolean Implements IClinicSelectionService.IsGLDataRecon
        Return CurrentClinic.@GLDataRecon = "true"
    End Function

    ''' <summary>
    ''' Stands in for the server's refresh of the FM cache: it says so on standard output.
    ''' </summary>
    Public Sub GetFMCache() Implements ICacheConfigService.GetFMCache
        Console.WriteLine("FM cache refreshed for clinic " & CurrentClinic.@Name)
    End Sub
End Class

''' <summary>
''' Reads the current clinic's records on first use; ResetSecurity drops them, so the next call
''' reads the clinic then current. Rights letters: E CanEnable, V CanView, U CanUpdate, A IsAdmin.
''' </summary>
Public Class SecurityService
    Implements ISecurityService
    Private ReadOnly _data As ShellData
    Private _clinic As XElement

    Public Sub New(ByVal data As ShellData)
        _data = data
    End Sub

    Private ReadOnly Property Clinic() As XElement
        Get
            If _clinic Is Nothing Then _clinic = New XElement(_data.CurrentClinic)
            Return _clinic
        End Get
    End Property

    Public Function GetMyPermission(ByVal area As String, ByVal unitName As String) As Permission Implements ISecurityService.GetMyPermission
        Dim record As XElement = Clinic.Elements("Permission").FirstOrDefault(Function(p) p.@Area = area AndAlso p.@Unit = unitName)
        If record Is Nothing Then Return Nothing
        Dim rights As String = record.@Rights
        Return New Permission With {.CanEnable = rights.Contains("E"), .CanView = rights.Contains("V"), .CanUpdate = rights.Contains("U"), .IsAdmin = rights.Contains("A")}
    End Function

    Public Function CanIAccessSystemAreas(ByVal area As String) As Boolean Implements ISecurityService.CanIAccessSystemAreas
        Return Clinic.@Areas.Split(" "c).Contains(area)
    End Function

    Public Sub ResetSecurity() Implements ISecurityService.ResetSecurity
        _clinic = Nothing
    End Sub
End Class
