' Stand-in for the Infragistics WinForms controls the program uses besides the ribbon: appearances,
' value lists, the colour table, the grid-bag layout panel, the status bar and the progress bar.
' Only the members that the program's designer files and code set or call; plain values where the
' original only styles.
Imports System.ComponentModel

Namespace Infragistics.Win

    Public Enum UIElementBorderStyle
        None
    End Enum

    ''' <summary>How a tool or control looks; only the image is shown.</summary>
    Public Class Appearance
        Public Property Image As Object
    End Class

    Public Class ValueListItem
        Public Property DataValue As Object
        Public Property DisplayText As String = ""

        Public Overrides Function ToString() As String
            Return DisplayText
        End Function
    End Class

    ''' <summary>The items of a value list; Changed tells the control that shows them.</summary>
    Public Class ValueListItemsCollection
        Inherits System.Collections.ObjectModel.Collection(Of ValueListItem)

        Friend Event Changed As EventHandler

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As ValueListItem)
            MyBase.InsertItem(index, item)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            MyBase.RemoveItem(index)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class ValueList
        Public ReadOnly Property ValueListItems As New ValueListItemsCollection

        Public Sub New()
        End Sub

        Public Sub New(ByVal contextID As Integer)
        End Sub
    End Class

    ''' <summary>The Office 2007 blue colour scheme.</summary>
    Public Class Office2007ColorTable
        Public Class Colors
            Public Shared ReadOnly Property RibbonTabAreaBackColorGradientDark As Color
                Get
                    Return Color.FromArgb(191, 219, 255)
                End Get
            End Property
        End Class
    End Class

End Namespace

Namespace Infragistics.Win.Layout

    Public Enum FillType
        None
        Horizontal
        Vertical
        Both
    End Enum

    ''' <summary>Where a control sits in a grid-bag layout and how it fills its cell.</summary>
    Public Class GridBagConstraint
        Public Property OriginX As Integer
        Public Property OriginY As Integer
        Public Property Fill As FillType = FillType.None
    End Class

End Namespace

Namespace Infragistics.Win.Misc

    ''' <summary>
    ''' Lays its controls out in a grid of equal cells, one per distinct OriginX and OriginY of their
    ''' constraints; a control fills its cell as its constraint's Fill says and is otherwise given
    ''' its preferred size, centred in the cell.
    ''' </summary>
    Public Class UltraGridBagLayoutPanel
        Inherits Panel
        Implements ISupportInitialize

        Private ReadOnly constraints As New Dictionary(Of Control, Global.Infragistics.Win.Layout.GridBagConstraint)
        Private ReadOnly preferredSizes As New Dictionary(Of Control, Size)

        Public Sub SetGridBagConstraint(ByVal control As Control, ByVal constraint As Global.Infragistics.Win.Layout.GridBagConstraint)
            constraints(control) = constraint
            PerformLayout()
        End Sub

        Public Sub SetPreferredSize(ByVal control As Control, ByVal size As Size)
            preferredSizes(control) = size
            PerformLayout()
        End Sub

        Protected Overrides Sub OnLayout(ByVal levent As LayoutEventArgs)
            MyBase.OnLayout(levent)
            If constraints.Count = 0 Then Return
            Dim columns = constraints.Values.Max(Function(c) c.OriginX) + 1
            Dim rows = constraints.Values.Max(Function(c) c.OriginY) + 1
            Dim area = DisplayRectangle
            Dim cellWidth = area.Width \ columns, cellHeight = area.Height \ rows
            For Each pair In constraints
                Dim cell As New Rectangle(area.X + pair.Value.OriginX * cellWidth, area.Y + pair.Value.OriginY * cellHeight, cellWidth, cellHeight)
                Dim size = If(preferredSizes.ContainsKey(pair.Key), preferredSizes(pair.Key), pair.Key.Size)
                Dim fill = pair.Value.Fill
                If fill = Global.Infragistics.Win.Layout.FillType.Both OrElse fill = Global.Infragistics.Win.Layout.FillType.Horizontal Then size.Width = cell.Width
                If fill = Global.Infragistics.Win.Layout.FillType.Both OrElse fill = Global.Infragistics.Win.Layout.FillType.Vertical Then size.Height = cell.Height
                size = New Size(Math.Min(size.Width, cell.Width), Math.Min(size.Height, cell.Height))
                pair.Key.Bounds = New Rectangle(cell.X + (cell.Width - size.Width) \ 2, cell.Y + (cell.Height - size.Height) \ 2, size.Width, size.Height)
            Next
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            PerformLayout()
        End Sub
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinStatusBar

    Public Enum PanelSizingMode
        Automatic
        Spring
    End Enum

    Public Enum PanelStyle
        [Date]
        Time
        KeyState
    End Enum

    Public Enum KeyState
        CapsLock
        NumLock
        ScrollLock
        Insert
    End Enum

    Public Class KeyStateInfo
        Public Property Key As KeyState = KeyState.NumLock
        Public Property OnText As String = ""
    End Class

    ''' <summary>A panel of the status bar, kept as plain values.</summary>
    Public Class UltraStatusPanel
        Public Property SizingMode As PanelSizingMode
        Public Property Style As PanelStyle
        Public Property DateTimeFormat As String = ""
        Public ReadOnly Property KeyStateInfo As New KeyStateInfo
    End Class

    Public Class UltraStatusPanelsCollection
        Inherits List(Of UltraStatusPanel)
    End Class

    ''' <summary>A status bar docked at the bottom of its container that shows its Text.</summary>
    Public Class UltraStatusBar
        Inherits Label

        Public ReadOnly Property Panels As New UltraStatusPanelsCollection

        Public Sub New()
            Dock = DockStyle.Bottom
            BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
            TextAlign = ContentAlignment.MiddleLeft
        End Sub
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinProgressBar

    Public Class PercentSetting
        Public Property Percent As Integer
    End Class

    Public Class PercentSettingsCollection
        Inherits List(Of PercentSetting)
    End Class

    ''' <summary>A progress bar from 0 to 100 that raises ValueChanged whenever Value changes.</summary>
    Public Class UltraProgressBar
        Inherits ProgressBar

        Public Event ValueChanged As EventHandler

        Public Property BorderStyle As UIElementBorderStyle
        Public ReadOnly Property PercentSettings As New PercentSettingsCollection

        Public Shadows Property Value As Integer
            Get
                Return MyBase.Value
            End Get
            Set(ByVal newValue As Integer)
                If newValue = MyBase.Value Then Return
                MyBase.Value = newValue
                RaiseEvent ValueChanged(Me, EventArgs.Empty)
            End Set
        End Property
    End Class

End Namespace
