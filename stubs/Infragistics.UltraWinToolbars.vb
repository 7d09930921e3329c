' Stand-in for the Infragistics toolbars manager and its Office-style ribbon, with only the members
' that the program's designer files and code use. The ribbon is drawn with plain WinForms controls
' in the top dock area: a row of tab buttons (and the tab-item toolbar's tools at its right end),
' and for the selected tab its groups, each with its tools and its caption below them.
Imports System.ComponentModel

Namespace Infragistics.Win.UltraWinToolbars

#Region "Enums"
    Public Enum DockedPosition
        Left
        Right
        Top
        Bottom
    End Enum

    Public Enum RibbonToolSize
        Normal
        Large
    End Enum

    Public Enum RibbonGroupLayoutAlignment
        Center
    End Enum

    Public Enum RibbonGroupToolLayoutDirection
        Horizontal
        Vertical
    End Enum

    Public Enum ToolDisplayStyle
        ImageAndText
        TextOnlyAlways
    End Enum
#End Region

#Region "Events"
    Public Class ToolEventArgs
        Inherits EventArgs
        Public ReadOnly Property Tool As ToolBase

        Public Sub New(ByVal tool As ToolBase)
            Me.Tool = tool
        End Sub
    End Class

    Public Class ToolClickEventArgs
        Inherits ToolEventArgs

        Public Sub New(ByVal tool As ToolBase)
            MyBase.New(tool)
        End Sub
    End Class

    Public Class RibbonTabEventArgs
        Inherits EventArgs
        Public ReadOnly Property Tab As RibbonTab

        Public Sub New(ByVal tab As RibbonTab)
            Me.Tab = tab
        End Sub
    End Class

    Public Class BeforeRibbonTabSelectedEventArgs
        Inherits CancelEventArgs
        Public ReadOnly Property Tab As RibbonTab

        Public Sub New(ByVal tab As RibbonTab)
            Me.Tab = tab
        End Sub
    End Class

    Public Delegate Sub ToolEventHandler(ByVal sender As Object, ByVal e As ToolEventArgs)
    Public Delegate Sub ToolClickEventHandler(ByVal sender As Object, ByVal e As ToolClickEventArgs)
    Public Delegate Sub RibbonTabEventHandler(ByVal sender As Object, ByVal e As RibbonTabEventArgs)
    Public Delegate Sub BeforeRibbonTabSelectedEventHandler(ByVal sender As Object, ByVal e As BeforeRibbonTabSelectedEventArgs)
#End Region

