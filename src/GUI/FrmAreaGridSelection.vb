' Lists the areas of the design in DSGValue and lets the user pick one by double-click. Load sets
' localized column titles and widths, then LoadGrid fills one row per area. The double-click
' stores the chosen area number in ARValue and, unless StatusOPR is ALLFIELD, clears FIValue and
' opens FrmFieldGridNoLine before this form closes.
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports PC_Designer.CLS

Namespace GUI
Public Class FrmAreaGridSelection
    Private ReadOnly MainForm As MainForm
    Dim AreaDef_Renamed As CLS.AreaDef
    Public Sub New()
        ' Llamada necesaria para el Diseñador.
        InitializeComponent()
        MainForm = GlobalVar.GetGlobalVar.MainFormDisplay
    End Sub

    Private Sub FieldGrid_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim frm As FrmFieldGridNoLine

        ' Needs a focused row whose text is an integer, or Integer.Parse throws.
        ARValue = Integer.Parse(FieldGrid.FocusedItem.Text)

        If StatusOPR <> "ALLFIELD" Then
            FIValue = 0
            frm = New FrmFieldGridNoLine
            frm.ShowDialog(Me)
            frm.Dispose()
        End If

        Me.Close()
    End Sub

    Private Sub FrmAreaGridSelection_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        AreaDef_Renamed = New CLS.AreaDef

        Me.Text = MainForm.RegionalSettings.StringOutput(1, 0, "FrmAreaGrid", "FormTitle")
        FieldGrid.Columns(1).Text = MainForm.RegionalSettings.StringOutput(1, 0, "FrmArea", "Label2")
        FieldGrid.Columns(2).Text = MainForm.RegionalSettings.StringOutput(1, 0, "FrmArea", "Label3")
        FieldGrid.Columns(3).Text = MainForm.RegionalSettings.StringOutput(1, 0, "FrmArea", "Label4")

        FieldGrid.Columns.Item(0).Width = CInt(Fix(TwipsToPixelsX(900.28)))
        FieldGrid.Columns.Item(1).Width = CInt(Fix(TwipsToPixelsX(2900.4)))
        ' The parent and line-count columns get width zero, so they hold data without being
        ' visible.
        FieldGrid.Columns.Item(2).Width = 0
        FieldGrid.Columns.Item(3).Width = 0

        LoadGrid()
    End Sub

    Private Sub LoadGrid()
        Dim itemX As ListViewItem
        FieldGrid.Items.Clear()
        AreaDef_Renamed.RecordRead(DSGValue)
        AreaDef_Renamed.AreaIndex = 1
        ' Each pass sets AreaIndex, from 1 to AreaCount, before reading Number, Name, Parent and
        ' Lines; with no areas the grid stays empty.
        Do While AreaDef_Renamed.AreaCount >= AreaDef_Renamed.AreaIndex

            itemX = FieldGrid.Items.Add(AreaDef_Renamed.Number.ToString)
            ' A new item has one subitem, its own text, so each check is true for it: Insert at 1
            ' makes two subitems, at 2 makes three, and at 3 makes four.
            If 1 >= itemX.SubItems.Count Then
                itemX.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, AreaDef_Renamed.Name))
            Else
                itemX.SubItems(1).Text = AreaDef_Renamed.Name
            End If
            If 2 >= itemX.SubItems.Count Then
                itemX.SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, AreaDef_Renamed.Parent.ToString))
            Else
                itemX.SubItems(2).Text = AreaDef_Renamed.Parent.ToString
            End If
            If 3 >= itemX.SubItems.Count Then
                itemX.SubItems.Insert(3, New ListViewItem.ListViewSubItem(Nothing, AreaDef_Renamed.Lines.ToString))
            Else
                itemX.SubItems(3).Text = AreaDef_Renamed.Lines.ToString
            End If
            AreaDef_Renamed.AreaIndex = AreaDef_Renamed.AreaIndex + 1
        Loop
    End Sub
End Class
End Namespace
