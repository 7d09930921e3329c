Imports PC_Designer.CLS
Imports PC_Designer.GUI

''' <summary>The area fields of an output design of the imported design (FrmDesignAreaFields).</summary>
Public Class DesignAreaFieldsTests
    <Fact>
    Public Sub AddsAFieldThroughThePickersAndSavesItsProperties()
        Dim design = ImportHostDesign()
        Dim form = OpenAreaFields(design, 1)
        ' Field 20 (Customer) of area 10 leaves output design 1 and comes back through the pickers;
        ' its saved properties are the imported ones, so the design stays as imported.
        OnUi(Sub()
                 SelectRow(form, "10", "20")
                 Answers.Enqueue(DialogResult.Yes)
                 ' Yes is queued before the delete so its confirmation is answered and field 20
                 ' leaves output design 1.
                 CallPrivate(form, "BO_DEL_Click", form, EventArgs.Empty)
             End Sub)
        Assert.DoesNotContain(Rows(design, 1), Function(r) r(0) = "10" AndAlso r(1) = "20")

        ' Both pickers are set up before the add: the area picker double-clicks area 10, then the
        ' field picker adds field 20 with its add-field button.
        WhenShown(Of FrmAreaGridSelection)(Sub(picker) Pick(picker, "FieldGrid", "10", "FieldGrid_DoubleClick"))
        WhenShown(Of FrmFieldGridNoLine)(Sub(picker) Pick(picker, "_FieldGrid", "20", "BO_ADDFIELD_Click"))
        OnUi(Sub() CallPrivate(form, "BO_ADD_Click", form, EventArgs.Empty))
        ' The new row holds area 10, field 20, sequence 20, column 0, a blank style, an empty XML
        ' position and a blank format, before any properties are saved.
        Assert.Contains({"10", "20", "20", "0", " ", "", " "}, Rows(design, 1))

        OnUi(Sub()
                 Dim row = SelectRow(form, "10", "20")
                 ' Sub-item 1 shows the area name and sub-item 3 the field description.
                 Assert.Equal({"HEADER", "Customer"}, {row.SubItems(1).Text, row.SubItems(3).Text})
                 Field(Of TextBox)(form, "ColumnNum").Text = "2"
                 Dim style = Field(Of ComboBox)(form, "StyleCombo")
                 style.SelectedIndex = style.FindStringExact("NORMAL")
                 Dim position = Field(Of ComboBox)(form, "XmlPositionCombo")
                 position.SelectedIndex = position.FindStringExact("Customer")
                 ' The format combo is set by its value, while the other two combos are set by
                 ' finding their display text.
                 Field(Of ComboBox)(form, "FormatCombo").SelectedValue = "TEXT"
                 CallPrivate(form, "BO_SAVE_Click", form, EventArgs.Empty)
                 form.Close()
             End Sub)
        ' After the save the row has column 2, style NORMAL and format TEXT; choosing Customer as
        ' XML position stores 5, not the text shown.
        Assert.Contains({"10", "20", "20", "2", "NORMAL", "5", "TEXT"}, Rows(design, 1))
    End Sub

    <Fact>
    Public Sub AddAllFieldsTakesEveryFieldOfThePickedArea()
        Dim design = ImportHostDesign()
        ' Output ids go 1, 11, 21, ..., so output 2 is used by no other test and output 1 stays as
        ' imported.
        Dim form = OpenAreaFields(design, 2)
        ' Only the area picker is answered; add-all takes the fields of area 20 without a field
        ' picker.
        WhenShown(Of FrmAreaGridSelection)(Sub(picker) Pick(picker, "FieldGrid", "20", "FieldGrid_DoubleClick"))
        OnUi(Sub() CallPrivate(form, "BO_ADDALLFIELD_Click", form, EventArgs.Empty))

        ' The expected fields are the I4IIFP field ids of area 20 in the imported design.
        Dim areaFields = Table("select IFDSGN, IFARNR, IFFLDI from I4IIFP", 3).Where(Function(r) r(0) = design.ToString() AndAlso r(1) = "20").Select(Function(r) r(2))
        ' Both sides are sorted because the insertion order is not what is being checked.
        Assert.Equal(areaFields.OrderBy(Function(f) f), Rows(design, 2).Select(Function(r) r(1)).OrderBy(Function(f) f))
        ' Area 20 in every row, each with its field id as sequence.
        Assert.All(Rows(design, 2), Sub(r) Assert.Equal({"20", r(1)}, {r(0), r(2)}))

        OnUi(Sub()
                 Assert.Equal(areaFields.Count(), Field(Of ListView)(form, "AreaFieldGrid").Items.Count)
                 SelectRow(form, "20", areaFields.First())
                 Answers.Enqueue(DialogResult.Yes)
                 ' One row of area 20 is selected, yet the area delete is expected to empty output
                 ' design 2.
                 CallPrivate(form, "BO_DELAREA_Click", form, EventArgs.Empty)
                 form.Close()
             End Sub)
        Assert.Empty(Rows(design, 2))
    End Sub

    <Fact>
    Public Sub FieldPickerAddAllGivesEachFieldItsOwnSequence()
        Dim design = ImportHostDesign()
        Dim form = OpenAreaFields(design, 3)
        WhenShown(Of FrmAreaGridSelection)(Sub(picker) Pick(picker, "FieldGrid", "20", "FieldGrid_DoubleClick"))
        ' Add-all in the field picker, run with field 10 focused, adds fields 10, 20 and 30, each
        ' with its field id as sequence.
        WhenShown(Of FrmFieldGridNoLine)(Sub(picker) Pick(picker, "_FieldGrid", "10", "BO_ADDALLFIELDS_Click"))
        OnUi(Sub() CallPrivate(form, "BO_ADD_Click", form, EventArgs.Empty))
        Assert.Equal({"10 10", "20 20", "30 30"}, Rows(design, 3).Select(Function(r) r(1) & " " & r(2)).OrderBy(Function(r) r))

        OnUi(Sub()
                 Dim grid = Field(Of ListView)(form, "AreaFieldGrid")
                 ' The grid lists the same three fields in this order in sub-item 2.
                 Assert.Equal({"10", "20", "30"}, grid.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(2).Text))
                 SelectRow(form, "20", "10")
                 Answers.Enqueue(DialogResult.Yes)
                 CallPrivate(form, "BO_DELAREA_Click", form, EventArgs.Empty)
                 form.Close()
             End Sub)
        Assert.Empty(Rows(design, 3))
    End Sub

    ''' <summary>The dialog as FrmDesign's area-fields button opens it for an output design.</summary>
    Private Function OpenAreaFields(ByVal design As Integer, ByVal output As Integer) As FrmDesignAreaFields
        ' The globals are set before the form is created and shown, all inside one call on the UI
        ' thread.
        Return OnUi(Function()
                        Globals.DSGValue = design
                        Globals.DSGOutValue = output
                        Dim form As New FrmDesignAreaFields With {.XmlStructureId = 1, .FrmDesignODesignId = output.ToString()}
                        form.Show()
                        Return form
                    End Function)
    End Function

    Private Function SelectRow(ByVal form As FrmDesignAreaFields, ByVal area As String, ByVal fieldId As String) As ListViewItem
        ' First throws when no row has this area and sub-item 2, so a missing row fails the test
        ' here.
        Dim row = Field(Of ListView)(form, "AreaFieldGrid").Items.Cast(Of ListViewItem).First(Function(i) i.Text = area AndAlso i.SubItems(2).Text = fieldId)
        row.Selected = True
        Return row
    End Function

    ''' <summary>
    ''' In a picker, focuses the row whose first column reads text and runs the handler, after the
    ''' tick that found the picker; then closes the picker if the handler did not.
    ''' </summary>
    Private Sub Pick(ByVal picker As Form, ByVal gridName As String, ByVal text As String, ByVal handler As String)
        picker.Tag = "answered"
        ' BeginInvoke queues the work, so it runs after the current message and not inside the
        ' tick that found the picker.
        picker.BeginInvoke(Sub()
                               Dim grid = Field(Of ListView)(picker, gridName)
                               grid.FocusedItem = grid.Items.Cast(Of ListViewItem).First(Function(i) i.Text = text)
                               CallPrivate(picker, handler, grid, EventArgs.Empty)
                               If picker.Visible Then picker.Close()
                           End Sub)
    End Sub

    ''' <summary>I4IDFP rows of the output design: area, field, sequence, column, style, XML position, format.</summary>
    Private Function Rows(ByVal design As Integer, ByVal output As Integer) As List(Of String())
        ' Filters in memory on the design and output ids compared as text, then drops those two
        ' columns so each row starts at the area.
        Return Table("select DFDSGN, DFTDSG, DFARNR, DFFLDI, DFSEQU, DFCLMN, DFSTYL, DFXMPS, DFOUTF from I4IDFP", 9) _
            .Where(Function(r) r(0) = design.ToString() AndAlso r(1) = output.ToString()).Select(Function(r) r.Skip(2).ToArray()).ToList()
    End Function

    Private Function Table(ByVal sql As String, ByVal columns As Integer) As List(Of String())
        Dim layer As New DataLayer
        layer.Connect()
        Dim rs = layer.Exec(sql)
        Dim found As New List(Of String())
        Do Until rs.EOF
            ' Every column value is turned into its string form, so callers compare text such as
            ' "10" rather than numbers.
            found.Add(Enumerable.Range(0, columns).Select(Function(i) rs.Fields(i).Value.ToString()).ToArray())
            rs.MoveNext()
        Loop
        Return found
    End Function
End Class