#Region "Tools"
    ''' <summary>Base of the ribbon's items: whatever changes on it is shown again at once.</summary>
    Public MustInherit Class RibbonItem
        Friend Changed As Action

        Protected Sub OnChanged()
            If Changed IsNot Nothing Then Changed()
        End Sub
    End Class

    Public Class AppearancesSmall
        Public Property AppearanceOnRibbonGroup As Appearance
        Public Property AppearanceOnToolbar As Appearance
    End Class

    Public Class AppearancesLarge
        Public Property Appearance As Appearance
    End Class

    ''' <summary>The properties shared by every instance of a tool: those of the root tool.</summary>
    Public Class SharedProps
        Inherits RibbonItem

        Private _caption As String = ""
        Private _enabled As Boolean = True
        Private _width As Integer

        Public ReadOnly Property AppearancesLarge As New AppearancesLarge
        Public ReadOnly Property AppearancesSmall As New AppearancesSmall
        Public Property DisplayStyle As ToolDisplayStyle
        ''' <summary>
        ''' Stored but ignored, because the stub gives a tool a fixed size. In Infragistics, a
        ''' Spring tool stretches to fill the free space on its toolbar.
        ''' </summary>
        Public Property Spring As Boolean

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(ByVal value As String)
                _caption = value
                OnChanged()
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(ByVal value As Boolean)
                _enabled = value
                OnChanged()
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return _width
            End Get
            Set(ByVal value As Integer)
                _width = value
                OnChanged()
            End Set
        End Property
    End Class

    Public MustInherit Class ToolBase
        Public ReadOnly Property Key As String
        Public ReadOnly Property SharedProps As New SharedProps

        Protected Sub New(ByVal key As String)
            Me.Key = key
        End Sub
    End Class

    Public Class ButtonTool
        Inherits ToolBase

        Public Sub New(ByVal key As String)
            MyBase.New(key)
        End Sub
    End Class

    ''' <summary>
    ''' A drop-down list of its value list's items. Setting SelectedIndex raises nothing; a choice
    ''' made by the user raises ToolValueChanged.
    ''' </summary>
    Public Class ComboBoxTool
        Inherits ToolBase

        Private _selectedIndex As Integer = -1
        Friend SelectionChanged As Action

        Public Event ToolValueChanged As ToolEventHandler

        Public Property AutoComplete As Boolean
        ''' <summary>
        ''' Never updated when the user picks an item, so it keeps whatever the code last assigned.
        ''' In Infragistics, Text reflects the tool's current text.
        ''' </summary>
        Public Property Text As String = ""
        Public Property ValueList As New ValueList

        Public Sub New(ByVal key As String)
            MyBase.New(key)
        End Sub

        Public Property SelectedIndex As Integer
            Get
                Return _selectedIndex
            End Get
            Set(ByVal value As Integer)
                _selectedIndex = value
                If SelectionChanged IsNot Nothing Then SelectionChanged()
            End Set
        End Property

        Friend Sub OnUserChoice(ByVal index As Integer)
            _selectedIndex = index
            RaiseEvent ToolValueChanged(Me, New ToolEventArgs(Me))
        End Sub
    End Class

    Public Class ToolsCollection
        Inherits List(Of ToolBase)

        Default Public Overloads ReadOnly Property Item(ByVal key As String) As ToolBase
            Get
                Return Find(Function(tool) tool.Key = key)
            End Get
        End Property
    End Class
#End Region

