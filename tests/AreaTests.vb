Imports Microsoft.Practices.CompositeUI.Commands
Imports TALMEBEX.Infrastructure.Interface

''' <summary>
''' One test for each thing the area does, run as the shell runs it.
''' </summary>
<TestFixture()> _
Public Class AreaTests

    ''' <summary>
    ''' The first harness keeps the back end's default Areas of {"SA"}, so the bar button is
    ''' expected enabled, with a 48 by 48 icon. The second harness clears Areas inside setUp, which
    ''' runs before the module loads, so the button is built disabled.
    ''' </summary>
    <Test()> _
    Public Sub AreaEntryFollowsAccessToSA()
        Using granted As New Harness()
            Assert.AreEqual("System Administration", granted.BarButton.Text)
            Assert.AreEqual(New Size(48, 48), granted.BarButton.Image.Size)
            Assert.IsTrue(granted.BarButton.Enabled)
        End Using
        Using refused As New Harness(Sub(h) h.BackEnd.Areas.Clear())
            Assert.IsFalse(refused.BarButton.Enabled)
        End Using
    End Sub

    ''' <summary>
    ''' The "E" grant on "Authorization Keys Output" is what brings the Print Authorization Keys
    ''' item. The default parameters are expected to cause exactly one FM cache refresh and a final
    ''' "Area note" status, which comes from SA.BusinessAreaMessage.
    ''' </summary>
    <Test()> _
    Public Sub LoadSABuildsTheTreeAndOffersPrinting()
        Using h As New Harness(Sub(x) x.BackEnd.Grant("Authorization Keys Output", "E"))
            h.Fire("LoadSA")
            Assert.IsTrue(h.Tree.Visible)
            ' The filter keeps only the StatusUpdate lines, in the order they were published. Any
            ' other topic the load fires is ignored here.
            CollectionAssert.AreEqual(New String() {
                "Topic: StatusUpdate Data: Preparing System Administration...",
                "Topic: StatusUpdate Data: Checking and Refreshing Local Data...",
                "Topic: StatusUpdate Data: Ready",
                "Topic: StatusUpdate Data: Area note"}, h.Published().Where(Function(l) l.StartsWith("Topic: StatusUpdate")))
            Assert.AreEqual(1, h.BackEnd.CacheRefreshes)
            ' Single fails if the load added no item or more than one. Screens collects each
            ' FileMenuUpdate item.
            Dim item As ToolStripMenuItem = h.Screens.MenuItems.Single()
            Assert.AreEqual("Print Authorization Keys", item.Text)
            Assert.AreEqual(Keys.Control Or Keys.P, item.ShortcutKeys)
        End Using
    End Sub

    <Test()> _
    Public Sub PrintAuthorizationKeysFromMenuAndCommand()
        Using h As New Harness(Sub(x) x.BackEnd.Grant("Authorization Keys Output", "E"))
            h.Fire("LoadSA")
            ' This discards the load's output, so the next Published returns only what the click
            ' and the command produce.
            h.Published()
            h.Screens.MenuItems.Single().PerformClick()
            h.WorkItem.Commands("Authorization Keys").Execute()
            ' The menu click and the "Authorization Keys" command are each expected to publish the
            ' print topic once, which gives two equal lines.
            CollectionAssert.AreEqual(New String() {"Topic: Print Authorization Keys", "Topic: Print Authorization Keys"}, h.Published())
        End Using
    End Sub

    <Test()> _
    Public Sub LeavingTheAreaRemovesThePrintItem()
        Using h As New Harness(Sub(x) x.BackEnd.Grant("Authorization Keys Output", "E"))
            h.Fire("LoadSA")
            h.Published()
            ' BeforeLoadCS is the topic ShellForm.OnRequestArea fires when another bar entry is
            ' clicked. The module is expected to answer with FileMenuDelete carrying the item
            ' text, which ShellForm matches by Text.
            h.Fire("BeforeLoadCS")
            CollectionAssert.Contains(h.Published(), "Topic: FileMenuDelete Data: Print Authorization Keys")
        End Using
    End Sub

    <Test()> _
    Public Sub ClinicChangeInSAResetsAndRebuildsTheTreeSecurity()
        Using h As New Harness()
            h.Fire("LoadSA")
            ' No Messages grant exists yet, so the node starts grey. The grant added next is only
            ' seen if the module re-reads security.
            Assert.IsTrue(h.Locked("Messages"))
            h.BackEnd.Grant("Messages", "E")
            ' ShellForm passes its current area as the data, so "SA" stands for a clinic change
            ' made while this area is shown.
            h.Fire("ClinicChanged", New EventArgs(Of String)("SA"))
            ' Resets counts ResetSecurity calls. The harness fires ClinicChanged directly, so this
            ' one call comes from the module itself.
            Assert.AreEqual(1, h.BackEnd.Resets)
            Assert.IsFalse(h.Locked("Messages"))
            Assert.IsTrue(h.BarButton.Enabled)
        End Using
    End Sub

    <Test()> _
    Public Sub TreeSecurityOnLoad()
        Using h As New Harness(Sub(x)
                                   x.BackEnd.Grant("Messages", "E")
                                   ' "NO" is expected to remove the FMNP node outright, so Node
                                   ' returns Nothing. Emergency Preparation stays because its
                                   ' default is "YES".
                                   x.BackEnd.Parameters("ClinicServices.UseFarmersMarket") = "NO"
                               End Sub)
            h.Fire("LoadSA")
            Assert.IsFalse(h.Locked("Messages"))
            Assert.IsTrue(h.Locked("Error Messages"))
            Assert.IsTrue(h.Locked("User Details"))
            Assert.IsNull(h.Node("FMNP"))
            Assert.IsNotNull(h.Node("Emergency Preparation"))
        End Using
    End Sub

    <Test()> _
    Public Sub PickingALeafPublishesItsTopicWithItsTag()
        Using h As New Harness(Sub(x) x.BackEnd.Grant("EBT File Sequence Numbers", "E"))
            h.Fire("LoadSA")
            ' Pick drains older output first. The output should be CloseYourView with True, since
            ' Screens does not veto, then the leaf's topic, whose data is its tag "EBT File
            ' Sequence Numbers" rather than the node text.
            CollectionAssert.AreEqual(New String() {"Topic: CloseYourView Data: True", "Topic: EBT Online File Sequence Data: EBT File Sequence Numbers"}, h.Pick("EBT Online File Sequence"))
            Assert.AreEqual("EBT Online File Sequence", h.Tree.SelectedNode.Text)
        End Using
    End Sub

    <Test()> _
    Public Sub ScreensShowTheirRecordInTheTree()
        Using h As New Harness(Sub(x) x.BackEnd.Grant("User Properties", "E"))
            h.Fire("LoadSA")
            Dim id As Guid = Guid.NewGuid()
            h.Published()
            ' The id is expected under Items("SurveyID"), with a "New Survey" topic of empty data.
            ' New Survey stays grey because only User Properties is granted.
            h.Fire("Set SA Search Survey ID", New EventArgs(Of Guid)(id))
            Assert.AreEqual(id, h.WorkItem.Items("SurveyID"))
            CollectionAssert.Contains(h.Published(), "Topic: New Survey Data: ")
            Assert.IsTrue(h.Locked("New Survey"))
            h.Fire("Set New User ID", New EventArgs(Of Guid)(id))
            Assert.AreEqual("User Properties", h.Tree.SelectedNode.Text)
        End Using
    End Sub

    <Test()> _
    Public Sub ToggleTreeviewNodeDisablesAndEnablesByName()
        Using h As New Harness(Sub(x) x.BackEnd.Grant("Messages", "E"))
            h.Fire("LoadSA")
            ' Nodes are addressed by name ("NodeMessages"), not by text. While disabled, a pick
            ' publishes nothing, not even CloseYourView.
            h.Fire("Toggle Treeview Node", New EventArgs(Of String, Boolean)("NodeMessages", False))
            Assert.IsEmpty(h.Pick("Messages"))
            h.Fire("Toggle Treeview Node", New EventArgs(Of String, Boolean)("NodeMessages", True))
            CollectionAssert.Contains(h.Pick("Messages"), "Topic: Messages Data: Messages")
        End Using
    End Sub

    <Test()> _
    Public Sub NestedProcessesHoldLeafSelection()
        Using h As New Harness(Sub(x) x.BackEnd.Grant("Messages", "E"))
            h.Fire("LoadSA")
            h.Fire("BeforeProcess")
            h.Fire("BeforeProcess")
            h.Fire("AfterProcess")
            ' BeforeProcess and AfterProcess nest like a counter. After two begins and one end,
            ' picks are still refused.
            Assert.IsEmpty(h.Pick("Messages"))
            h.Fire("AfterProcess")
            CollectionAssert.Contains(h.Pick("Messages"), "Topic: Messages Data: Messages")
        End Using
    End Sub

    <Test()> _
    Public Sub ChangeClinicIsEnabledOnceTheTreeIsReady()
        Using h As New Harness()
            ' The harness disables the command before loading, as ShellForm's constructor does.
            ' Only LoadSA is expected to enable it.
            Assert.AreEqual(CommandStatus.Disabled, h.WorkItem.Commands("Change Clinic").Status)
            h.Fire("LoadSA")
            Assert.AreEqual(CommandStatus.Enabled, h.WorkItem.Commands("Change Clinic").Status)
        End Using
    End Sub
End Class
