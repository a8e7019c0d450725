' Drives a navigation tree of setup screens by turning node clicks into globally scoped
' event-broker publications and by reacting to global events that steer the tree. The view calls
' LoadModules with a node name and a unit name. The presenter then brackets the dispatch with
' LockMouse/UnLockMouse and puts the unit name into one reused EventArgs(Of String). It raises the
' event whose topic matches the node name. The subscriptions for survey, local agency and clinic
' IDs store the received Guid in the root work item's Items under a fixed key, replacing any
' earlier value, and then select the matching node. Permission helpers ask the security service
' about the "SA" area, and the parameter properties read system parameters fresh on every access.
Imports TALMEBEX.Infrastructure.Library
Imports Microsoft.Practices.CompositeUI.EventBroker

Public Class NavigationViewPresenter
	Inherits Infrastructure.Interface.Presenter(Of INavigationView)

	''' <summary>
	''' Shared argument for every event raised from LoadModules. It is created on the first call and
	''' then mutated in place, so a subscriber that keeps the reference will see its Data
	''' overwritten by the next call's unit name.
	''' </summary>
	Private _loadEventArgs As TALMEBEX.Infrastructure.Interface.EventArgs(Of String)

#Region "View Constructors"

	''' <summary>
	''' After the base setup finishes, this enables the "Change Clinic" command on this presenter's
	''' work item, so the command is enabled whenever this view becomes ready.
	''' </summary>
	Public Overrides Sub OnViewReady()
		MyBase.OnViewReady()
		MyBase.WorkItem.Commands("Change Clinic").Status = Microsoft.Practices.CompositeUI.Commands.CommandStatus.Enabled
	End Sub

	''' <summary>
	''' Lets the view ask to close through the base presenter's CloseView rather than closing
	''' itself.
	''' </summary>
	Public Sub OnCloseView()
		CloseView()
	End Sub

#End Region

#Region "Event Publish"

	''' <summary>
	''' Subscribers are matched by the topic string in the attribute, not by the event's name
	''' (LoadErrorLogs, for example, publishes on "Event Logs"). Every topic here is Global, so
	''' subscribers in any work item receive it.
	''' </summary>
	<EventPublication("Messages", PublicationScope.Global)> _
	Public Event LoadMessages As EventHandler(Of System.EventArgs)

	<EventPublication("Close", PublicationScope.Global)> _
	Public Event MoveFromView As EventHandler(Of Infrastructure.Interface.EventArgs(Of Boolean))

	''' <summary>
	''' Raised by CanMoveFromView; the Boolean payload starts True and subscribers may set it to
	''' False to keep the user on the current screen.
	''' </summary>
	<EventPublication("CloseYourView", PublicationScope.Global)> _
	Public Event CloseYourView As EventHandler(Of Infrastructure.Interface.EventArgs(Of Boolean))

	<EventPublication("Error Messages", PublicationScope.Global)> _
	Public Event LoadErrorMessages As EventHandler(Of EventArgs)

	<EventPublication("Authorization Keys", PublicationScope.Global)> _
	Public Event LoadAuthorizationKeys As EventHandler(Of EventArgs)

	<EventPublication("Broadcast Message Setup", PublicationScope.Global)> _
	Public Event LoadBroadcastMessage As EventHandler(Of EventArgs)

	<EventPublication("New Local Agency", PublicationScope.Global)> _
	Public Event LoadNewLocalAgencies As EventHandler(Of EventArgs)
	<EventPublication("Search Local Agencies", PublicationScope.Global)> _
	Public Event LoadSearchLocalAgencies As EventHandler(Of EventArgs)

	<EventPublication("Search Clinics", PublicationScope.Global)> _
	Public Event LoadSASearchClinic As EventHandler(Of EventArgs)
	<EventPublication("New Clinic", PublicationScope.Global)> _
	Public Event LoadSANewClinic As EventHandler(Of EventArgs)

	<EventPublication("Event Logs", PublicationScope.Global)> _
	Public Event LoadErrorLogs As EventHandler(Of EventArgs)
	<EventPublication("Error Log PopUp", PublicationScope.Global)> _
	Public Event LoadErrorLogPopUp As EventHandler(Of EventArgs)

	<EventPublication("Set Search Survey ID", PublicationScope.Global)> _
	Public Event LoadSAViewSearchResultWithID As EventHandler(Of Infrastructure.Interface.EventArgs(Of Guid, String))
	<EventPublication("Set Search LA ID", PublicationScope.Global)> _
	Public Event LoadSAViewLocalAgencyResultWithID As EventHandler(Of Infrastructure.Interface.EventArgs(Of Guid))

	<EventPublication("System Parameters", PublicationScope.Global)> _
	Public Event LoadSystemParameters As EventHandler(Of EventArgs)

	<EventPublication("Active Sessions", PublicationScope.Global)> _
	Public Event LoadActiveSessions As EventHandler(Of EventArgs)

	<EventPublication("List Management", PublicationScope.Global)> _
	Public Event LoadListManagement As EventHandler(Of EventArgs)

	<EventPublication("UI Output Templates", PublicationScope.Global)> _
	Public Event LoadUIOutputTemplates As EventHandler(Of EventArgs)

	<EventPublication("Unit Permission / Role Relationship", PublicationScope.Global)> _
	Public Event LoadUnitAndRolePermission As EventHandler(Of EventArgs)

	<EventPublication("Set SA Clinic ID", PublicationScope.Global)> _
	Public Event LoadSAViewSearchClinicWithID As EventHandler(Of Infrastructure.Interface.EventArgs(Of Guid))

	<EventPublication("Assigned Staff Persons", PublicationScope.Global)> _
	Public Event LoadAssignedStaffPersons As EventHandler(Of EventArgs)

	<EventPublication("Search Users", PublicationScope.Global)> _
	Public Event LoadSearchUsers As EventHandler(Of EventArgs)

	<EventPublication("User Properties", PublicationScope.Global)> _
	Public Event LoadUserProperties As EventHandler(Of EventArgs)

	<EventPublication("User Clinic Permissions", PublicationScope.Global)> _
	Public Event LoadUserClinicPermissions As EventHandler(Of EventArgs)

	<EventPublication("Set New User ID", PublicationScope.Global)> _
	Public Event LoadNewUserID As EventHandler(Of EventArgs)

	<EventPublication("UI Output Clinic Service Images", PublicationScope.Global)> _
	Public Event LoadUIOutputClinicServicesImages As EventHandler(Of EventArgs)

	<EventPublication("Serialized Inventory Setup", PublicationScope.Global)> _
	Public Event LoadSerializedInventorySetup As EventHandler(Of EventArgs)

	<EventPublication("New User", PublicationScope.Global)> _
	Public Event LoadnewUser As EventHandler(Of EventArgs)

	''' <summary>
	''' The "User Details" topic, along with the "Security" and "FMNP" topics below, is raised from
	''' RaiseViewEvents with a fresh System.EventArgs, not from LoadModules.
	''' </summary>
	<EventPublication("User Details", PublicationScope.Global)> _
	Public Event userDetailsSelected As EventHandler(Of EventArgs)

	<EventPublication("Security", PublicationScope.Global)> _
	Public Event securitySelected As EventHandler(Of EventArgs)

	<EventPublication("FMNP", PublicationScope.Global)> _
	Public Event FarmersMarketSelected As EventHandler(Of EventArgs)

	<EventPublication("Batch Log Viewer", PublicationScope.Global)> _
	Public Event LoadBatchLogViewer As EventHandler(Of EventArgs)

	<EventPublication("Batch Log Viewer PopUp", PublicationScope.Global)> _
	Public Event LoadBatchLogViewerPopup As EventHandler(Of Infrastructure.Interface.EventArgs(Of Guid))

	<EventPublication("Synch Admin", PublicationScope.Global)> _
	Public Event LoadSynchAdmin As EventHandler(Of EventArgs)

	<EventPublication("Synch Log Viewer", PublicationScope.Global)> _
	Public Event LoadSynchLogViewer As EventHandler(Of EventArgs)

	<EventPublication("EBT Online File Sequence", PublicationScope.Global)> _
	Public Event LoadEBTFileSequenceNumbers As EventHandler(Of EventArgs)

	<EventPublication("EBT Message Log Viewer", PublicationScope.Global)> _
	Public Event LoadEBTMessageLogViewer As EventHandler(Of EventArgs)

	''' <summary>
	''' Topics declared with EventArgs(Of String) hand their subscribers the unit name passed to
	''' LoadModules as typed data.
	''' </summary>
	<EventPublication("Emergency Preparation", PublicationScope.Global)> _
	Public Event LoadEmergencyPreparation As EventHandler(Of Infrastructure.Interface.EventArgs(Of String))

	<EventPublication("Growing Season Detail", PublicationScope.Global)> _
	Public Event LoadGrowingSeasonDetail As EventHandler(Of Infrastructure.Interface.EventArgs(Of String))

	<EventPublication("Eligibility Assessment", PublicationScope.Global)> _
	Public Event LoadEligibilityAssessment As EventHandler(Of Infrastructure.Interface.EventArgs(Of String))

	<EventPublication("Local Agency Shipments", PublicationScope.Global)> _
	Public Event LoadLocalAgencyShipments As EventHandler(Of Infrastructure.Interface.EventArgs(Of String))

	<EventPublication("Income Guidelines", PublicationScope.Global)> _
	Public Event LoadIncomeGuidelines As EventHandler(Of Infrastructure.Interface.EventArgs(Of String))

	<EventPublication("Interview Starters / Prompts Setup", PublicationScope.Global)> _
	Public Event LoadInterviewStarters As EventHandler(Of Infrastructure.Interface.EventArgs(Of String))

	<EventPublication("Other Program Participation", PublicationScope.Global)> _
	Public Event LoadOtherPrograms As EventHandler(Of Infrastructure.Interface.EventArgs(Of String))

	<EventPublication("Organizations", PublicationScope.Global)> _
	Public Event LoadOrganizations As EventHandler(Of Infrastructure.Interface.EventArgs(Of String))

	<EventPublication("Nutrition Education Topics", PublicationScope.Global)> _
	Public Event LoadNutEduTopics As EventHandler(Of Infrastructure.Interface.EventArgs(Of String))

	<EventPublication("NE Sub-Topics and Counseling Points", PublicationScope.Global)> _
	Public Event LoadNutEduSubTopics As EventHandler(Of Infrastructure.Interface.EventArgs(Of String))

	<EventPublication("Nutrition Education Class Titles", PublicationScope.Global)> _
	Public Event LoadNutEduClassTitles As EventHandler(Of Infrastructure.Interface.EventArgs(Of String))

	<EventPublication("New Survey", PublicationScope.Global)> _
	Public Event LoadNewSurvey As EventHandler(Of Infrastructure.Interface.EventArgs(Of String))

	<EventPublication("Search Surveys", PublicationScope.Global)> _
	Public Event LoadSurveySearch As EventHandler(Of Infrastructure.Interface.EventArgs(Of String))

	<EventPublication("Risk Codes", PublicationScope.Global)> _
	Public Event LoadRiskCode As EventHandler(Of Infrastructure.Interface.EventArgs(Of String))

	<EventPublication("NE Topics and Pamphlets", PublicationScope.Global)> _
	Public Event LoadNETopicsandPamphlets As EventHandler(Of Infrastructure.Interface.EventArgs(Of String))

	<EventPublication("Waiting List", PublicationScope.Global)> _
	Public Event LoadWaitingList As EventHandler(Of Infrastructure.Interface.EventArgs(Of String))

	<EventPublication("Signature Pad Text", PublicationScope.Global)> _
	Public Event LoadSignaturePadText As EventHandler(Of Infrastructure.Interface.EventArgs(Of String))

	<EventPublication("Merge Utility", PublicationScope.Global)> _
	Public Event LoadMergeUtility As EventHandler(Of Infrastructure.Interface.EventArgs(Of String))

	<EventPublication("Card Reader Display Text", PublicationScope.Global)> _
	Public Event LoadCardReaderDisplayText As EventHandler(Of Infrastructure.Interface.EventArgs(Of String))

	<EventPublication("Master Schedule/Template", PublicationScope.Global)> _
	Public Event LoadMasterSchedule As EventHandler(Of EventArgs)

	<EventPublication("WIC Appointment Details", PublicationScope.Global)> _
	Public Event LoadWICAppointmentDetails As EventHandler(Of EventArgs)

	<EventPublication("Processing Standards", PublicationScope.Global)> _
	Public Event LoadProcessingStandards As EventHandler(Of EventArgs)

	<EventPublication("Vendor Violations", PublicationScope.Global)> _
	Public Event LoadViolations As EventHandler(Of EventArgs)

	<EventPublication("Vendor High Risks", PublicationScope.Global)> _
	Public Event LoadHighRisks As EventHandler(Of EventArgs)

	<EventPublication("Peer Groups - Min and Max Values", PublicationScope.Global)> _
	Public Event LoadPGMinMax As EventHandler(Of EventArgs)

	<EventPublication("Peer Group - Weighting Factors", PublicationScope.Global)> _
	Public Event LoadPGWeightFactors As EventHandler(Of EventArgs)

	<EventPublication("Institutions", PublicationScope.Global)> _
	Public Event LoadInstitutions As EventHandler(Of EventArgs)

	<EventPublication("Error Codes", PublicationScope.Global)> _
	Public Event LoadClaimErrorCodes As EventHandler(Of EventArgs)

	<EventPublication("Vendor Status Codes", PublicationScope.Global)> _
	Public Event LoadVendorStatusCodes As EventHandler(Of EventArgs)

	<EventPublication("Vendor Status Code Change Reason PopUp", PublicationScope.Global)> _
	Public Event LoadChangeReasonPopup As EventHandler(Of Infrastructure.Interface.EventArgs(Of Guid))

	<EventPublication("Staff Setup", PublicationScope.Global)> _
	Public Event LoadStaffSetup As EventHandler(Of EventArgs)

	<EventPublication("Non-Serialized Inventory Setup", PublicationScope.Global)> _
	Public Event LoadNonSerializedInventorySetup As EventHandler(Of EventArgs)

	<EventPublication("Time Study Setup", PublicationScope.Global)> _
	Public Event LoadTimeStudySetup As EventHandler(Of EventArgs)

	<EventPublication("Clinic Educators", PublicationScope.Global)> _
	Public Event LoadClinicEducators As EventHandler(Of EventArgs)


	<EventPublication("BF PC Setup", PublicationScope.Global)> _
	Public Event LoadBFPCSetup As EventHandler(Of EventArgs)

	<EventPublication("BF PC Documentation Setup", PublicationScope.Global)> _
	Public Event LoadBFPCDocumentationSetup As EventHandler(Of EventArgs)

	<EventPublication("Clinic Staffing Profile", PublicationScope.Global)> _
	Public Event LoadClinicStaffingProfile As EventHandler(Of EventArgs)