#Region "Ribbon"
    ''' <summary>A tab or group of the ribbon: a key and a caption that shows as soon as it is set.</summary>
    Public MustInherit Class CaptionedItem
        Inherits RibbonItem

        Private _caption As String

        Public Property Key As String

        Protected Sub New(ByVal key As String, ByVal caption As String)
            Me.Key = key
            _caption = caption
        End Sub

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(ByVal value As String)
                _caption = value
                OnChanged()
            End Set
        End Property
    End Class

    Public Class RibbonGroup
        Inherits CaptionedItem

        Public Property PreferredToolSize As RibbonToolSize
        ''' <summary>
        ''' Stored but ignored, because tools always start at the top left of their group's panel.
        ''' Infragistics aligns them in the group as set here.
        ''' </summary>
        Public Property LayoutAlignment As RibbonGroupLayoutAlignment
        Public Property LayoutDirection As RibbonGroupToolLayoutDirection
        Public ReadOnly Property Tools As New ToolsCollection

        Public Sub New(ByVal key As String, ByVal caption As String)
            MyBase.New(key, caption)
        End Sub
    End Class

    Public Class RibbonTab
        Inherits CaptionedItem

        Public ReadOnly Property Groups As New List(Of RibbonGroup)

        Public Sub New(ByVal key As String, ByVal caption As String)
            MyBase.New(key, caption)
        End Sub
    End Class

    Public Class TabItemToolbar
        Public ReadOnly Property NonInheritedTools As New ToolsCollection
    End Class

    Public Class Ribbon
        Public Property ApplicationMenuButtonImage As Image
        Public Property Visible As Boolean
        Public ReadOnly Property NonInheritedRibbonTabs As New List(Of RibbonTab)
        Public ReadOnly Property TabItemToolbar As New TabItemToolbar

        Public ReadOnly Property Tabs As List(Of RibbonTab)
            Get
                Return NonInheritedRibbonTabs
            End Get
        End Property
    End Class
#End Region

    ''' <summary>A docking area at one edge of the form; the top one shows the ribbon.</summary>
    Public Class UltraToolbarsDockArea
        Inherits Panel

        Private _manager As UltraToolbarsManager
        Private _position As DockedPosition

        Public Property InitialResizeAreaExtent As Integer

        Public Property DockedPosition As DockedPosition
            Get
                Return _position
            End Get
            Set(ByVal value As DockedPosition)
                _position = value
                Dock = CType([Enum].Parse(GetType(DockStyle), value.ToString()), DockStyle)
            End Set
        End Property

        Public Property ToolbarsManager As UltraToolbarsManager
            Get
                Return _manager
            End Get
            Set(ByVal value As UltraToolbarsManager)
                _manager = value
                _manager.DockAreas.Add(Me)
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Holds the root tools and the ribbon. At EndInit it builds the ribbon into its top dock area;
    ''' a tool placed in a group shows the root tool of the same key as that tool's SharedProps are
    ''' now.
    ''' </summary>
    Public Class UltraToolbarsManager
        Inherits Component
        Implements ISupportInitialize

        Private Const TabRowHeight As Integer = 26
        Private Const GroupCaptionHeight As Integer = 18

        Friend ReadOnly DockAreas As New List(Of UltraToolbarsDockArea)
        Private ReadOnly toolControls As New List(Of KeyValuePair(Of Control, ToolBase))
        Private ReadOnly tabButtons As New Dictionary(Of RibbonTab, Button)
        Private ReadOnly tabPanels As New Dictionary(Of RibbonTab, FlowLayoutPanel)
        Private ReadOnly groupLabels As New Dictionary(Of RibbonGroup, Label)
        Private ReadOnly groupTools As New Dictionary(Of RibbonGroup, FlowLayoutPanel)
        Private selectedTab As RibbonTab

        Public Property DesignerFlags As Integer
        ''' <summary>
        ''' Stored but never read, and the dock areas add themselves through their ToolbarsManager
        ''' setter instead. Infragistics uses this container to decide where its toolbars dock.
        ''' </summary>
        Public Property DockWithinContainer As Control
        Public Property DockWithinContainerBaseType As Type
        Public Property Office2007UICompatibility As Boolean
        Public ReadOnly Property Ribbon As New Ribbon
        Public ReadOnly Property Tools As New ToolsCollection

        Public Event ToolClick As ToolClickEventHandler
        Public Event BeforeRibbonTabSelected As BeforeRibbonTabSelectedEventHandler
        Public Event AfterRibbonTabSelected As RibbonTabEventHandler
        Public Event BeforeApplicationMenuDropDown As CancelEventHandler
        Public Event AfterApplicationMenuDropDown As EventHandler
        Public Event AfterApplicationMenuCloseUp As EventHandler

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        ''' <summary>
        ''' Builds the ribbon only once, and only if Ribbon.Visible is already True at this point.
        ''' Tabs, groups or tools added later, or Visible set afterwards, never appear, unlike
        ''' Infragistics, which shows such changes at run time.
        ''' </summary>
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Dim top = DockAreas.Find(Function(area) area.DockedPosition = DockedPosition.Top)
            If top IsNot Nothing AndAlso Ribbon.Visible Then BuildRibbon(top)
        End Sub

        Private Function RootTool(ByVal tool As ToolBase) As ToolBase
            Dim root = Tools(tool.Key)
            Return If(root, tool)
        End Function

        Private Sub BuildRibbon(ByVal area As UltraToolbarsDockArea)
            Dim tabRow As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = TabRowHeight, .WrapContents = False}
            If Ribbon.ApplicationMenuButtonImage IsNot Nothing Then
                Dim appButton As New Button With {.Size = New Size(TabRowHeight + 8, TabRowHeight - 4), .FlatStyle = FlatStyle.Flat,
                    .BackgroundImage = Ribbon.ApplicationMenuButtonImage, .BackgroundImageLayout = ImageLayout.Zoom}
                AddHandler appButton.Click, AddressOf ApplicationButton_Click
                tabRow.Controls.Add(appButton)
            End If
            For Each ribbonTab In Ribbon.NonInheritedRibbonTabs
                Dim tabButton As New Button With {.AutoSize = True, .Height = TabRowHeight - 4, .FlatStyle = FlatStyle.Flat, .Tag = ribbonTab}
                AddHandler tabButton.Click, AddressOf TabButton_Click
                tabRow.Controls.Add(tabButton)
                tabButtons(ribbonTab) = tabButton
                ribbonTab.Changed = AddressOf Sync
                Dim groupsPanel As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .WrapContents = False, .Visible = False}
                For Each group In ribbonTab.Groups
                    groupsPanel.Controls.Add(BuildGroup(group, area.Height - TabRowHeight - 8))
                Next
                area.Controls.Add(groupsPanel)
                tabPanels(ribbonTab) = groupsPanel
            Next
            For Each tool In Ribbon.TabItemToolbar.NonInheritedTools
                tabRow.Controls.Add(BuildTool(tool, New Size(80, TabRowHeight - 4), False))
            Next
            area.Controls.Add(tabRow)
            For Each tool In Tools
                tool.SharedProps.Changed = AddressOf Sync
            Next
            If Ribbon.NonInheritedRibbonTabs.Count > 0 Then selectedTab = Ribbon.NonInheritedRibbonTabs(0)
            Sync()
        End Sub

        Private Function BuildGroup(ByVal group As RibbonGroup, ByVal height As Integer) As Control
            Dim box As New Panel With {.Height = height, .BorderStyle = BorderStyle.FixedSingle, .Margin = New Padding(2)}
            Dim caption As New Label With {.Dock = DockStyle.Bottom, .Height = GroupCaptionHeight, .TextAlign = ContentAlignment.MiddleCenter}
            groupLabels(group) = caption
            group.Changed = AddressOf Sync
            Dim toolsPanel As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .WrapContents = True,
                .FlowDirection = If(group.LayoutDirection = RibbonGroupToolLayoutDirection.Vertical, FlowDirection.TopDown, FlowDirection.LeftToRight)}
            Dim large = group.PreferredToolSize = RibbonToolSize.Large
            Dim toolSize = If(large, New Size(90, height - GroupCaptionHeight - 10), New Size(90, 24))
            For Each tool In group.Tools
                toolsPanel.Controls.Add(BuildTool(tool, toolSize, large))
            Next
            box.Controls.Add(toolsPanel)
            box.Controls.Add(caption)
            groupTools(group) = toolsPanel
            Return box
        End Function

        Private Function BuildTool(ByVal tool As ToolBase, ByVal size As Size, ByVal large As Boolean) As Control
            Dim root = RootTool(tool)
            Dim control As Control
            If TypeOf root Is ComboBoxTool Then
                Dim combo = DirectCast(root, ComboBoxTool)
                Dim list As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Tag = tool}
                AddHandler list.SelectionChangeCommitted, Sub() combo.OnUserChoice(list.SelectedIndex)
                AddHandler combo.ValueList.ValueListItems.Changed, Sub() Sync()
                combo.SelectionChanged = AddressOf Sync
                Dim label As New Label With {.AutoSize = True}
                Dim panel As New FlowLayoutPanel With {.FlowDirection = FlowDirection.TopDown, .AutoSize = True, .Tag = list}
                panel.Controls.Add(label)
                panel.Controls.Add(list)
                control = panel
            Else
                Dim button As New Button With {.Size = size, .Tag = tool}
                ' Small tools read AppearanceOnToolbar even inside a group, and
                ' AppearanceOnRibbonGroup is never read anywhere in the stub.
                Dim appearance = If(large, root.SharedProps.AppearancesLarge.Appearance, root.SharedProps.AppearancesSmall.AppearanceOnToolbar)
                If appearance IsNot Nothing AndAlso TypeOf appearance.Image Is Image AndAlso root.SharedProps.DisplayStyle <> ToolDisplayStyle.TextOnlyAlways Then
                    button.Image = DirectCast(appearance.Image, Image)
                    button.TextImageRelation = TextImageRelation.ImageAboveText
                End If
                ' ToolClick carries the tool instance placed in the group, not the root tool of
                ' the same key. A handler that reads SharedProps still sees the root's values only
                ' if the two share one key in Tools.
                AddHandler button.Click, Sub() RaiseEvent ToolClick(Me, New ToolClickEventArgs(tool))
                control = button
            End If
            toolControls.Add(New KeyValuePair(Of Control, ToolBase)(control, tool))
            Return control
        End Function

        ''' <summary>Shows every caption, state, width and list as the items hold them now.</summary>
        Private Sub Sync()
            For Each pair In tabButtons
                pair.Value.Text = pair.Key.Caption
                pair.Value.Font = New Font(pair.Value.Font, If(pair.Key Is selectedTab, FontStyle.Bold, FontStyle.Regular))
                tabPanels(pair.Key).Visible = pair.Key Is selectedTab
            Next
            For Each pair In groupLabels
                pair.Value.Text = pair.Key.Caption
            Next
            For Each pair In toolControls
                Dim props = RootTool(pair.Value).SharedProps
                pair.Key.Enabled = props.Enabled
                Dim combo = TryCast(RootTool(pair.Value), ComboBoxTool)
                If combo Is Nothing Then
                    pair.Key.Text = props.Caption
                    Continue For
                End If
                pair.Key.Controls(0).Text = props.Caption
                Dim list = DirectCast(pair.Key.Tag, ComboBox)
                If props.Width > 0 Then list.Width = props.Width
                Dim texts = combo.ValueList.ValueListItems.Select(Function(item) item.DisplayText).ToArray()
                ' The items are refilled only when their texts differ. This keeps a user's
                ' selection from being cleared each time some other caption or state triggers
                ' Sync.
                If Not texts.SequenceEqual(list.Items.Cast(Of Object).Select(Function(item) CStr(item))) Then
                    list.Items.Clear()
                    list.Items.AddRange(texts)
                End If
                ' SelectedIndex -1 is passed on as is and clears the list's selection. An index
                ' past the last item is skipped, so the list keeps its previous choice.
                If list.SelectedIndex <> combo.SelectedIndex AndAlso combo.SelectedIndex < list.Items.Count Then list.SelectedIndex = combo.SelectedIndex
            Next
            For Each pair In groupTools
                ' Each group is at least 100 pixels wide, with 8 pixels added to the width its
                ' tools need.
                pair.Value.Parent.Width = Math.Max(100, NeededWidth(pair.Value) + 8)
            Next
        End Sub

        ''' <summary>The width a group's tools take, in columns where they flow top-down.</summary>
        Private Shared Function NeededWidth(ByVal tools As FlowLayoutPanel) As Integer
            Dim total = 0, columnWidth = 0, y = 0
            For Each tool As Control In tools.Controls
                ' In a left-to-right panel every tool starts a new column, so the width comes out
                ' as the sum of the tools' widths. For example, two buttons of 90 with a margin of
                ' 6 each give 192. Top-down, a new column starts only when the next tool would
                ' pass the panel's height.
                If tools.FlowDirection <> FlowDirection.TopDown OrElse (y > 0 AndAlso y + tool.Height + tool.Margin.Vertical > tools.ClientSize.Height) Then
                    total += columnWidth
                    columnWidth = 0
                    y = 0
                End If
                y += tool.Height + tool.Margin.Vertical
                columnWidth = Math.Max(columnWidth, tool.Width + tool.Margin.Horizontal)
            Next
            Return total + columnWidth
        End Function

        Private Sub TabButton_Click(ByVal sender As Object, ByVal e As EventArgs)
            Dim tab = DirectCast(DirectCast(sender, Button).Tag, RibbonTab)
            If tab Is selectedTab Then Return
            Dim before As New BeforeRibbonTabSelectedEventArgs(tab)
            RaiseEvent BeforeRibbonTabSelected(Me, before)
            If before.Cancel Then Return
            selectedTab = tab
            Sync()
            RaiseEvent AfterRibbonTabSelected(Me, New RibbonTabEventArgs(tab))
        End Sub

        ''' <summary>The application menu has no items of its own: it opens and closes at once.</summary>
        Private Sub ApplicationButton_Click(ByVal sender As Object, ByVal e As EventArgs)
            Dim before As New CancelEventArgs
            RaiseEvent BeforeApplicationMenuDropDown(Me, before)
            If before.Cancel Then Return
            RaiseEvent AfterApplicationMenuDropDown(Me, EventArgs.Empty)
            RaiseEvent AfterApplicationMenuCloseUp(Me, EventArgs.Empty)
        End Sub
    End Class

End Namespace
