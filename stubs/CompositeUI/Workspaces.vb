' Stand-in for CAB's smart part contracts and SCSFContrib's outlook-bar workspace.
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.SmartParts

Namespace Microsoft.Practices.CompositeUI.SmartParts

    ''' <summary>
    ''' The public CompositeUI SmartPartAttribute carries no members either, so this matches it.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Class)> _
    Public Class SmartPartAttribute
        Inherits Attribute
    End Class

    ''' <summary>
    ''' This interface is empty in this stub. In CAB, ISmartPartInfo declares Title and Description
    ''' properties.
    ''' </summary>
    Public Interface ISmartPartInfo
    End Interface

    Public Interface ISmartPartInfoProvider
        Function GetSmartPartInfo(ByVal smartPartInfoType As Type) As ISmartPartInfo
    End Interface

    ''' <summary>
    ''' Only Show and Close are declared here. CAB's IWorkspace also declares Activate, Hide,
    ''' ApplySmartPartInfo and a Show overload that takes smart part info.
    ''' </summary>
    Public Interface IWorkspace
        Sub Show(ByVal smartPart As Object)
        Sub Close(ByVal smartPart As Object)
    End Interface

End Namespace

Namespace SCSFContrib.CompositeUI.WinForms.Workspaces

    Public Class OutlookBarSmartPartInfo
        Implements ISmartPartInfo
        Public Property Title() As String
        Public Property EventTopicName() As String
        Public Property PreRequestEventTopicName() As String
        Public Property Icon() As Image
        Public Property Enabled() As Boolean = True
    End Class

    ''' <summary>
    ''' A smart part that gives an OutlookBarSmartPartInfo becomes a bar button, whose click fires
    ''' the PreRequest topic, then the topic, with the info as sender; any other smart part fills
    ''' the area above the buttons.
    ''' </summary>
    Public Class OutlookBarWorkspace
        Inherits UserControl
        Implements IWorkspace
        Private ReadOnly _content As New Panel With {.Dock = DockStyle.Fill}
        Private ReadOnly _buttons As New Dictionary(Of Object, Button)

        <ServiceDependency()> _
        Public Property WorkItem() As WorkItem

        Public Sub New()
            Controls.Add(_content)
        End Sub

        Public Overloads Sub Show(ByVal smartPart As Object) Implements IWorkspace.Show
            Dim provider As ISmartPartInfoProvider = TryCast(smartPart, ISmartPartInfoProvider)
            Dim info As OutlookBarSmartPartInfo = If(provider Is Nothing, Nothing, TryCast(provider.GetSmartPartInfo(GetType(OutlookBarSmartPartInfo)), OutlookBarSmartPartInfo))
            If info Is Nothing Then
                Dim part As UserControl = DirectCast(smartPart, UserControl)
                part.Dock = DockStyle.Fill
                _content.Controls.Add(part)
                part.BringToFront()
                Return
            End If
            Dim button As New Button With {.Text = info.Title, .Image = info.Icon, .Enabled = info.Enabled, .Dock = DockStyle.Bottom, .Height = 36, _
                .ImageAlign = ContentAlignment.MiddleLeft, .TextImageRelation = TextImageRelation.ImageBeforeText}
            AddHandler button.Click, Sub()
                                         WorkItem.EventTopics(info.PreRequestEventTopicName).Fire(info, System.EventArgs.Empty)
                                         WorkItem.EventTopics(info.EventTopicName).Fire(info, System.EventArgs.Empty)
                                     End Sub
            _buttons.Add(smartPart, button)
            Controls.Add(button)
            button.SendToBack()
        End Sub

        Public Sub Close(ByVal smartPart As Object) Implements IWorkspace.Close
            If _buttons.ContainsKey(smartPart) Then
                Controls.Remove(_buttons(smartPart))
                _buttons.Remove(smartPart)
            Else
                _content.Controls.Remove(TryCast(smartPart, UserControl))
            End If
        End Sub

        Public Sub EnableSmartPart(ByVal smartPart As Object, ByVal enabled As Boolean)
            _buttons(smartPart).Enabled = enabled
        End Sub
    End Class

End Namespace
