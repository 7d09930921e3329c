''' <summary>Issue 14: the area relations dialog (FrmOutDesign) on the imported design.</summary>
Public Class AreaRelationsTests
    <Fact>
    Public Sub AddsListsInThreeOrdersAndDeletesRelations()
        Dim design = ImportHostDesign()
        TakeMessages()
        OnUi(Sub()
                 PC_Designer.CLS.Globals.DSGValue = design
                 Using form As New PC_Designer.FrmOutDesign
                     form.Show()
                     Dim grid = Field(Of ListView)(form, "RelationGrid")
                     ' Renders every grid row as parent>child:priority and joins them with spaces,
                     ' so each assertion checks both the rows and their order.
                     Dim rows = Function() String.Join(" ", grid.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & ">" & i.SubItems(1).Text & ":" & i.SubItems(2).Text))
                     Dim add = Sub(parent As String, child As String, priority As Integer)
                                   Field(Of ComboBox)(form, "cmbParent").SelectedIndex = Field(Of ComboBox)(form, "cmbParent").FindStringExact(parent)
                                   Field(Of ComboBox)(form, "cmbChild").SelectedIndex = Field(Of ComboBox)(form, "cmbChild").FindStringExact(child)
                                   Field(Of TextBox)(form, "txtPriority").Text = priority.ToString
                                   CallPrivate(form, "BO_ADD_Click", form, EventArgs.Empty)
                               End Sub
                     ' Passes a column index to the column-click handler; the assertions that
                     ' follow show column 1 sorting by child name and column 2 sorting by
                     ' priority, both ascending.
                     Dim orderBy = Sub(column As Integer) CallPrivate(form, "RelationGrid_ColumnClick", grid, New ColumnClickEventArgs(column))
                     Dim delete = Sub(row As String)
                                      grid.Items.Cast(Of ListViewItem).First(Function(i) i.Text & ">" & i.SubItems(1).Text & ":" & i.SubItems(2).Text = row).Selected = True
                                      ' Queues Yes as the answer to the confirmation the delete
                                      ' handler asks for.
                                      Answers.Enqueue(DialogResult.Yes)
                                      CallPrivate(form, "BO_DEL_Click", form, EventArgs.Empty)
                                  End Sub

                     ' The imported design starts with a single relation, HEADER as parent of
                     ' DETAIL at priority 1.
                     Assert.Equal("HEADER>DETAIL:1", rows())
                     add("DETAIL", "HEADER", 2)
                     ' The same relation is added a second time, yet the next assertion still
                     ' shows only one DETAIL>HEADER row; a HEADER>HEADER relation to itself is
                     ' then accepted.
                     add("DETAIL", "HEADER", 2)
                     add("HEADER", "HEADER", 0)
                     ' After the adds the grid is not in insertion order: DETAIL>HEADER:2 comes
                     ' first and the imported row last.
                     Assert.Equal("DETAIL>HEADER:2 HEADER>HEADER:0 HEADER>DETAIL:1", rows())
                     orderBy(1)
                     Assert.Equal("HEADER>DETAIL:1 HEADER>HEADER:0 DETAIL>HEADER:2", rows())
                     orderBy(2)
                     Assert.Equal("HEADER>HEADER:0 HEADER>DETAIL:1 DETAIL>HEADER:2", rows())
                     delete("DETAIL>HEADER:2")
                     delete("HEADER>HEADER:0")
                     Assert.Equal("HEADER>DETAIL:1", rows())
                     ' The earlier TakeMessages call emptied the queue, so only the two messages
                     ' raised while this dialog was used are counted.
                     Assert.Equal(2, TakeMessages().Count)
                 End Using
             End Sub)
    End Sub
End Class