#End Region

#Region "Event Subscribers"

	''' <summary>
	''' The Guid is kept in the root work item's Items under "SurveyID". Runs on the UI thread
	''' because it drives the view.
	''' </summary>
	<EventSubscription("Set SA Search Survey ID", Thread:=ThreadOption.UserInterface)> _
	Public Sub OnShowSurvey(ByVal sender As Object, ByVal e As Infrastructure.Interface.EventArgs(Of Guid))
		' The old entry is removed first so Add never meets an existing "SurveyID" key. For
		' example, if G1 is stored and G2 arrives, G1 is removed and G2 added, so
		' Items("SurveyID") now yields G2.
		If WorkItem.RootWorkItem.Items.Contains("SurveyID") Then
			WorkItem.RootWorkItem.Items.Remove(WorkItem.RootWorkItem.Items("SurveyID"))
		End If
		WorkItem.RootWorkItem.Items.Add(e.Data, "SurveyID")

		' EnableNode(False) runs before SelectNode, so the node is already in its disabled state
		' when the selection is made.
		View.EnableNode("New Survey", False)
		View.SelectNode("New Survey")
	End Sub

	''' <summary>
	''' Same replace-then-select sequence as OnShowSurvey, keyed "LocalAgencyID" and steering to the
	''' "New Local Agency" node.
	''' </summary>
	<EventSubscription("Set SA LA ID", Thread:=ThreadOption.UserInterface)> _
	Public Sub OnShowLocalAgency(ByVal sender As Object, ByVal e As Infrastructure.Interface.EventArgs(Of Guid))
		If WorkItem.RootWorkItem.Items.Contains("LocalAgencyID") Then
			WorkItem.RootWorkItem.Items.Remove(WorkItem.RootWorkItem.Items("LocalAgencyID"))
		End If
		WorkItem.RootWorkItem.Items.Add(e.Data, "LocalAgencyID")

		View.EnableNode("New Local Agency", False)
		View.SelectNode("New Local Agency")
	End Sub

	''' <summary>
	''' Same replace-then-select sequence, keyed "ClinicID" and steering to the "New Clinic" node;
	''' the subscribed topic is "Set Clinic ID".
	''' </summary>
	<EventSubscription("Set Clinic ID", Thread:=ThreadOption.UserInterface)> _
	Public Sub OnShowClinic(ByVal sender As Object, ByVal e As Infrastructure.Interface.EventArgs(Of Guid))
		If WorkItem.RootWorkItem.Items.Contains("ClinicID") Then
			WorkItem.RootWorkItem.Items.Remove(WorkItem.RootWorkItem.Items("ClinicID"))
		End If
		WorkItem.RootWorkItem.Items.Add(e.Data, "ClinicID")

		View.EnableNode("New Clinic", False)
		View.SelectNode("New Clinic")
	End Sub

	''' <summary>
	''' The Guid in e.Data is not stored or read here; the handler only moves the tree to "User
	''' Properties".
	''' </summary>
	<EventSubscription("Set New User ID", Thread:=ThreadOption.UserInterface)> _
	Public Sub OnShowNewUser(ByVal sender As Object, ByVal e As Infrastructure.Interface.EventArgs(Of Guid))
		View.SelectNode("User Properties")
	End Sub

	''' <summary>
	''' First names the node and Second gives the Boolean state handed to the view. LoadModules also
	''' calls this handler directly, without going through the event broker.
	''' </summary>
	<EventSubscription("Toggle Treeview Node", Thread:=ThreadOption.UserInterface)> _
	Public Sub OnToggleTreenode(ByVal sender As Object, ByVal data As Infrastructure.Interface.EventArgs(Of String, Boolean))
		View.ToggleNode(data.First, data.Second)
	End Sub

	''' <summary>
	''' BeforeProcess and AfterProcess pair up so the view can show a busy state for the span of a
	''' longer operation; both are marshalled to the UI thread.
	''' </summary>
	<EventSubscription("BeforeProcess", Thread:=ThreadOption.UserInterface)> _
	Public Sub OnBeforeProcess(ByVal sender As Object, ByVal e As System.EventArgs)
		View.ProcessIsOn(True)
	End Sub
	<EventSubscription("AfterProcess", Thread:=ThreadOption.UserInterface)> _
	Public Sub OnAfterProcess(ByVal sender As Object, ByVal e As System.EventArgs)
		View.ProcessIsOn(False)
	End Sub
