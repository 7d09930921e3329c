Imports PC_Designer.CLS

''' <summary>
''' Lists, adds and deletes the area relations (parent area, child area, priority) of the design
''' DSGValue. A click on a column header orders the list by that column.
''' </summary>
Public Class FrmOutDesign

    Private ReadOnly MainForm As GUI.MainForm
    Private IdentifyParent_Renamed As CLS.IdentifyParent
    ''' <summary>
    ''' Maps area number to name for design DSGValue; LoadAreas fills it before the first LoadGrid,
    ''' so the grid can show names.
    ''' </summary>
    Private ReadOnly AreaNames As New Dictionary(Of Integer, String)
    ' The RecordRead order: 0 parent name, 1 child name, 2 priority, the same as the grid columns.
    Private SortColumn As Integer = 0

    Public Sub New()
        InitializeComponent()
        MainForm = GlobalVar.GetGlobalVar().MainFormDisplay
    End Sub

    Private Sub FrmOutDesign_Load(ByVal sender As Object, ByVal e As EventArgs)
        Me.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Title")
        colParent.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Parent")
        colChild.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Child")
        colPriority.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Priority")
        lblParent.Text = colParent.Text
        lblChild.Text = colChild.Text
        lblPriority.Text = colPriority.Text
        BO_ADD.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "BO_ADD")
        ' The delete and close captions use text keys shared with other forms rather than this
        ' form's name.
        BO_DEL.Text = MainForm.RegionalSettings.StringOutput(1, 0, "BO_DEL", "BO_DEL")
        BO_CLOSE.Text = MainForm.RegionalSettings.StringOutput(1, 0, "FrmHelpFormat", "CmdClose")

        ' Created before LoadGrid, which reads through it; every handler below then uses this same
        ' instance.
        IdentifyParent_Renamed = New CLS.IdentifyParent
        LoadAreas()
        LoadGrid()
    End Sub

    Private Sub LoadAreas()
        Dim AreaDef_Renamed As New CLS.AreaDef
        ' Rows are 1-based: setting AreaIndex makes Number and Name return that row.
        AreaDef_Renamed.RecordReadAllParent(DSGValue)
        For i As Integer = 1 To AreaDef_Renamed.RowsTotal
            AreaDef_Renamed.AreaIndex = i
            ' Assigning through the indexer means a repeated area number replaces the earlier name
            ' instead of throwing.
            AreaNames(AreaDef_Renamed.Number) = AreaDef_Renamed.Name
            cmbParent.Items.Add(New GUI.ComboBoxValue With {.DataValue = AreaDef_Renamed.Number, .DisplayValue = AreaDef_Renamed.Name})
            cmbChild.Items.Add(New GUI.ComboBoxValue With {.DataValue = AreaDef_Renamed.Number, .DisplayValue = AreaDef_Renamed.Name})
        Next
    End Sub

    Private Sub LoadGrid()
        Dim itemX As ListViewItem
        RelationGrid.Items.Clear()
        ' The rows come back in the order of SortColumn, so the list is rebuilt from the database
        ' on each call.
        IdentifyParent_Renamed.RecordRead(DSGValue, SortColumn, 0)
        For i As Integer = 1 To IdentifyParent_Renamed.ParentCount
            IdentifyParent_Renamed.ParentIndex = i
            With IdentifyParent_Renamed
                itemX = RelationGrid.Items.Add(AreaName(.Areaparent))
                itemX.SubItems.Add(AreaName(.AreaChild))
                itemX.SubItems.Add(.Priority.ToString)
                ' The Tag keeps the numeric keys, so deletion does not depend on the shown names;
                ' parent 3, child 5, priority 10 gives {3, 5, 10}.
                itemX.Tag = New Integer() {.Areaparent, .AreaChild, .Priority}
            End With
        Next
    End Sub

    ' An area number with no area row shows as the number.
    Private Function AreaName(ByVal Number As Integer) As String
        ' For example, area 7 with no entry in AreaNames shows as "7".
        If AreaNames.ContainsKey(Number) Then Return AreaNames(Number)
        Return Number.ToString
    End Function

    Private Sub RelationGrid_ColumnClick(ByVal sender As Object, ByVal e As ColumnClickEventArgs)
        ' The column index is used as it stands: a click on Priority (index 2) gives SortColumn 2.
        SortColumn = e.Column
        LoadGrid()
    End Sub

    ''' <summary>
    ''' The priority comes from Val, so "12x" gives 12 and non-numeric text gives 0.
    ''' </summary>
    Private Sub BO_ADD_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Unless both a parent and a child area are picked, the click does nothing and shows no
        ' message.
        If cmbParent.SelectedItem Is Nothing OrElse cmbChild.SelectedItem Is Nothing Then Exit Sub
        ' RecordInsertOne skips a relation that is already there.
        IdentifyParent_Renamed.RecordInsertOne(DSGValue, CType(cmbParent.SelectedItem, GUI.ComboBoxValue).DataValue, _
                                               CType(cmbChild.SelectedItem, GUI.ComboBoxValue).DataValue, CInt(Val(txtPriority.Text)))
        LoadGrid()
    End Sub

    Private Sub BO_DEL_Click(ByVal sender As Object, ByVal e As EventArgs)
        If RelationGrid.SelectedItems.Count = 0 Then Exit Sub
        If Not MainForm.Messages.Confirmation(Me, MainForm.RegionalSettings.StringOutput(2, 13, "", "")) Then Exit Sub
        ' Only the first selected row is deleted, identified by all three Tag values, priority
        ' included.
        Dim Relation() As Integer = CType(RelationGrid.SelectedItems(0).Tag, Integer())
        IdentifyParent_Renamed.RecordDeleteOne(DSGValue, Relation(0), Relation(1), Relation(2))
        LoadGrid()
    End Sub
End Class
