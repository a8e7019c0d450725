Imports Microsoft.Practices.CompositeUI.Commands
Imports TALMEBEX.Infrastructure.Interface

''' <summary>
''' One test for each job of the area, run as the shell runs it.
''' </summary>
<TestFixture()> _
Public Class JobTests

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

    <Test()> _
    Public Sub LoadSABuildsTheTreeAndOffersPrinting()
        Using h As New Harness(Sub(x) x.BackEnd.Grant("Authorization Keys Output", "E"))
            h.Fire("LoadSA")
            Assert.IsTrue(h.Tree.Visible)
            CollectionAssert.AreEqual(New String() {
                "Topic: StatusUpdate Data: Preparing System Administration...",
                "Topic: StatusUpdate Data: Checking and Refreshing Local Data...",
                "Topic: StatusUpdate Data: Ready",
                "Topic: StatusUpdate Data: Area note"}, h.Published().Where(Function(l) l.StartsWith("Topic: StatusUpdate")))
            Assert.AreEqual(1, h.BackEnd.CacheRefreshes)
            Dim item As ToolStripMenuItem = h.Screens.MenuItems.Single()
            Assert.AreEqual("Print Authorization Keys", item.Text)
            Assert.AreEqual(Keys.Control Or Keys.P, item.ShortcutKeys)
        End Using
    End Sub
End Class