#End Region

#Region "Methods"

	''' <summary>
	''' Only "Security", "User Details" and "FMNP" raise anything; any other name falls through the
	''' Select Case and does nothing. The comparison follows the project's Option Compare setting.
	''' </summary>
	Public Sub RaiseViewEvents(ByVal eventName As String)
		Select Case eventName
			Case "Security"
				RaiseEvent securitySelected(Me, New System.EventArgs)
			Case "User Details"
				RaiseEvent userDetailsSelected(Me, New System.EventArgs)
			Case "FMNP"
				RaiseEvent FarmersMarketSelected(Me, New System.EventArgs)

		End Select
	End Sub

	''' <summary>
	''' Starts with True and lets CloseYourView subscribers overwrite Data. Because they all share
	''' one object, the last writer decides: if one handler sets False and a later one sets True,
	''' the result is True. Only handlers that finish before RaiseEvent returns can affect the
	''' answer; with no subscribers the result is True.
	''' </summary>
	Public Function CanMoveFromView() As Boolean
		Dim ea As New Infrastructure.Interface.EventArgs(Of Boolean)(True)

		RaiseEvent CloseYourView(Me, ea)

		Return ea.Data
	End Function

	''' <summary>
	''' Looks up the security service from the work item on each call and forwards the reset to it;
	''' nothing is cached in the presenter.
	''' </summary>
	Public Sub ResetSecurity()
		WorkItem.Services.Get(Of SecurityController.Interface.Services.ISecurityService)().ResetSecurity()

	End Sub

	''' <summary>
	''' Asks for the caller's permission on unit name in area "SA" and returns CanEnable. When the
	''' service returns Nothing, execution reaches End Function and the Boolean default False is
	''' returned, so an unknown unit reads as not enabled.
	''' </summary>
	Public Function GetAccessToUnit(ByVal name As String) As Boolean
		Dim permission As SecurityController.Interface.BusinessEntities.Permission
		permission = WorkItem.Services.Get(Of SecurityController.Interface.Services.ISecurityService)().GetMyPermission("SA", name)
		If Not permission Is Nothing Then
			Return permission.CanEnable
		End If

	End Function

	''' <summary>
	''' Same lookup as GetAccessToUnit but returns CanUpdate; a missing permission likewise yields
	''' False.
	''' </summary>
	Public Function GetUpdateAccessToUnit(ByVal name As String) As Boolean
		Dim permission As SecurityController.Interface.BusinessEntities.Permission
		permission = WorkItem.Services.Get(Of SecurityController.Interface.Services.ISecurityService)().GetMyPermission("SA", name)
		If Not permission Is Nothing Then
			Return permission.CanUpdate
		End If

	End Function
	''' <summary>
	''' Same lookup again, returning CanView; a Nothing permission falls through to False.
	''' </summary>
	Public Function GetViewAccessToUnit(ByVal name As String) As Boolean
		Dim permission As SecurityController.Interface.BusinessEntities.Permission
		permission = WorkItem.Services.Get(Of SecurityController.Interface.Services.ISecurityService)().GetMyPermission("SA", name)
		If Not permission Is Nothing Then
			Return permission.CanView
		End If

	End Function

	''' <summary>
	''' Returns the raw CharacterValue of the parameter without interpreting it; the caller decides
	''' what the string means. It is re-read from the service on every access.
	''' </summary>
	Friend ReadOnly Property StateUseFarmersMarket() As String
		Get
			Return WorkItem.Services.Get(Of SystemParameterController.Interface.Services.ISystemParameterService)().GetSystemParameter("ClinicServices.UseFarmersMarket").CharacterValue
		End Get
	End Property

	''' <summary>
	''' Reads "System.UseEmergencyPreparedness" fresh each time and returns its character value
	''' unchanged.
	''' </summary>
	Friend ReadOnly Property StateEmergencyPreparedness() As String
		Get
			Return WorkItem.Services.Get(Of SystemParameterController.Interface.Services.ISystemParameterService)().GetSystemParameter("System.UseEmergencyPreparedness").CharacterValue
		End Get
	End Property

	''' <summary>
	''' Reads "System.FoodBenefitDeliveryMethod" fresh each time; the meaning of the returned string
	''' is left to the caller.
	''' </summary>
	Friend ReadOnly Property StateFoodDeliveryType() As String
		Get
			Return WorkItem.Services.Get(Of SystemParameterController.Interface.Services.ISystemParameterService)().GetSystemParameter("System.FoodBenefitDeliveryMethod").CharacterValue
		End Get
	End Property

	''' <summary>
	''' Reads "EBT.EBTDeliveryMethod" fresh each time and returns its character value as is.
	''' </summary>
	Friend ReadOnly Property EBTDeliveryMethod() As String
		Get
			Return WorkItem.Services.Get(Of SystemParameterController.Interface.Services.ISystemParameterService)().GetSystemParameter("EBT.EBTDeliveryMethod").CharacterValue
		End Get
	End Property

	''' <summary>
	''' Dispatches a node selection to the screen that handles it. For example, nodeName "Risk
	''' Codes" with unitName "U1" sets the shared args' Data to "U1" and raises LoadRiskCode on
	''' topic "Risk Codes". A name with no case raises nothing but still locks and unlocks. nodeName
	''' must not be Nothing, because each case calls nodeName.Equals.
	''' </summary>
	Public Sub LoadModules(ByVal nodeName As String, ByVal unitName As String)
		' UnLockMouse at the end is reached only when every raised handler returns normally, since
		' nothing here catches an exception.
		LockMouse()

		' Lazy creation on the first call; later calls only overwrite Data, so the same instance
		' reaches every subscriber.
		If _loadEventArgs Is Nothing Then
			_loadEventArgs = New Infrastructure.Interface.EventArgs(Of String)(unitName)
		Else
			_loadEventArgs.Data = unitName
		End If

		' Select Case True runs the first case whose expression is True. Every case compares, with
		' ordinal case-sensitive String.Equals, against the same string its event is published
		' under.
		Select Case True
			Case nodeName.Equals("Authorization Keys")
				RaiseEvent LoadAuthorizationKeys(Me, _loadEventArgs)
			Case nodeName.Equals("Master Schedule/Template")
				RaiseEvent LoadMasterSchedule(Me, _loadEventArgs)
			Case nodeName.Equals("Processing Standards")
				RaiseEvent LoadProcessingStandards(Me, _loadEventArgs)
			Case nodeName.Equals("Emergency Preparation")
				RaiseEvent LoadEmergencyPreparation(Me, _loadEventArgs)
			Case nodeName.Equals("Growing Season Detail")
				RaiseEvent LoadGrowingSeasonDetail(Me, _loadEventArgs)
			Case nodeName.Equals("Eligibility Assessment")
				RaiseEvent LoadEligibilityAssessment(Me, _loadEventArgs)
			Case nodeName.Equals("Local Agency Shipments")
				RaiseEvent LoadLocalAgencyShipments(Me, _loadEventArgs)
			Case nodeName.Equals("Income Guidelines")
				RaiseEvent LoadIncomeGuidelines(Me, _loadEventArgs)
			Case nodeName.Equals("Broadcast Message Setup")
				RaiseEvent LoadBroadcastMessage(Me, _loadEventArgs)
			Case nodeName.Equals("Interview Starters / Prompts Setup")
				RaiseEvent LoadInterviewStarters(Me, _loadEventArgs)
			Case nodeName.Equals("Merge Utility")
				RaiseEvent LoadMergeUtility(Me, _loadEventArgs)
			Case nodeName.Equals("Other Program Participation")
				RaiseEvent LoadOtherPrograms(Me, _loadEventArgs)
			Case nodeName.Equals("Organizations")
				RaiseEvent LoadOrganizations(Me, _loadEventArgs)
			Case nodeName.Equals("Error Messages")
				RaiseEvent LoadErrorMessages(Me, _loadEventArgs)
			Case nodeName.Equals("Nutrition Education Topics")
				RaiseEvent LoadNutEduTopics(Me, _loadEventArgs)
			Case nodeName.Equals("NE Sub-Topics and Counseling Points")
				RaiseEvent LoadNutEduSubTopics(Me, _loadEventArgs)
			Case nodeName.Equals("List Management")
				RaiseEvent LoadListManagement(Me, _loadEventArgs)
			Case nodeName.Equals("Nutrition Education Class Titles")
				RaiseEvent LoadNutEduClassTitles(Me, _loadEventArgs)
			Case nodeName.Equals("Messages")
				RaiseEvent LoadMessages(Me, _loadEventArgs)
			Case nodeName.Equals("Risk Codes")
				RaiseEvent LoadRiskCode(Me, _loadEventArgs)
			Case nodeName.Equals("New Survey")
				RaiseEvent LoadNewSurvey(Me, _loadEventArgs)
			Case nodeName.Equals("Search Surveys")
				RaiseEvent LoadSurveySearch(Me, _loadEventArgs)
			Case nodeName.Equals("NE Topics and Pamphlets")
				RaiseEvent LoadNETopicsandPamphlets(Me, _loadEventArgs)
			Case nodeName.Equals("New Local Agency")
				RaiseEvent LoadNewLocalAgencies(Me, _loadEventArgs)
			Case nodeName.Equals("Search Local Agencies")
				RaiseEvent LoadSearchLocalAgencies(Me, _loadEventArgs)
			Case nodeName.Equals("System Parameters")
				RaiseEvent LoadSystemParameters(Me, _loadEventArgs)
			Case nodeName.Equals("Active Sessions")
				RaiseEvent LoadActiveSessions(Me, _loadEventArgs)
			Case nodeName.Equals("Event Logs")
				RaiseEvent LoadErrorLogs(Me, _loadEventArgs)
			Case nodeName.Equals("Vendor Violations")
				RaiseEvent LoadViolations(Me, _loadEventArgs)
			Case nodeName.Equals("WIC Appointment Details")
				RaiseEvent LoadWICAppointmentDetails(Me, _loadEventArgs)
			Case nodeName.Equals("Vendor High Risks")
				RaiseEvent LoadHighRisks(Me, _loadEventArgs)
			Case nodeName.Equals("Waiting List")
				RaiseEvent LoadWaitingList(Me, _loadEventArgs)
			Case nodeName.Equals("UI Output Templates")
				RaiseEvent LoadUIOutputTemplates(Me, _loadEventArgs)
			Case nodeName.Equals("Signature Pad Text")
				RaiseEvent LoadSignaturePadText(Me, _loadEventArgs)
			Case nodeName.Equals("Card Reader Display Text")
				RaiseEvent LoadCardReaderDisplayText(Me, _loadEventArgs)
			Case nodeName.Equals("Unit Permission / Role Relationship")
				RaiseEvent LoadUnitAndRolePermission(Me, _loadEventArgs)
			Case nodeName.Equals("Assigned Staff Persons")
				RaiseEvent LoadAssignedStaffPersons(Me, _loadEventArgs)
			Case nodeName.Equals("Staff Setup")
				RaiseEvent LoadStaffSetup(Me, _loadEventArgs)
			Case nodeName.Equals("Search Clinics")
				RaiseEvent LoadSASearchClinic(Me, _loadEventArgs)
			Case nodeName.Equals("New Clinic")
				RaiseEvent LoadSANewClinic(Me, _loadEventArgs)
			Case nodeName.Equals("Non-Serialized Inventory Setup")
				RaiseEvent LoadNonSerializedInventorySetup(Me, _loadEventArgs)
			Case nodeName.Equals("Clinic Educators")
				RaiseEvent LoadClinicEducators(Me, _loadEventArgs)
			Case nodeName.Equals("BF PC Setup")
				RaiseEvent LoadBFPCSetup(Me, _loadEventArgs)
			Case nodeName.Equals("Time Study Setup")
				RaiseEvent LoadTimeStudySetup(Me, _loadEventArgs)
			Case nodeName.Equals("Search Users")
				RaiseEvent LoadSearchUsers(Me, _loadEventArgs)
			Case nodeName.Equals("New User")
				' "New User" is the only case that also changes the tree. It calls the toggle
				' handler directly with the node key "nodeUserDetails" and True before publishing,
				' so the tree is updated before LoadnewUser subscribers run.
				OnToggleTreenode(Me, New TALMEBEX.Infrastructure.Interface.EventArgs(Of String, Boolean)("nodeUserDetails", True))
				RaiseEvent LoadnewUser(Me, _loadEventArgs)
			Case nodeName.Equals("User Properties")
				RaiseEvent LoadUserProperties(Me, _loadEventArgs)
			Case nodeName.Equals("User Clinic Permissions")
				RaiseEvent LoadUserClinicPermissions(Me, _loadEventArgs)
			Case nodeName.Equals("UI Output Clinic Service Images")
				RaiseEvent LoadUIOutputClinicServicesImages(Me, _loadEventArgs)
			Case nodeName.Equals("Serialized Inventory Setup")
				RaiseEvent LoadSerializedInventorySetup(Me, _loadEventArgs)

			' Each of these later cases follows the same pattern: the node name equals the topic,
			' and the shared unit-name args are passed along.
			Case nodeName.Equals("BF PC Documentation Setup")
				RaiseEvent LoadBFPCDocumentationSetup(Me, _loadEventArgs)

			Case nodeName.Equals("Clinic Staffing Profile")
				RaiseEvent LoadClinicStaffingProfile(Me, _loadEventArgs)

			Case nodeName.Equals("Peer Groups - Min and Max Values")
				RaiseEvent LoadPGMinMax(Me, _loadEventArgs)

			Case nodeName.Equals("Peer Group - Weighting Factors")
				RaiseEvent LoadPGWeightFactors(Me, _loadEventArgs)

			Case nodeName.Equals("Batch Log Viewer")
				RaiseEvent LoadBatchLogViewer(Me, _loadEventArgs)

			Case nodeName.Equals("Institutions")
				RaiseEvent LoadInstitutions(Me, _loadEventArgs)

			Case nodeName.Equals("Error Codes")
				RaiseEvent LoadClaimErrorCodes(Me, _loadEventArgs)

			Case nodeName.Equals("Vendor Status Codes")
				RaiseEvent LoadVendorStatusCodes(Me, _loadEventArgs)

			Case nodeName.Equals("Synch Admin")
				RaiseEvent LoadSynchAdmin(Me, _loadEventArgs)

			Case nodeName.Equals("Synch Log Viewer")
				RaiseEvent LoadSynchLogViewer(Me, _loadEventArgs)

			Case nodeName.Equals("EBT Message Log Viewer")
				RaiseEvent LoadEBTMessageLogViewer(Me, _loadEventArgs)

			Case nodeName.Equals("EBT Online File Sequence")
				RaiseEvent LoadEBTFileSequenceNumbers(Me, _loadEventArgs)

		End Select

		' Pairs with the LockMouse call at the start of the method and runs after whichever event
		' was raised has returned.
		UnLockMouse()


	End Sub

#End Region

End Class
