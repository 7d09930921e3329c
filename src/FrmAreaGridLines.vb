' Lists the areas of the current design in a grid so the user can pick one. Load sets localized
' column titles and widths, marks the form as cancelled, then fills the grid from AreaDef records
' for DSGValue. A double-click on a row stores that row's area number in ARValue and its line
' count in ARLine, clears CancelForm and closes the form. If the form is closed without a
' double-click, CancelForm stays True.
Option Strict On
Option Explicit On
Imports PC_Designer.GUI
Imports PC_Designer.CLS
Imports PC_Designer.CLS.Globals

Public Class FrmAreaGridLines
    ''' <summary>
    ''' Acts as a cursor: LoadGrid sets AreaIndex, then reads Number, Name, Parent and Lines for the
    ''' area at that index.
    ''' </summary>
    Private AreaDef As New CLS.AreaDef
    Private ReadOnly MainForm As MainForm

    Public Sub New()
        MyBase.New()

        '//TO REQUIRED FOR WINDOWS FORM DESIGNER SUPPORT//
        InitializeComponent()

        '//ADD ANY CONSTRUCTOR CODE AFTER INITIALIZECOMPONENT CALL//
        MainForm = GlobalVar.GetGlobalVar.MainFormDisplay
    End Sub 'NEW

    Private Sub FieldGrid_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Dim SelectItem As Integer
        SelectItem = FieldGrid.FocusedItem.Index

        ' Column 0 holds the area number as written by LoadGrid. Convert.ToInt32 throws on
        ' non-numeric text.
        ARValue = Convert.ToInt32(FieldGrid.Items(SelectItem).SubItems(0).Text)

        ' Column 3 holds the line count. Val reads leading digits and gives 0 for text with none,
        ' so "12" becomes 12.
        ARLine = CInt(Fix(Val(FieldGrid.Items(SelectItem).SubItems(3).Text)))

        ' Load set this True, and clearing it here is the only signal to the caller that a row was
        ' chosen.
        CancelForm = False

        Me.Close()

    End Sub

    Private Sub FrmAreaGridLines_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs)

        'RESET THE AREADEF CLASS
        AreaDef = Nothing

    End Sub

    Private Sub LoadGrid()
        Dim areaItem As ListViewItem
        'INITIAL GRID SETTINGS
        FieldGrid.Items.Clear()
        'LOAD DATA TO FIELDGRID
        AreaDef.RecordRead(DSGValue)
        'QUERY
        AreaDef.AreaIndex = 1
        'LIST DATA TO THE GRID
        Do While AreaDef.AreaCount >= AreaDef.AreaIndex
            ' The column order (number, name, parent, lines) must match the subitem indices read
            ' in FieldGrid_DoubleClick.
            areaItem = FieldGrid.Items.Add(AreaDef.Number.ToString())
            areaItem.SubItems.Add(AreaDef.Name)
            areaItem.SubItems.Add(AreaDef.Parent.ToString())
            areaItem.SubItems.Add(AreaDef.Lines.ToString())
            AreaDef.AreaIndex = AreaDef.AreaIndex + 1
        Loop
    End Sub

    Private Sub FrmAreaGridLines_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        '//FORM TITLE
        Me.Text = MainForm.RegionalSettings.StringOutput(1, 0, "FrmAreaGrid", "FormTitle")
        '//LABELS
        FieldGrid.Columns(1).Text = MainForm.RegionalSettings.StringOutput(1, 0, "FrmArea", "Label2")
        FieldGrid.Columns.Item(2).Text = MainForm.RegionalSettings.StringOutput(1, 0, "FrmArea", "Label3")
        FieldGrid.Columns.Item(3).Text = MainForm.RegionalSettings.StringOutput(1, 0, "FrmArea", "Label4")
        '//SET COLUMS WIDTH
        FieldGrid.Columns.Item(0).Width = CInt(Fix(Microsoft.VisualBasic.Compatibility.VB6.Support.TwipsToPixelsX(900.28)))
        FieldGrid.Columns.Item(1).Width = CInt(Fix(Microsoft.VisualBasic.Compatibility.VB6.Support.TwipsToPixelsX(2900.4)))
        FieldGrid.Columns.Item(2).Width = CInt(Fix(Microsoft.VisualBasic.Compatibility.VB6.Support.TwipsToPixelsX(1301.66)))
        FieldGrid.Columns.Item(3).Width = CInt(Fix(Microsoft.VisualBasic.Compatibility.VB6.Support.TwipsToPixelsX(1199.96)))
        'LOADS THE FORM
        CancelForm = True
        LoadGrid()
    End Sub

End Class
