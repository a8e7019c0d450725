Imports TALMEBEX

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NavigationView
    Inherits TALMEBEX.Infrastructure.Library.WicNavigationView

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Authorization Keys")
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Batch Log Viewer")
        Dim TreeNode3 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Broadcast Message Setup")
        Dim TreeNode4 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Search Clinics")
        Dim TreeNode5 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("New Clinic")
        Dim TreeNode6 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Clinics", New System.Windows.Forms.TreeNode() {TreeNode4, TreeNode5})
        Dim TreeNode7 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("EBT Message Log Viewer")
        Dim TreeNode8 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("EBT Online File Sequence")
        Dim TreeNode9 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Error Messages")
        Dim TreeNode10 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("List Management")
        Dim TreeNode11 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Search Local Agencies")
        Dim TreeNode12 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("New Local Agency")
        Dim TreeNode13 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Local Agencies", New System.Windows.Forms.TreeNode() {TreeNode11, TreeNode12})
        Dim TreeNode14 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Messages")
        Dim TreeNode15 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Synch Admin")
        Dim TreeNode16 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Synch Log Viewer")
        Dim TreeNode17 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Synchronization", New System.Windows.Forms.TreeNode() {TreeNode15, TreeNode16})
        Dim TreeNode18 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("System Parameters")
        Dim TreeNode19 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Active Sessions")
        Dim TreeNode20 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Event Logs")
        Dim TreeNode21 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("System Monitoring", New System.Windows.Forms.TreeNode() {TreeNode19, TreeNode20})
        Dim TreeNode22 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Unit Permission / Role Relationship")
        Dim TreeNode23 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Assigned Staff Persons")
        Dim TreeNode24 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Security", New System.Windows.Forms.TreeNode() {TreeNode22, TreeNode23})
        Dim TreeNode25 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("UI Output Templates")
        Dim TreeNode26 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("UI Output Clinic Service Images")
        Dim TreeNode27 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("UI Output Management", New System.Windows.Forms.TreeNode() {TreeNode25, TreeNode26})
        Dim TreeNode28 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Search Users")
        Dim TreeNode29 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("New User")
        Dim TreeNode30 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("User Properties")
        Dim TreeNode31 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("User Clinic Permissions")
        Dim TreeNode32 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("User Details", New System.Windows.Forms.TreeNode() {TreeNode30, TreeNode31})
        Dim TreeNode33 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Users", New System.Windows.Forms.TreeNode() {TreeNode28, TreeNode29, TreeNode32})
        Dim TreeNode34 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("System-Wide Administration", New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode2, TreeNode3, TreeNode6, TreeNode7, TreeNode8, TreeNode9, TreeNode10, TreeNode13, TreeNode14, TreeNode17, TreeNode18, TreeNode21, TreeNode24, TreeNode27, TreeNode33})
        Dim TreeNode35 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("BF PC Documentation Setup")
        Dim TreeNode36 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("BF PC Setup")
        Dim TreeNode37 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Card Reader Display Text")
        Dim TreeNode38 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Clinic Educators")
        Dim TreeNode39 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Clinic Staffing Profile")
        Dim TreeNode40 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Emergency Preparation")
        Dim TreeNode41 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Growing Season Detail")
        Dim TreeNode42 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Eligibility Assessment")
        Dim TreeNode43 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Local Agency Shipments")
        Dim TreeNode44 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("FMNP", New System.Windows.Forms.TreeNode() {TreeNode41, TreeNode42, TreeNode43})
        Dim TreeNode45 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Income Guidelines")
        Dim TreeNode46 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Interview Starters / Prompts Setup")
        Dim TreeNode47 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Merge Utility")
        Dim TreeNode48 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Nutrition Education Class Titles")
        Dim TreeNode49 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Nutrition Education Topics")
        Dim TreeNode50 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("NE Sub-Topics and Counseling Points")
        Dim TreeNode51 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("NE Topics and Pamphlets")
        Dim TreeNode52 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Organizations")
        Dim TreeNode53 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Other Program Participation")
        Dim TreeNode54 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Risk Codes")
        Dim TreeNode55 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Signature Pad Text")
        Dim TreeNode56 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Search Surveys")
        Dim TreeNode57 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("New Survey")
        Dim TreeNode58 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Surveys", New System.Windows.Forms.TreeNode() {TreeNode56, TreeNode57})
        Dim TreeNode59 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Waiting List")
        Dim TreeNode60 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Clinic Services Administration", New System.Windows.Forms.TreeNode() {TreeNode35, TreeNode36, TreeNode37, TreeNode38, TreeNode39, TreeNode40, TreeNode44, TreeNode45, TreeNode46, TreeNode47, TreeNode48, TreeNode49, TreeNode50, TreeNode51, TreeNode52, TreeNode53, TreeNode54, TreeNode55, TreeNode58, TreeNode59})
        Dim TreeNode61 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Non-Serialized Inventory Setup")
        Dim TreeNode62 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Staff Setup")
        Dim TreeNode63 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Time Study Setup")
        Dim TreeNode64 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Serialized Inventory Setup")
        Dim TreeNode65 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Operations Administration", New System.Windows.Forms.TreeNode() {TreeNode61, TreeNode62, TreeNode63, TreeNode64})
        Dim TreeNode66 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Master Schedule/Template")
        Dim TreeNode67 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Processing Standards")
        Dim TreeNode68 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("WIC Appointment Details")
        Dim TreeNode69 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Scheduler Administration", New System.Windows.Forms.TreeNode() {TreeNode66, TreeNode67, TreeNode68})
        Dim TreeNode70 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Vendor Violations")
        Dim TreeNode71 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Vendor High Risks")
        Dim TreeNode72 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Peer Groups - Min and Max Values")
        Dim TreeNode73 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Peer Group - Weighting Factors")
        Dim TreeNode74 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Institutions")
        Dim TreeNode75 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Error Codes")
        Dim TreeNode76 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Vendor Status Codes")
        Dim TreeNode77 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Vendor Management Administration", New System.Windows.Forms.TreeNode() {TreeNode70, TreeNode71, TreeNode72, TreeNode73, TreeNode74, TreeNode75, TreeNode76})
        Me.tvwSAMenu = New System.Windows.Forms.TreeView()
        Me.extMine = New TALMEBEX.Infrastructure.Control.WICExtender(Me.components)
        Me.SuspendLayout()
        '
        'tvwSAMenu
        '
        Me.tvwSAMenu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwSAMenu.ForeColor = System.Drawing.Color.Black
        Me.tvwSAMenu.Location = New System.Drawing.Point(0, 0)
        Me.tvwSAMenu.Name = "tvwSAMenu"
        TreeNode1.Name = "nodeAuthorizationKeys"
        TreeNode1.Tag = "Authorization Keys"
        TreeNode1.Text = "Authorization Keys"
        TreeNode2.Name = "NodeBatchLogViewer"
        TreeNode2.Tag = "Batch Log Viewer"
        TreeNode2.Text = "Batch Log Viewer"
        TreeNode3.Name = "nodeBraodcastMessage"
        TreeNode3.Tag = "Broadcast Message Setup"
        TreeNode3.Text = "Broadcast Message Setup"
        TreeNode4.Name = "nodeSearchClinics"
        TreeNode4.Tag = "Search Clinics"
        TreeNode4.Text = "Search Clinics"
        TreeNode5.Name = "nodeNewClinic"
        TreeNode5.Tag = "New Clinic"
        TreeNode5.Text = "New Clinic"
        TreeNode6.Name = "nodeClinics"
        TreeNode6.Tag = "Clinic Details"
        TreeNode6.Text = "Clinics"
        TreeNode7.Name = "nodeEBTMessageLog"
        TreeNode7.Tag = "EBT Message Log Viewer"
        TreeNode7.Text = "EBT Message Log Viewer"
        TreeNode8.Name = "nodeEBTOnlineFileSequence"
        TreeNode8.Tag = "EBT File Sequence Numbers"
        TreeNode8.Text = "EBT Online File Sequence"
        TreeNode9.Name = "nodeErrorMessage"
        TreeNode9.Tag = "Error Messages"
        TreeNode9.Text = "Error Messages"
        TreeNode10.Name = "nodeListManagement"
        TreeNode10.Tag = "List Management"
        TreeNode10.Text = "List Management"
        TreeNode11.Name = "nodeLocalAgenciesSearch"
        TreeNode11.Tag = "Search Local Agencies"
        TreeNode11.Text = "Search Local Agencies"
        TreeNode12.Name = "nodeNewLocalAgency"
        TreeNode12.Tag = ""
        TreeNode12.Text = "New Local Agency"
        TreeNode13.Name = "nodeLocalAgencies"
        TreeNode13.Tag = "Local Agency Details"
        TreeNode13.Text = "Local Agencies"
        TreeNode14.Name = "NodeMessages"
        TreeNode14.Tag = "Messages"
        TreeNode14.Text = "Messages"
        TreeNode15.Name = "nodeSynchAdmin"
        TreeNode15.Tag = "Synch Admin"
        TreeNode15.Text = "Synch Admin"
        TreeNode16.Name = "nodeSynchLogViewer"
        TreeNode16.Tag = "Synch Log Viewer"
        TreeNode16.Text = "Synch Log Viewer"
        TreeNode17.Name = "nodeSynchronization"
        TreeNode17.Tag = "Synchronization"
        TreeNode17.Text = "Synchronization"
        TreeNode18.Name = "nodeSystemParameters"
        TreeNode18.Tag = "System Parameters"
        TreeNode18.Text = "System Parameters"
        TreeNode19.Name = "nodeActiveSessions"
        TreeNode19.Tag = "Active Sessions"
        TreeNode19.Text = "Active Sessions"
        TreeNode20.Name = "nodeErrorLogs"
        TreeNode20.Tag = "Event Logs"
        TreeNode20.Text = "Event Logs"
        TreeNode21.Name = "nodeSystemMonitoring"
        TreeNode21.Tag = "Show - System Monitoring - Active Sessions"
        TreeNode21.Text = "System Monitoring"
        TreeNode22.Name = "nodeUnitPermissionRolePermission"
        TreeNode22.Tag = "Unit Permission / Role Relationship"
        TreeNode22.Text = "Unit Permission / Role Relationship"
        TreeNode23.Name = "nodeAssignedStaffPersons"
        TreeNode23.Tag = "Assigned Staff Persons"
        TreeNode23.Text = "Assigned Staff Persons"
        TreeNode24.Name = "nodeSecurity"
        TreeNode24.Tag = ""
        TreeNode24.Text = "Security"
        TreeNode25.Name = "nodeUIOutputTemplates"
        TreeNode25.Tag = "UI Output Templates"
        TreeNode25.Text = "UI Output Templates"
        TreeNode26.Name = "nodeUIOuputClinicServicesImages"
        TreeNode26.Tag = "UI Output Clinic Service Images"
        TreeNode26.Text = "UI Output Clinic Service Images"
        TreeNode27.Name = "nodeUIOutputManagement"
        TreeNode27.Tag = ""
        TreeNode27.Text = "UI Output Management"
        TreeNode28.Name = "nodeSearchUsers"
        TreeNode28.Tag = "Search Users"
        TreeNode28.Text = "Search Users"
        TreeNode29.Name = "nodeNewUser"
        TreeNode29.Tag = "New User"
        TreeNode29.Text = "New User"
        TreeNode30.Name = "nodeUserProperties"
        TreeNode30.Tag = "User Properties"
        TreeNode30.Text = "User Properties"
        TreeNode31.Name = "nodeUserClinicPermissions"
        TreeNode31.Tag = "User Clinic Permissions"
        TreeNode31.Text = "User Clinic Permissions"
        TreeNode32.Name = "nodeUserDetails"
        TreeNode32.Tag = "User Properties"
        TreeNode32.Text = "User Details"
        TreeNode33.Name = "nodeUsers"
        TreeNode33.Tag = "Search Users"
        TreeNode33.Text = "Users"
        TreeNode34.ForeColor = System.Drawing.Color.Black
        TreeNode34.Name = "nodeSystemWide"
        TreeNode34.Tag = ""
        TreeNode34.Text = "System-Wide Administration"
        TreeNode35.Name = "nodeBFPCDocumentation"
        TreeNode35.Tag = "BF PC Documentation Setup"
        TreeNode35.Text = "BF PC Documentation Setup"
        TreeNode36.Name = "nodeBFPCsetup"
        TreeNode36.Tag = "BF PC Setup"
        TreeNode36.Text = "BF PC Setup"
        TreeNode37.Name = "nodeCardReaderDisplayText"
        TreeNode37.Tag = "Card Reader Display Text"
        TreeNode37.Text = "Card Reader Display Text"
        TreeNode38.Name = "nodeClinicEducators"
        TreeNode38.Tag = "Clinic Educators"
        TreeNode38.Text = "Clinic Educators"
        TreeNode39.Name = "nodeClinicStaffingProfile"
        TreeNode39.Tag = "Clinic Staffing Profile"
        TreeNode39.Text = "Clinic Staffing Profile"
        TreeNode40.Name = "nodeEmergenyPreparation"
        TreeNode40.Tag = "Emergency Preparation"
        TreeNode40.Text = "Emergency Preparation"
        TreeNode41.Name = "nodeGrowingSeasonDetail"
        TreeNode41.Tag = "Growing Season Detail"
        TreeNode41.Text = "Growing Season Detail"
        TreeNode42.Name = "nodeEligibilityAssessment"
        TreeNode42.Tag = "Eligibility Assessment"
        TreeNode42.Text = "Eligibility Assessment"
        TreeNode43.Name = "nodeLocalAgencyShipments"
        TreeNode43.Tag = "Local Agency Shipments"
        TreeNode43.Text = "Local Agency Shipments"
        TreeNode44.Name = "nodeFMNP"
        TreeNode44.Text = "FMNP"
        TreeNode45.Name = "nodeIncomeGuidelines"
        TreeNode45.Tag = "Income Guidelines"
        TreeNode45.Text = "Income Guidelines"
        TreeNode46.Name = "nodeInterviewStarter"
        TreeNode46.Tag = "Interview Starters / Prompts Setup"
        TreeNode46.Text = "Interview Starters / Prompts Setup"
        TreeNode47.Name = "nodeMergeUtility"
        TreeNode47.Tag = "Merge Utility"
        TreeNode47.Text = "Merge Utility"
        TreeNode48.Name = "NutEduClsTitles"
        TreeNode48.Tag = "Nutrition Education Class Titles"
        TreeNode48.Text = "Nutrition Education Class Titles"
        TreeNode49.Name = "nodeNutEduTopic"
        TreeNode49.Tag = "Nutrition Education Topics"
        TreeNode49.Text = "Nutrition Education Topics"
        TreeNode50.Name = "nodeSubTopicsConselingPoints"
        TreeNode50.Tag = "Nutrition Education Sub-Topics and Counseling Pts"
        TreeNode50.Text = "NE Sub-Topics and Counseling Points"
        TreeNode51.Name = "nodeNETopicsandPamphlets"
        TreeNode51.Tag = "NE Topics and Pamphlets"
        TreeNode51.Text = "NE Topics and Pamphlets"
        TreeNode52.Name = "nodeOrganizations"
        TreeNode52.Tag = "Organizations"
        TreeNode52.Text = "Organizations"
        TreeNode53.Name = "nodeOtherPrograms"
        TreeNode53.Tag = "Other Program Participation"
        TreeNode53.Text = "Other Program Participation"
        TreeNode54.Name = "Risk"
        TreeNode54.Tag = "Risk Codes"
        TreeNode54.Text = "Risk Codes"
        TreeNode55.Name = "nodeSignaturePadText"
        TreeNode55.Tag = "Signature Pad Text"
        TreeNode55.Text = "Signature Pad Text"
        TreeNode56.Name = "nodeSurveySearch"
        TreeNode56.Tag = "Search Surveys"
        TreeNode56.Text = "Search Surveys"
        TreeNode57.ForeColor = System.Drawing.Color.Black
        TreeNode57.Name = "nodeNewSurvey"
        TreeNode57.Tag = ""
        TreeNode57.Text = "New Survey"
        TreeNode58.Name = "nodeSurveys"
        TreeNode58.Tag = "Search Surveys"
        TreeNode58.Text = "Surveys"
        TreeNode59.Name = "nodeWaitingList"
        TreeNode59.Tag = "Waiting List"
        TreeNode59.Text = "Waiting List"
        TreeNode60.Name = "nodeClinicServicesAdmin"
        TreeNode60.Tag = ""
        TreeNode60.Text = "Clinic Services Administration"
        TreeNode61.Name = "nodeNonSerializedInventory"
        TreeNode61.Tag = "Non-Serialized Inventory Setup"
        TreeNode61.Text = "Non-Serialized Inventory Setup"
        TreeNode62.Name = "nodeStaffSetup"
        TreeNode62.Tag = "Staff Setup"
        TreeNode62.Text = "Staff Setup"
        TreeNode63.Name = "nodeTimeStudySetup"
        TreeNode63.Tag = "Time Study Setup"
        TreeNode63.Text = "Time Study Setup"
        TreeNode64.Name = "nodeSerializedInventorySetup"
        TreeNode64.Tag = "Serialized Inventory Setup"
        TreeNode64.Text = "Serialized Inventory Setup"
        TreeNode65.Name = "nodeOperationsAdministration"
        TreeNode65.Tag = ""
        TreeNode65.Text = "Operations Administration"
        TreeNode66.Name = "nodeMaster"
        TreeNode66.Tag = "Master Schedule/Template"
        TreeNode66.Text = "Master Schedule/Template"
        TreeNode67.Name = "nodeProcessingStandards"
        TreeNode67.Tag = "Processing Standards"
        TreeNode67.Text = "Processing Standards"
        TreeNode68.Name = "nodeWICappointment"
        TreeNode68.Tag = "WIC Appointment Details"
        TreeNode68.Text = "WIC Appointment Details"
        TreeNode69.Name = "nodeScheduler"
        TreeNode69.Tag = ""
        TreeNode69.Text = "Scheduler Administration"
        TreeNode70.Name = "nodeViolations"
        TreeNode70.Tag = "Vendor Violations"
        TreeNode70.Text = "Vendor Violations"
        TreeNode71.Name = "nodeHighRisks"
        TreeNode71.Tag = "Vendor High Risks"
        TreeNode71.Text = "Vendor High Risks"
        TreeNode72.Name = "nodePGMinMaxValues"
        TreeNode72.Tag = "Peer Groups - Min and Max Values"
        TreeNode72.Text = "Peer Groups - Min and Max Values"
        TreeNode73.Name = "nodePGWeightFactor"
        TreeNode73.Tag = "Peer Group - Weighting Factors"
        TreeNode73.Text = "Peer Group - Weighting Factors"
        TreeNode74.Name = "NodeInstitutions"
        TreeNode74.Tag = "Institutions"
        TreeNode74.Text = "Institutions"
        TreeNode75.Name = "NodeClaimErrorCodes"
        TreeNode75.Tag = "Claim Error Code"
        TreeNode75.Text = "Error Codes"
        TreeNode76.Name = "NodeVendorStatusCodes"
        TreeNode76.Tag = "Vendor Status Codes"
        TreeNode76.Text = "Vendor Status Codes"
        TreeNode77.Name = "nodeVendorManagement"
        TreeNode77.Tag = ""
        TreeNode77.Text = "Vendor Management Administration"
        Me.tvwSAMenu.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode34, TreeNode60, TreeNode65, TreeNode69, TreeNode77})
        Me.tvwSAMenu.Size = New System.Drawing.Size(173, 275)
        Me.tvwSAMenu.TabIndex = 0
        '
        'NavigationView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tvwSAMenu)
        Me.Name = "NavigationView"
        Me.Size = New System.Drawing.Size(173, 275)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tvwSAMenu As System.Windows.Forms.TreeView
End Class
