Imports PC_Designer.GUI

''' <summary>XML structures: the list dialog (NewXMLStructureDialog), FrmStructureName and XMLEditor2.</summary>
Public Class XmlStructureTests
    <Fact>
    Public Sub NewStructureByNameIsSavedAndListed()
        Dim design = ImportHostDesign()
        Dim listed = OnUi(Function()
                              ' XSDSGN hands the dialog the imported design, so its grid lists
                              ' that design's structures.
                              Using dialog As New NewXMLStructureDialog With {.XSDSGN = design}
                                  dialog.Show()
                                  ' This is registered before newButton_Click, which shows
                                  ' FrmStructureName modally and waits until NameAs presses OK.
                                  WhenShown(Of FrmStructureName)(Sub(f) NameAs(f, "Empty one"))
                                  ' The message box after the name is answered No, which gives an
                                  ' empty structure. The next test answers Yes and is then asked
                                  ' for an output design.
                                  Answers.Enqueue(DialogResult.No)
                                  CallPrivate(dialog, "newButton_Click", Nothing, EventArgs.Empty)
                                  Return Field(Of DataGridView)(dialog, "dataGridView1").Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value)).ToList()
                              End Using
                          End Function)

        Assert.Contains("Empty one", listed)
        ' An empty structure is two rows, types S and X, both carrying the name and neither with a
        ' parent.
        Assert.Equal({"S Empty one", "X Empty one"}, StructureRows(design, XmidOf(design, "Empty one")))
    End Sub

    <Fact>
    Public Sub StructureFromOutputDesignHasANodePerAreaAndAnElementPerField()
        Dim design = ImportHostDesign()
        OnUi(Sub()
                 Using dialog As New NewXMLStructureDialog With {.XSDSGN = design}
                     dialog.Show()
                     WhenShown(Of FrmStructureName)(Sub(f) NameAs(f, "From output"))
                     Answers.Enqueue(DialogResult.Yes)
                     ' The third modal in the sequence, after the name and the Yes box. Its
                     ' handler picks the output design whose XSID is 1.
                     WhenShown(Of FrmOutDesignOption)(Sub(f)
                                                          Dim combo = Field(Of ComboBox)(f, "cmbOutDesigns")
                                                          ' The combo is bound to a list of XMLStructure, so
                                                          ' the selection must be the bound object, not its
                                                          ' text.
                                                          combo.SelectedItem = CType(combo.DataSource, IList(Of XMLStructure)).First(Function(o) o.XSID = 1)
                                                          Field(Of Button)(f, "btnSave").PerformClick()
                                                      End Sub)
                     CallPrivate(dialog, "newButton_Click", Nothing, EventArgs.Empty)
                 End Using
             End Sub)

        Dim xmid = XmidOf(design, "From output")
        ' Both sides are sorted, so only the set of rows is checked. Areas HEADER and DETAIL hang
        ' under the root, and each field element hangs under its area.
        Assert.Equal({"S From output", "X From output", "N HEADER < From output", "E InvoiceNo < HEADER", "E Customer < HEADER",
                      "N DETAIL < From output", "E ItemCode < DETAIL", "E Quantity < DETAIL", "E Amount < DETAIL"}.OrderBy(Function(s) s),
                     StructureRows(design, xmid).OrderBy(Function(s) s))
        ' Each field of output design 1 points (DFXMPS) at the element named after it.
        Assert.Equal({"Amount", "Customer", "InvoiceNo", "ItemCode", "Quantity"},
                     Rows("SELECT x.XSDESC FROM I4IDFP d JOIN I4IXSP x ON x.XSID = d.DFXMPS AND x.XSDSGN = d.DFDSGN JOIN I4IIFP f ON f.IFDSGN = d.DFDSGN AND f.IFARNR = d.DFARNR AND f.IFFLDI = d.DFFLDI AND f.IFNAME = x.XSDESC" &
                          " WHERE x.XSXMID = " & xmid & " AND d.DFDSGN = " & design & " AND d.DFTDSG = 1 ORDER BY x.XSDESC"))
        ' The output design takes the structure and keeps its short name.
        Assert.Equal({"INVXML " & xmid}, Rows("SELECT ODSHRT || ' ' || ODXMID FROM I4IODP WHERE ODDSGN = " & design & " AND ODTDSG = 1"))
    End Sub

    <Fact>
    Public Sub EditorAddsNodesAndDeletesANodeWithWhatIsUnderIt()
        Dim design = ImportHostDesign()
        ' Structure 1 as it stands now, to compare against after the add and after the delete.
        Dim before = StructureRows(design, 1)
        Dim added As List(Of String) = Nothing
        OnUi(Sub()
                 Using editor As New XMLEditor2 With {.XmlDesignID = "1", .XSDESIGN = design.ToString()}
                     editor.Show()
                     Dim tree = Field(Of TreeView)(editor, "treeView1")
                     ' The root must be selected so the first added node goes directly under it.
                     tree.SelectedNode = tree.Nodes(0)
                     WhenShown(Of FrmStructureName)(Sub(f) NameAs(f, "Extra"))
                     CallPrivate(editor, "addButton_Click", Nothing, EventArgs.Empty)
                     ' The tree labels nodes as "name (type)", so the new node is found as "Extra
                     ' (N)".
                     tree.SelectedNode = tree.Nodes(0).Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = "Extra (N)")
                     ' With type index 2 chosen, the next added row gets type A, as the expected
                     ' "A Kind < Extra" shows.
                     Field(Of ComboBox)(editor, "typeComboBox").SelectedIndex = 2
                     WhenShown(Of FrmStructureName)(Sub(f) NameAs(f, "Kind"))
                     CallPrivate(editor, "addButton_Click", Nothing, EventArgs.Empty)
                     ' This is read while the editor is still open, between the adds and the
                     ' delete.
                     added = StructureRows(design, 1)
                     tree.SelectedNode = tree.Nodes(0).Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = "Extra (N)")
                     ' Yes confirms the delete, which must remove Extra together with Kind beneath
                     ' it, bringing the rows back to before.
                     Answers.Enqueue(DialogResult.Yes)
                     CallPrivate(editor, "deleteButton_Click", Nothing, EventArgs.Empty)
                 End Using
             End Sub)

        ' The added rows have the highest XSIDs, so StructureRows, ordered by XSID, lists them
        ' last.
        Assert.Equal(before.Concat({"N Extra < Invoice", "A Kind < Extra"}), added)
        Assert.Equal(before, StructureRows(design, 1))
    End Sub

    <Fact>
    Public Sub RenamingOrDeletingTheRootInDetailsShowsInTheList()
        Dim design = ImportHostDesign()
        Dim result = OnUi(Function()
                              Using dialog As New NewXMLStructureDialog With {.XSDSGN = design}
                                  dialog.Show()
                                  Dim grid = Field(Of DataGridView)(dialog, "dataGridView1")
                                  Dim names = Function() grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value)).ToList()
                                  ' inEditor opens details for the selected row;
                                  ' detailsButton_Click shows XMLEditor2 modally. BeginInvoke runs
                                  ' the edit from the editor's own loop after the watcher's tick
                                  ' returns, so boxes the edit opens are answered by later ticks.
                                  Dim inEditor = Sub(edit As Action(Of XMLEditor2))
                                                     WhenShown(Of XMLEditor2)(Sub(editor) editor.BeginInvoke(Sub()
                                                                                                                 Dim tree = Field(Of TreeView)(editor, "treeView1")
                                                                                                                 ' The root is selected because rename and delete act
                                                                                                                 ' on the selected node.
                                                                                                                 tree.SelectedNode = tree.Nodes(0)
                                                                                                                 edit(editor)
                                                                                                             End Sub))
                                                     CallPrivate(dialog, "detailsButton_Click", Nothing, EventArgs.Empty)
                                                 End Sub
                                  SelectRow(grid, "Invoice")
                                  ' Invoice is copied and the copy is edited instead. The copy is
                                  ' the last name starting "Invoice_", and the original stays for
                                  ' the other tests.
                                  CallPrivate(dialog, "copyButton_Click", Nothing, EventArgs.Empty)
                                  Dim copy = names().Last(Function(n) n.StartsWith("Invoice_"))
                                  SelectRow(grid, copy)
                                  inEditor(Sub(editor)
                                               WhenShown(Of FrmStructureName)(Sub(f) NameAs(f, "Root renamed"))
                                               CallPrivate(editor, "renameButton_Click", Nothing, EventArgs.Empty)
                                               ' Closing ends the modal editor, so
                                               ' detailsButton_Click returns and the list can be
                                               ' read again.
                                               editor.Close()
                                           End Sub)
                                  Dim renamed = names()
                                  SelectRow(grid, "Root renamed")
                                  ' There is no Close here: deleting the root has to end the
                                  ' editor itself, or detailsButton_Click would not return.
                                  inEditor(Sub(editor)
                                               Answers.Enqueue(DialogResult.Yes)
                                               CallPrivate(editor, "deleteButton_Click", Nothing, EventArgs.Empty)
                                           End Sub)
                                  Return Tuple.Create(copy, renamed, names())
                              End Using
                          End Function)

        Assert.Contains("Root renamed", result.Item2)
        Assert.DoesNotContain(result.Item1, result.Item2)
        Assert.DoesNotContain("Root renamed", result.Item3)
        ' Neither the copy's old name nor the renamed root may remain as a row of this design in
        ' I4IXSP.
        Assert.Empty(Rows("SELECT XSID FROM I4IXSP WHERE XSDSGN = " & design & " AND XSDESC IN ('" & result.Item1 & "', 'Root renamed')"))
    End Sub

    <Fact>
    Public Sub RenamingInTheListKeepsTheProgramRunningAndOtherDesignsRows()
        Dim design = ImportHostDesign()
        ' Another design's root with the same per-design XSID as "Invoice".
        Rows("INSERT INTO I4IXSP (XSID, XSDESC, XSTYPE, XSDSGN, XSXMID, XSPRTID) SELECT XSID, 'Other', 'S', 777, 1, 0 FROM I4IXSP WHERE XSDSGN = " & design & " AND XSDESC = 'Invoice' AND XSTYPE = 'S'")
        Dim listed = OnUi(Function()
                              Using dialog As New NewXMLStructureDialog With {.XSDSGN = design}
                                  dialog.Show()
                                  Dim grid = Field(Of DataGridView)(dialog, "dataGridView1")
                                  SelectRow(grid, "Invoice")
                                  ' CurrentCell is set so that BeginEdit opens the name cell of
                                  ' the selected row.
                                  grid.CurrentCell = grid.SelectedRows(0).Cells(0)
                                  grid.BeginEdit(True)
                                  ' The text goes through the editing control and is committed by
                                  ' EndEdit, as a user edit would be, so the grid's end-edit
                                  ' handling does the rename.
                                  grid.EditingControl.Text = "Invoice renamed"
                                  grid.EndEdit()
                                  ' Queued messages are pumped so any work set off by the commit
                                  ' finishes before the rows are read.
                                  Application.DoEvents()
                                  ' The first row of structure 1 (the S root) is appended. It must
                                  ' read "S Invoice renamed", which shows the database changed and
                                  ' not just the grid.
                                  Dim names = grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value)).Concat(StructureRows(design, 1).Take(1)).ToList()
                                  ' The name is put back so later tests still find "Invoice".
                                  grid.SelectedRows(0).Cells(0).Value = "Invoice"
                                  Application.DoEvents()
                                  Return names
                              End Using
                          End Function)

        ' This is read before the cleanup. The foreign row shares Invoice's XSID and must still
        ' say "Other", showing the rename touched only this design.
        Dim other = Rows("SELECT XSDESC FROM I4IXSP WHERE XSDSGN = 777")
        ' Design 777's row is removed before the asserts, so it is gone even when one of them
        ' fails.
        Rows("DELETE FROM I4IXSP WHERE XSDSGN = 777")

        Assert.Contains("Invoice renamed", listed)
        Assert.Contains("S Invoice renamed", listed)
        Assert.Equal({"Other"}, other)
    End Sub

    Private Shared Sub NameAs(ByVal form As FrmStructureName, ByVal name As String)
        ' This fills the name and presses OK. It is used inside WhenShown handlers, so it runs
        ' while FrmStructureName is shown modally.
        Field(Of TextBox)(form, "txtName").Text = name
        Field(Of Button)(form, "BO_OK").PerformClick()
    End Sub

    Private Shared Sub SelectRow(ByVal grid As DataGridView, ByVal description As String)
        ' The first column must match exactly; First throws if no row carries the text.
        grid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value) = description).Selected = True
    End Sub

    Private Shared Function XmidOf(ByVal design As Integer, ByVal name As String) As Integer
        ' Single throws unless exactly one S row of the design has this name, so each name used
        ' here must be unique within the design.
        Return CInt(Rows("SELECT XSXMID FROM I4IXSP WHERE XSTYPE = 'S' AND XSDSGN = " & design & " AND XSDESC = '" & name & "'").Single())
    End Function

    ''' <summary>Each row of the structure as "type description &lt; parent description", by XSID.</summary>
    Private Shared Function StructureRows(ByVal design As Integer, ByVal xmid As Integer) As List(Of String)
        ' The left join keeps the root, which has no parent, and IFNULL drops " < " when the
        ' parent is NULL. Parents are matched within the same design because XSIDs repeat across
        ' designs. For example, a row gives "E InvoiceNo < HEADER".
        Return Rows("SELECT c.XSTYPE || ' ' || c.XSDESC || IFNULL(' < ' || p.XSDESC, '') FROM I4IXSP c LEFT JOIN I4IXSP p ON p.XSID = c.XSPRTID AND p.XSDSGN = c.XSDSGN" &
                    " WHERE c.XSDSGN = " & design & " AND c.XSXMID = " & xmid & " ORDER BY c.XSID")
    End Function

    Private Shared Function Rows(ByVal sql As String) As List(Of String)
        ' Each query connects its own DataLayer.
        Dim data As New PC_Designer.CLS.DataLayer()
        data.Connect()
        Dim rs = data.Exec(sql)
        Dim found As New List(Of String)
        ' The recordset is walked to EOF, taking only the first column of each record as text.
        Do While Not rs.EOF
            found.Add(CStr(rs.Fields(0).Value))
            rs.MoveNext()
        Loop
        Return found
    End Function
End Class
