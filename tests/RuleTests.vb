Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Library
Imports Microsoft.Practices.CompositeUI.Configuration

''' <summary>
''' The rules, branches and error paths that the area's work rests on.
''' </summary>
<TestFixture()> _
Public Class RuleTests

    ''' <summary>
    ''' This builds a harness whose setUp only touches the back end, then fires LoadSA so the tree
    ''' exists. The caller owns the result and must dispose it, which restores Console.Out.
    ''' </summary>
    Private Shared Function Loaded(ByVal setUp As Action(Of BackEnd)) As Harness
        Dim h As New Harness(Sub(x) setUp(x.BackEnd))
        h.Fire("LoadSA")
        Return h
    End Function

#Region "InitializeSecurity"
    <Test()> _
    Public Sub BranchUnlocksWhenAnyChildDoes()
        Using h As Harness = Loaded(Sub(b) b.Grant("Synch Admin", "E"))
            ' The Synch Admin grant alone is expected to unlock its parent Synchronization. The
            ' sibling Synch Log Viewer and the unrelated Vendor Management Administration stay
            ' grey.
            Assert.IsFalse(h.Locked("Synchronization"))
            Assert.IsTrue(h.Locked("Synch Log Viewer"))
            Assert.IsTrue(h.Locked("Vendor Management Administration"))
        End Using
    End Sub

    <Test()> _
    Public Sub DisconnectedUsersGetNoNewClinicUserOrSurvey()
        Using h As New Harness(Sub(x)
                                   ' Connected goes into Items before the module loads, as Program
                                   ' does from the data file. With False, even full EVU rights
                                   ' leave the three New entries grey, while Search Clinics stays
                                   ' open.
                                   x.WorkItem.Items.Add(False, "Connected")
                                   x.BackEnd.Grant("Clinic Details", "EVU")
                                   x.BackEnd.Grant("User Properties", "EVU")
                                   x.BackEnd.Grant("Survey Detail", "EVU")
                               End Sub)
            h.Fire("LoadSA")
            Assert.IsTrue(h.Locked("New Clinic"))
            Assert.IsTrue(h.Locked("New User"))
            Assert.IsTrue(h.Locked("New Survey"))
            Assert.IsFalse(h.Locked("Search Clinics"))
        End Using
    End Sub

    <Test()> _
    Public Sub SearchClinicsIsRecomputedOnlyWhenTheFirstPassLockedIt()
        ' Search Clinics opens through either a Clinic Details grant or its own grant. A grant on
        ' Local Agency Details alone leaves it grey.
        Using h As Harness = Loaded(Sub(b) b.Grant("Clinic Details", "E"))
            Assert.IsFalse(h.Locked("Search Clinics"))
        End Using
        Using h As Harness = Loaded(Sub(b) b.Grant("Search Clinics", "E"))
            Assert.IsFalse(h.Locked("Search Clinics"))
        End Using
        Using h As Harness = Loaded(Sub(b) b.Grant("Local Agency Details", "E"))
            Assert.IsTrue(h.Locked("Search Clinics"))
        End Using
    End Sub

    <Test()> _
    Public Sub FollowUpChecksOnlyUnlockParents()
        ' Granting Search Surveys still leaves that node and New Survey grey, yet unlocks the
        ' parent Surveys. The follow-up check changes only the parent.
        Using h As Harness = Loaded(Sub(b) b.Grant("Search Surveys", "E"))
            Assert.IsTrue(h.Locked("Search Surveys"))
            Assert.IsTrue(h.Locked("New Survey"))
            Assert.IsFalse(h.Locked("Surveys"))
        End Using
    End Sub
#End Region

#Region "DisableNodes"
    <Test()> _
    Public Sub NoOrBlankSettingsRemoveTheirNodes()
        Using h As Harness = Loaded(Sub(b)
                                        ' " No " is expected to act like "NO", so values are read
                                        ' trimmed and without case. The blank " " counts as off.
                                        b.Parameters("ClinicServices.UseFarmersMarket") = " No "
                                        b.Parameters("System.UseEmergencyPreparedness") = " "
                                    End Sub)
            For Each text As String In New String() {"FMNP", "Growing Season Detail", "Eligibility Assessment", "Local Agency Shipments", "Emergency Preparation"}
                ' The node text is passed as the assertion message, so a failure names the node
                ' that survived.
                Assert.IsNull(h.Node(text), text)
            Next
        End Using
    End Sub

    <Test()> _
    Public Sub DeliveryMethodsKeepOrRemoveTheCardAndEBTNodes()
        ' " fi " as the food benefit delivery method removes all four card and EBT nodes. With the
        ' defaults of EBT and Online, EBT Online File Sequence exists, as AreaTests shows.
        Using h As Harness = Loaded(Sub(b) b.Parameters("System.FoodBenefitDeliveryMethod") = " fi ")
            For Each text As String In New String() {"Batch Log Viewer", "Card Reader Display Text", "EBT Message Log Viewer", "EBT Online File Sequence"}
                Assert.IsNull(h.Node(text), text)
            Next
        End Using
        ' With EBT delivery set to "Batch", the batch log and card reader nodes stay, while both
        ' EBT online nodes go.
        Using h As Harness = Loaded(Sub(b) b.Parameters("EBT.EBTDeliveryMethod") = "Batch")
            Assert.IsNotNull(h.Node("Batch Log Viewer"))
            Assert.IsNotNull(h.Node("Card Reader Display Text"))
            Assert.IsNull(h.Node("EBT Message Log Viewer"))
            Assert.IsNull(h.Node("EBT Online File Sequence"))
        End Using
    End Sub
#End Region

#Region "Selection"
    <Test()> _
    Public Sub LockedDisabledAndVetoedPicksAreRefusedButBranchesPass()
        Using h As Harness = Loaded(Sub(b)
                                        b.Grant("Messages", "E")
                                        b.Grant("User Properties", "E")
                                    End Sub)
            ' Ungranted leaves publish nothing when picked, and the selection stays Nothing.
            Assert.IsEmpty(h.Pick("Error Messages"))
            Assert.IsEmpty(h.Pick("User Details"))
            Assert.IsNull(h.Tree.SelectedNode)
            h.Screens.Veto = True
            ' Screens sets e.Data to False on CloseYourView. The logged line still reads True, the
            ' value as published, and the Messages topic is withheld while the selection is
            ' cleared.
            CollectionAssert.AreEqual(New String() {"Topic: CloseYourView Data: True"}, h.Pick("Messages"))
            Assert.IsNull(h.Tree.SelectedNode)
            ' A branch node such as Users publishes no topic but still stays selected.
            Assert.IsEmpty(h.Pick("Users"))
            Assert.AreEqual("Users", h.Tree.SelectedNode.Text)
        End Using
    End Sub

    <Test()> _
    Public Sub SelectNodeWithAnUnknownNameClearsTheSelection()
        Using h As Harness = Loaded(Sub(b) b.Grant("Messages", "E"))
            h.Pick("Messages")
            ' SelectNode is reached by casting the tree's parent view to INavigationView. An
            ' unknown name is expected to clear the Messages selection rather than keep it.
            DirectCast(h.Tree.Parent, INavigationView).SelectNode("No Such Screen")
            Assert.IsNull(h.Tree.SelectedNode)
        End Using
    End Sub

    <Test()> _
    Public Sub PicksRaiseGroupTopicsAndRelockNewEntries()
        Using h As Harness = Loaded(Sub(b)
                                        b.Grant("Assigned Staff Persons", "E")
                                        b.Grant("User Properties", "EU")
                                        b.Grant("Clinic Details", "EU")
                                    End Sub)
            ' A leaf in a group is expected to publish the group topic "Security" before its own
            ' topic.
            Assert.AreEqual("Topic: Security", h.Pick("Assigned Staff Persons").First())
            CollectionAssert.Contains(h.Pick("New User"), "Topic: New User Data: New User")
            Assert.IsFalse(h.Locked("User Details"))
            ' Grant overwrites the earlier "EU" record, so Clinic Details loses update rights. The
            ' New Clinic pick still publishes its topic, and the node turns grey again afterwards.
            h.BackEnd.Grant("Clinic Details", "E")
            CollectionAssert.Contains(h.Pick("New Clinic"), "Topic: New Clinic Data: New Clinic")
            Assert.IsTrue(h.Locked("New Clinic"))
        End Using
    End Sub
#End Region

#Region "LoadSA"
    <Test()> _
    Public Sub SecondLoadReusesTheTreeAndRefreshesItsSecurity()
        ' Sub(b) Return leaves the back end at its defaults.
        Using h As Harness = Loaded(Sub(b) Return)
            Dim tree As TreeView = h.Tree
            h.BackEnd.Grant("Messages", "E")
            h.Published()
            h.Fire("LoadSA")
            ' A second LoadSA should reuse the same TreeView, re-read the new Messages grant and
            ' publish no "Preparing" status.
            Assert.AreSame(tree, h.Tree)
            Assert.IsFalse(h.Locked("Messages"))
            Assert.IsFalse(h.Published().Any(Function(l) l.Contains("Preparing")))
        End Using
    End Sub

    <Test()> _
    Public Sub LoadWithoutEmergencyPrintRightsOrMessageSkipsThem()
        Using h As Harness = Loaded(Sub(b)
                                        b.Parameters("System.UseEmergencyPreparedness") = "NO"
                                        b.Parameters("SA.BusinessAreaMessage") = " "
                                    End Sub)
            ' With Emergency Preparedness "NO" and a blank area message, no cache refresh happens
            ' and "Ready" is the last status.
            Assert.AreEqual(0, h.BackEnd.CacheRefreshes)
            Assert.AreEqual("Topic: StatusUpdate Data: Ready", h.Published().Last(Function(l) l.StartsWith("Topic: StatusUpdate")))
            Assert.IsEmpty(h.Screens.MenuItems)
            h.Published()
            h.Fire("BeforeLoadOP")
            ' The broker logs every fired topic, including the harness's own. Only BeforeLoadOP
            ' appears because no print item was added, so there is nothing to delete.
            CollectionAssert.AreEqual(New String() {"Topic: BeforeLoadOP"}, h.Published())
        End Using
    End Sub

    <Test()> _
    Public Sub LoadModulesLoadsOnlyCatalogModulesNotLoadedYet()
        Using h As New Harness(Sub(x)
                                   ' The module's own file is listed again in another case and
                                   ' with spaces. The loader must still end with each assembly
                                   ' once, and BarButton's Single proves the bar entry was not
                                   ' added twice.
                                   x.Catalog.Modules.Add(New ModuleInfo(" talmebexsaviewmodule.dll "))
                                   x.Catalog.Modules.Add(New ModuleInfo("TALMEBEX.Infrastructure.dll"))
                               End Sub)
            h.Fire("LoadSA")
            Assert.AreEqual("SACatalog.xml", h.Catalog.CatalogPath)
            CollectionAssert.AreEqual(New String() {"TALMEBEXSAViewModule.dll", "TALMEBEX.Infrastructure.dll"}, h.Loader.LoadedModules.Select(Function(m) m.Assembly.ManifestModule.Name))
            Assert.IsNotNull(h.BarButton)
        End Using
    End Sub

    <Test()> _
    Public Sub CatalogStoreReadsTheModulesOfTheCatalogFile()
        Dim store As New CatalogModuleInfoStore()
        store.SetCatalogPath(Path.Combine(TestContext.CurrentContext.TestDirectory, "SACatalog.xml"))
        ' The SACatalog.xml in the test directory is expected to list no modules. The temporary
        ' file's two Module elements come back as their AssemblyFile values, in file order.
        Assert.IsEmpty(store.EnumerateModules())
        Dim written As String = Path.GetTempFileName()
        File.WriteAllText(written, "<Modules><Module AssemblyFile=""A.dll"" /><Module AssemblyFile=""B.dll"" /></Modules>")
        store.SetCatalogPath(written)
        CollectionAssert.AreEqual(New String() {"A.dll", "B.dll"}, store.EnumerateModules().Select(Function(m) m.AssemblyFile))
        File.Delete(written)
    End Sub
#End Region

#Region "ClinicChanged"
    <Test()> _
    Public Sub ClinicChangeInAnotherAreaOnlySetsTheBarEntry()
        Using h As Harness = Loaded(Sub(b) Return)
            h.BackEnd.Areas.Clear()
            ' With access gone while CS is current, only the bar button follows, becoming
            ' disabled. The tree is kept and security is not reset.
            h.Fire("ClinicChanged", New EventArgs(Of String)("CS"))
            Assert.IsFalse(h.BarButton.Enabled)
            Assert.IsNotNull(h.Tree)
            Assert.AreEqual(0, h.BackEnd.Resets)
        End Using
    End Sub

    <Test()> _
    Public Sub LosingAccessInSAClosesTheTreeAndTheNextLoadBuildsANewOne()
        Using h As Harness = Loaded(Sub(b) b.Grant("Messages", "E"))
            Dim oldView As Control = h.Tree.Parent
            h.BackEnd.Areas.Clear()
            Dim e As New EventArgs(Of String)("SA")
            h.Fire("ClinicChanged", e)
            ' The event args are mutable and read back after firing. The module is expected to set
            ' Data to Nothing and dispose the view, so Tree finds no view in the panel.
            Assert.IsNull(e.Data)
            Assert.IsNull(h.Tree)
            Assert.IsTrue(oldView.IsDisposed)
            h.Fire("LoadSA")
            Assert.AreNotSame(oldView, h.Tree.Parent)
            h.Published()
            ' The rebuilt tree still answers picks, so a new view fully replaces the disposed one.
            CollectionAssert.AreEqual(New String() {"Topic: CloseYourView Data: True", "Topic: Messages Data: Messages"}, h.Pick("Messages"))
        End Using
    End Sub
#End Region

    <Test()> _
    Public Sub SetIdTopicsReplaceTheIdAlreadyHeld()
        Using h As Harness = Loaded(Sub(b) Return)
            Dim second As Guid = Guid.NewGuid()
            h.Fire("Set SA LA ID", New EventArgs(Of Guid)(Guid.NewGuid()))
            ' The second id is expected to replace the first under "LocalAgencyID", and the New
            ' Local Agency node becomes the selection.
            h.Fire("Set SA LA ID", New EventArgs(Of Guid)(second))
            Assert.AreEqual(second, h.WorkItem.Items("LocalAgencyID"))
            Assert.AreEqual("New Local Agency", h.Tree.SelectedNode.Text)
        End Using
    End Sub

End Class
