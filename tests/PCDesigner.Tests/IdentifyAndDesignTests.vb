Imports Infragistics.Win.UltraWinToolbars
Imports PC_Designer
Imports PC_Designer.CLS

''' <summary>The Identify and Design tab: LoadSpoolFileControl in the main window and its dialogs.</summary>
Public Class IdentifyAndDesignTests
    ''' <summary>
    ''' The main window on the Identify and Design tab with the host design imported and its spool
    ''' file freshly downloaded, the design chosen in the ribbon's combo and "Load Design" clicked.
    ''' </summary>
    Private Shared Function OpenDesign() As LoadSpoolFileControl
        ' The main window is shared with the other tests through MainWindow, so everything below
        ' acts on that one form and its spoolFileControl rather than on a fresh window.
        Dim form = MainWindow()
        ImportHostDesign()
        ' The host spool file is copied over I4ISOP with overwrite True on every call, so content
        ' that other tests saved into the spool file or emptied out is replaced by the same 18
        ' host lines before the design loads.
        File.Copy(Path.Combine(RepoDir, "tests", "data", "host", "i4isop"), Path.Combine(form.Param.TempFolder, "I4ISOP"), True)
        Return OnUi(Function()
                        ' The tab is found as the ribbon button whose Tag is a RibbonTab keyed
                        ' "Identify and Design"; First throws if no such button exists, so a
                        ' renamed tab key fails here rather than later.
                        RibbonControls(form).OfType(Of Button).First(Function(b) TypeOf b.Tag Is RibbonTab AndAlso DirectCast(b.Tag, RibbonTab).Key = "Identify and Design").PerformClick()
                        ' Get Data From Host refreshes the design lists after its import.
                        form.spoolFileControl.LoadComboDesign()
                        ' IndexOf returns -1 when the description is not listed, which leaves the
                        ' combo with no selection and makes Load Design act without a chosen
                        ' design.
                        Dim list = DirectCast(RibbonControl(form, "Design Template"), ComboBox)
                        list.SelectedIndex = list.Items.IndexOf("Invoice test design")
                        ' Setting SelectedIndex in code does not raise SelectionChangeCommitted in
                        ' WinForms, so the protected raiser is invoked to run the handler that
                        ' takes the chosen design, as a user's pick would.
                        CallPrivate(list, "OnSelectionChangeCommitted", EventArgs.Empty)
                        ' Load Design runs only after the committed selection, so it loads the
                        ' spool file for the design just picked.
                        DirectCast(RibbonControl(form, "Load Design"), Button).PerformClick()
                        Return form.spoolFileControl
                    End Function)
    End Function

    ''' <summary>
    ''' The Identify and Design form (LoadSpoolFile), created as the ribbon's "Identify and Design
    ''' Form" creates it, once OpenDesign has chosen the host design; its Load loads the spool file.
    ''' </summary>
    Private Shared Function OpenDesignForm() As LoadSpoolFile
        ' Only OpenDesign's effect on the main window is needed here; the control it returns is
        ' dropped.
        OpenDesign()
        Return OnUi(Function()
                        ' Show, not ShowDialog, so the UI call returns the open form and the
                        ' caller keeps driving it.
                        Dim designForm As New LoadSpoolFile
                        designForm.Show()
                        Return designForm
                    End Function)
    End Function

    Private Shared Function Grid(ByVal control As Control) As DataGridView
        ' Goes through Ctl, so the same lookup serves both LoadSpoolFileControl and LoadSpoolFile,
        ' whichever way their grid field is declared.
        Return Ctl(Of DataGridView)(control, "dataGridView1")
    End Function

    ''' <summary>Each grid row as "page|line|area|area line|text".</summary>
    Private Shared Function GridRows(ByVal control As Control) As List(Of String)
        ' Each cell value goes through CStr, so an empty cell joins as nothing between bars; a row
        ' with page and line only reads "2|5||" at the start.
        Return OnUi(Function() Grid(control).Rows.Cast(Of DataGridViewRow) _
                        .Select(Function(row) String.Join("|", row.Cells.Cast(Of DataGridViewCell).Select(Function(cell) CStr(cell.Value)))).ToList())
    End Function

    ''' <summary>Each grid row as "page|line|area|area line".</summary>
    Private Shared Function AreaMarks(ByVal control As Control) As List(Of String)
        ' Splitting on "|" and keeping four parts drops the text column, e.g. "1|1|10|1|INVOICE
        ' NO. 000123 ..." becomes "1|1|10|1", so area marks compare without the spool text.
        Return GridRows(control).Select(Function(row) String.Join("|", row.Split("|"c).Take(4))).ToList()
    End Function

    ''' <summary>
    ''' The marks loaded, with a three-line area new on the last grid row (page 3 line 5) and
    ''' inserted on the last line of page 2: each copy keeps only its first line, on its own page.
    ''' </summary>
    Private Shared Function WithAreaOnLastLines(ByVal loaded As List(Of String), ByVal number As String) As List(Of String)
        ' ToList copies the list, so the caller's loaded marks stay unchanged for later
        ' comparisons.
        Dim expected = loaded.ToList()
        expected(12) = "2|6|" & number & "|1"
        expected(17) = "3|5|" & number & "|1"
        Return expected
    End Function

    ''' <summary>A control of a designer file, declared WithEvents (field "_name") or not.</summary>
    Private Shared Function Ctl(Of T)(ByVal owner As Object, ByVal name As String) As T
        ' IgnoreCase lets a WithEvents backing field such as "_dataGridView1" be found whatever
        ' the case of the designer name; when no such field exists the plain name is used.
        Dim events = owner.GetType().GetField("_" & name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.IgnoreCase)
        Return Field(Of T)(owner, If(events IsNot Nothing, "_" & name, name))
    End Function

    ''' <summary>The first row of a query on the program's database, its values joined by "|".</summary>
    Private Shared Function Query(ByVal sql As String, ByVal columns As Integer) As String
        ' A new DataLayer is connected for each query and disconnected after the one row is read.
        Dim data As New DataLayer
        data.Connect()
        Dim record = data.Exec(sql)
        ' EOF on the first read gives Nothing; otherwise the first columns values are joined, so
        ' columns must not exceed the select's column count, e.g. "select count(*) ..." with 1
        ' gives "0".
        Dim row = If(record.EOF, Nothing, String.Join("|", Enumerable.Range(0, columns).Select(Function(i) CStr(record.Fields(i).Value))))
        data.DisConnect()
        Return row
    End Function

    ''' <summary>Runs a statement with ? marks and their values on the program's database.</summary>
    Private Shared Sub Store(ByVal sql As String, ByVal ParamArray values() As Object)
        Dim data As New DataLayer
        data.Connect()
        ' The values go to Exec in the order of the ? marks in the statement.
        data.Exec(sql, values)
        data.DisConnect()
    End Sub

    ''' <summary>Makes the grid row the current one, as a click on it does.</summary>
    Private Shared Sub ClickRow(ByVal control As Control, ByVal index As Integer)
        ' Cell 4 is the text column, after page, line, area and area line.
        Grid(control).CurrentCell = Grid(control).Rows(index).Cells(4)
    End Sub

    ''' <summary>A right-click on the grid row, as Mono's grid reports it: the row becomes current, then the click.</summary>
    Private Shared Sub RightClickRow(ByVal control As Control, ByVal index As Integer)
        ClickRow(control, index)
        ' The protected raiser is called with column 4, the row index and a single right-button
        ' click, which delivers CellMouseClick to the control's handlers after the row was made
        ' current.
        CallPrivate(Grid(control), "OnCellMouseClick", New DataGridViewCellMouseEventArgs(4, index, 0, 0, New MouseEventArgs(MouseButtons.Right, 1, 0, 0, 0)))
    End Sub

    ''' <summary>A click on the ruler's column, as Mono's grid reports it: the cell becomes current, then the click.</summary>
    Private Shared Sub ClickRuler(ByVal control As Control, ByVal column As Integer)
        ' The ruler is a one-row grid with one column per position of the line; column index i
        ' stands for position i + 1, so column 12 is position 13.
        Dim ruler = Ctl(Of DataGridView)(control, "Ruler")
        ruler.CurrentCell = ruler(column, 0)
        ' Left button, one click, on row 0 of the chosen column, after that cell became current.
        CallPrivate(ruler, "OnCellMouseClick", New DataGridViewCellMouseEventArgs(column, 0, 0, 0, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)))
    End Sub

    ''' <summary>Row menu "New Area" on the row; FrmArea saves an area of that name and lines. Returns its number.</summary>
    Private Shared Function NewArea(ByVal control As Control, ByVal row As Integer, ByVal name As String, ByVal lines As Integer) As String
        ' Filled inside the dialog's posted action; the function returns it after the menu click's
        ' UI call has finished.
        Dim number As String = Nothing
        ' The handler is registered before the menu click so it is in place when FrmArea shows;
        ' BeginInvoke posts the work, so it runs after the dialog has finished showing.
        WhenShown(Of GUI.FrmArea)(Sub(area) area.BeginInvoke(New Action(Sub()
                                                                             ' The Id box is read before anything is typed, so
                                                                             ' the number returned is the one the dialog proposed
                                                                             ' for the new area.
                                                                             number = Ctl(Of TextBox)(area, "Id").Text
                                                                             Ctl(Of TextBox)(area, "AName").Text = name
                                                                             Ctl(Of TextBox)(area, "Lines").Text = lines.ToString()
                                                                             CallPrivate(area, "btnSaveClose_Click", area, EventArgs.Empty)
                                                                             ' Close follows the save handler, so the dialog ends
                                                                             ' here in any case and the menu click can return.
                                                                             area.Close()
                                                                         End Sub)))
        OnUi(Sub()
                 RightClickRow(control, row)
                 ' OPCNEWA is the row menu's New Area item, set up by the right-click just before
                 ' it.
                 Ctl(Of ToolStripMenuItem)(control, "OPCNEWA").PerformClick()
             End Sub)
        Return number
    End Function

    ''' <summary>Row menu "Insert Existing Area" on the row, where the area of this number is picked from the list.</summary>
    Private Shared Sub InsertArea(ByVal control As Control, ByVal row As Integer, ByVal number As String)
        WhenShown(Of FrmAreaGridLines)(Sub(pick)
                                           Dim list = Ctl(Of ListView)(pick, "FieldGrid")
                                           ' The item whose text equals the area number is made
                                           ' the focused item; First throws if the number is not
                                           ' listed.
                                           list.FocusedItem = list.Items.Cast(Of ListViewItem).First(Function(item) item.Text = number)
                                           ' The double-click handler is called with the list as
                                           ' sender right after the focused item is set, so it
                                           ' picks that area.
                                           CallPrivate(pick, "FieldGrid_DoubleClick", list, EventArgs.Empty)
                                       End Sub)
        OnUi(Sub()
                 RightClickRow(control, row)
                 Ctl(Of ToolStripMenuItem)(control, "OPCINSA").PerformClick()
             End Sub)
    End Sub

    ''' <summary>The ribbon's Save, then its Load Design.</summary>
    Private Shared Sub SaveAndLoadDesign(ByVal form As GUI.MainForm)
        ' Both clicks run in one UI call, so Load Design reads back what Save has just written.
        OnUi(Sub()
                 DirectCast(RibbonControl(form, "Save"), Button).PerformClick()
                 DirectCast(RibbonControl(form, "Load Design"), Button).PerformClick()
             End Sub)
    End Sub

    ''' <summary>Row menu "Delete Area" on the row.</summary>
    Private Shared Sub DeleteArea(ByVal control As LoadSpoolFileControl, ByVal row As Integer)
        OnUi(Sub()
                 RightClickRow(control, row)
                 Ctl(Of ToolStripMenuItem)(control, "OPCDELA").PerformClick()
             End Sub)
    End Sub

    ''' <summary>Row menu "Define Area Relations": its rows as "parent>child", joined by " ", after a click on each column header.</summary>
    Private Shared Function RelationOrders(ByVal control As LoadSpoolFileControl) As List(Of String)
        Dim orders As New List(Of String)
        ' Posted, so the relations grid is filled before the column clicks sort it.
        WhenShown(Of FrmOutDesign)(Sub(relations) relations.BeginInvoke(New Action(Sub()
                                                                                       Dim grid = Ctl(Of ListView)(relations, "RelationGrid")
                                                                                       ' Columns 0, 1 and 2 are clicked in turn and the
                                                                                       ' order after each click is recorded, giving three
                                                                                       ' entries.
                                                                                       For column = 0 To 2
                                                                                           CallPrivate(relations, "RelationGrid_ColumnClick", grid, New ColumnClickEventArgs(column))
                                                                                           ' Each item's text and first subitem form
                                                                                           ' "parent>child", e.g. "HEADER>DETAIL".
                                                                                           orders.Add(String.Join(" ", grid.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & ">" & i.SubItems(1).Text)))
                                                                                       Next
                                                                                       relations.Close()
                                                                                   End Sub)))
        OnUi(Sub()
                 ' Row 0 is used only to open the row menu; the relations dialog is opened from
                 ' it.
                 RightClickRow(control, 0)
                 Ctl(Of ToolStripMenuItem)(control, "OPCPARENT").PerformClick()
             End Sub)
        Return orders
    End Function

    ''' <summary>Row menu "Edit Area" on the row; edit runs on the dialog once it shows and closes it.</summary>
    Private Shared Sub EditArea(ByVal control As Control, ByVal row As Integer, ByVal edit As Action(Of GUI.FrmArea))
        ' The action runs posted on the dialog, so the edit itself has to end the dialog, by Save
        ' and Close or by Close.
        WhenShown(Of GUI.FrmArea)(Sub(area) area.BeginInvoke(New Action(Sub() edit(area))))
        OnUi(Sub()
                 RightClickRow(control, row)
                 Ctl(Of ToolStripMenuItem)(control, "OPCEDITA").PerformClick()
             End Sub)
    End Sub

    ''' <summary>
    ''' Relations with the area as parent of DETAIL and as child of HEADER, then row menu "Edit Area"
    ''' on row 2, where edit fills the dialog before its Save and Close. Returns RelationOrders after
    ''' it, each order's rows sorted.
    ''' </summary>
    Private Shared Function EditAreaWithRelations(ByVal control As LoadSpoolFileControl, ByVal number As String, ByVal edit As Action(Of GUI.FrmArea)) As List(Of String)
        OnUi(Sub()
                 ' Design 500 gets a relation with the new area as parent of area 20; "Call New"
                 ' is needed to call a method on a new instance as a statement.
                 Call New IdentifyParent().RecordInsertOne(500, CInt(number), 20, 3)
                 ' A relation with area 10 as parent of the new area, so the area is both parent
                 ' and child before the edit.
                 Call New IdentifyParent().RecordInsertOne(500, 10, CInt(number), 4)
             End Sub)
        ' Row 2 is where NewArea placed the area in the tests that use this.
        EditArea(control, 2, Sub(area)
                                 edit(area)
                                 Ctl(Of Button)(area, "btnSaveClose").PerformClick()
                             End Sub)
        ' Drains what the edit showed, so RelationOrders and later TakeMessages calls start from
        ' nothing.
        TakeMessages()
        ' Sorting each order's rows removes the sort by column, so all three entries are equal,
        ' e.g. "CARRIED>DETAIL HEADER>CARRIED HEADER>DETAIL", and tests can compare them to one
        ' repeated string.
        Return RelationOrders(control).Select(Function(o) String.Join(" ", o.Split(" "c).OrderBy(Function(r) r))).ToList()
    End Function

    ''' <summary>The ruler's cells: "." plain, "[" first and "#" further positions of a field.</summary>
    Private Shared Function RulerMarks(ByVal control As LoadSpoolFileControl) As String
        Dim ruler = Ctl(Of DataGridView)(control, "Ruler")
        ' DarkBlue is checked before Black, every other colour gives "."; a field at positions 13
        ' to 18 reads "............[#####".
        Return String.Concat(Enumerable.Range(0, ruler.Columns.Count).Select(Function(i) If(ruler(i, 0).Style.BackColor = Drawing.Color.DarkBlue, "[", If(ruler(i, 0).Style.BackColor = Drawing.Color.Black, "#", "."))))
    End Function

    <Fact>
    Public Sub LoadDesignShowsPageLineAreaAreaLineAndText()
        ' Goes through OpenDesign, so the grid is the one filled by Load Design from the fresh
        ' host spool copy.
        Dim rows = GridRows(OpenDesign())

        ' 18 rows: seven lines on page 1, six on page 2 and five on page 3.
        Assert.Equal(18, rows.Count)
        Assert.Equal("1|1|10|1|INVOICE NO. 000123           DATE 15.01.2024", rows(0))
        Assert.Equal("3|4|20|1|ITM-001   BOLTS M8                5        6.25", rows(16))
    End Sub

    <Fact>
    Public Sub PropertiesRenameIsListedAtOnceAndKeepsTheDesignChosen()
        Dim control = OpenDesign()
        Dim form = MainWindow()
        ' This handler runs directly when the Properties dialog shows, without posting.
        WhenShown(Of FrmDesignOnly)(Sub(properties)
                                        Ctl(Of TextBox)(properties, "Description").Text = "Invoice renamed"
                                        ' The Leave handler runs before Save so the typed
                                        ' description is taken as if the user had left the box.
                                        CallPrivate(properties, "Description_Leave", properties, EventArgs.Empty)
                                        CallPrivate(properties, "BO_SAVE_Click", properties, EventArgs.Empty)
                                    End Sub)
        Try
            Dim listed = OnUi(Function()
                                  DirectCast(RibbonControl(form, "Properties"), Button).PerformClick()
                                  ' Both lists are read in the same UI call as the Properties
                                  ' click, to show the rename is listed before anything else
                                  ' refreshes them.
                                  Return DirectCast(RibbonControl(form, "Design Template"), ComboBox).Text & "|" & Ctl(Of ComboBox)(control, "CmbDesign").Text
                              End Function)

            Assert.Equal("Invoice renamed|Invoice renamed", listed)
            ' The renamed text still maps to design 500, so the design chosen is kept, not just
            ' its caption.
            Assert.Equal(500, New Design().RecordReadFromCombo(OnUi(Function() Ctl(Of ComboBox)(control, "CmbDesign").Text)))
        Finally
            ' The description is put back and both lists refilled, so later tests find "Invoice
            ' test design".
            OnUi(Sub()
                     Dim design As New Design
                     design.RecordRead(500)
                     design.Description = "Invoice test design"
                     design.RecordUpdate(500)
                     control.LoadComboDesign()
                 End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub PropertiesWithNoDesignChosenRefillsTheListAndChoosesNone()
        Dim control = OpenDesign()
        Dim form = MainWindow()
        ' The chosen design is kept to restore it afterwards; zero stands for no design chosen.
        Dim chosen = Globals.DSGValue
        Globals.DSGValue = 0
        ' The dialog is closed as soon as it shows, without a save.
        WhenShown(Of FrmDesignOnly)(Sub(properties) properties.BeginInvoke(New Action(AddressOf properties.Close)))
        Try
            Dim shown = OnUi(Function()
                                 DirectCast(RibbonControl(form, "Properties"), Button).PerformClick()
                                 Return Globals.DSGValue & "|" & RibbonControl(form, "Properties").Enabled & "|" &
                                     DirectCast(RibbonControl(form, "Design Template"), ComboBox).SelectedIndex & "|" & Ctl(Of ComboBox)(control, "CmbDesign").SelectedIndex
                             End Function)

            ' The design stays 0, Properties stays enabled and both lists end with SelectedIndex
            ' -1.
            Assert.Equal("0|True|-1|-1", shown)
        Finally
            Globals.DSGValue = chosen
            OnUi(Sub() control.LoadComboDesign())
        End Try
    End Sub

    <Fact>
    Public Sub PropertiesRefusesANewDesignIdThatIsNoNumberAndStaysOpen()
        Dim control = OpenDesign()
        Dim form = MainWindow()
        Dim chosen = Globals.DSGValue
        ' The design count before the attempt, compared with the count after it.
        Dim designs = Query("select count(*) from I4IDSP", 1)
        Globals.DSGValue = 0
        ' Drains earlier messages so only the one from this save is counted.
        TakeMessages()
        Dim failure As Exception = Nothing
        Dim stayed As Boolean
        WhenShown(Of FrmDesignOnly)(Sub(properties) properties.BeginInvoke(New Action(Sub()
                                                                                         ' An Id of "x5" is not a number, which the save has
                                                                                         ' to refuse.
                                                                                         Ctl(Of TextBox)(properties, "Id").Text = "x5"
                                                                                         Ctl(Of TextBox)(properties, "ShortName").Text = "NOID"
                                                                                         ' Any exception from the save is captured here, so
                                                                                         ' it is asserted on the test thread instead of being
                                                                                         ' thrown inside the UI call.
                                                                                         Try
                                                                                             CallPrivate(properties, "BO_SAVE_Click", properties, EventArgs.Empty)
                                                                                         Catch ex As Exception
                                                                                             failure = ex
                                                                                         End Try
                                                                                         ' Visible is read before Close, so it shows whether
                                                                                         ' the refusal left the dialog open.
                                                                                         stayed = properties.Visible
                                                                                         properties.Close()
                                                                                     End Sub)))
        Try
            OnUi(Sub() DirectCast(RibbonControl(form, "Properties"), Button).PerformClick())
        Finally
            Globals.DSGValue = chosen
            OnUi(Sub() control.LoadComboDesign())
        End Try

        Assert.Null(failure)
        Assert.True(stayed)
        ' Exactly one message was shown, the regional text with output arguments 2 and 22.
        Assert.Equal({form.RegionalSettings.StringOutput(2, 22, "", "")}, TakeMessages())
        ' Nothing was inserted into I4IDSP.
        Assert.Equal(designs, Query("select count(*) from I4IDSP", 1))
    End Sub

    <Fact>
    Public Sub NewAreaWithScannedContentMarksItsRowsAndDeleteAreaRemovesIt()
        Dim control = OpenDesign()
        Dim number As String = Nothing
        ' Runs directly when FrmArea shows, so the nested content handler is registered before
        ' View is clicked.
        WhenShown(Of GUI.FrmArea)(Sub(area)
                                      number = Ctl(Of TextBox)(area, "Id").Text
                                      Ctl(Of TextBox)(area, "AName").Text = "COLUMNS"
                                      WhenShown(Of FrmContent)(Sub(content)
                                                                   ' The first four characters of row 2's text, "ITEM",
                                                                   ' become the criterion, at position 1.
                                                                   Ctl(Of TextBox)(content, "txtContent").Select(0, 4)
                                                                   Ctl(Of Button)(content, "BO_SAVE").PerformClick()
                                                               End Sub)
                                      ' Posted, so that the content dialog opens after this handler.
                                      area.BeginInvoke(New Action(Sub()
                                                                      Ctl(Of Button)(area, "BO_View").PerformClick()
                                                                      Ctl(Of Button)(area, "btnSaveClose").PerformClick()
                                                                  End Sub))
                                  End Sub)
        OnUi(Sub()
                 RightClickRow(control, 2)
                 Ctl(Of ToolStripMenuItem)(control, "OPCNEWA").PerformClick()
             End Sub)
        ' Read before the delete, while the new area still marks row 2.
        Dim marked = GridRows(control)(2)
        Dim where = " where IHDSGN = 500 and IHARNR = " & number
        ' Joins the area header with its criterion rows; with one criterion the first row is the
        ' only one.
        Dim stored = Query("select IHAREA, IHFIXL, IDCRIX, IDPOSL, IDPAGF, IDLINE from I4IIHP join I4IIDP on IDDSGN = IHDSGN and IDARNR = IHARNR" & where, 6)

        ' The area is removed again so later tests see the design as loaded.
        DeleteArea(control, 2)

        Assert.Equal("1|3|" & number & "|1|ITEM      DESCRIPTION           QTY      AMOUNT", marked)
        Assert.Equal("COLUMNS|1|ITEM|1|1|3", stored)
        ' After Delete Area the area and area line cells hold a space, not nothing.
        Assert.Equal("1|3| | |ITEM      DESCRIPTION           QTY      AMOUNT", GridRows(control)(2))
        Assert.Equal("0", Query("select count(*) from I4IIHP" & where, 1))
    End Sub

    <Fact>
    Public Sub RefusedAreaNumberLeavesThatAreaAndTheNextSaveMakesTheNewOne()
        Dim control = OpenDesign()
        ' Area 20's name, its criterion count and its field count, concatenated with "|".
        Dim area20 = "select (select group_concat(IHAREA) from I4IIHP where IHDSGN = 500 and IHARNR = 20) || '|' ||" &
                     " (select count(*) from I4IIDP where IDDSGN = 500 and IDARNR = 20) || '|' || (select count(*) from I4IIFP where IFDSGN = 500 and IFARNR = 20)"
        Dim before = Query(area20, 1)
        TakeMessages()
        Dim number As String = Nothing
        WhenShown(Of GUI.FrmArea)(Sub(area) area.BeginInvoke(New Action(Sub()
                                                                             ' The proposed number is kept to type it back after
                                                                             ' the refusal.
                                                                             number = Ctl(Of TextBox)(area, "Id").Text
                                                                             Ctl(Of TextBox)(area, "AName").Text = "REFUSED"
                                                                             ' 20 is DETAIL's number, so this save has to be
                                                                             ' refused with the same-number message.
                                                                             Ctl(Of TextBox)(area, "Id").Text = "20"
                                                                             CallPrivate(area, "BO_SAVECR_Click", area, EventArgs.Empty)
                                                                             ' The proposed number again, so the second save
                                                                             ' creates the new area.
                                                                             Ctl(Of TextBox)(area, "Id").Text = number
                                                                             CallPrivate(area, "BO_SAVECR_Click", area, EventArgs.Empty)
                                                                             area.Close()
                                                                         End Sub)))
        OnUi(Sub()
                 RightClickRow(control, 2)
                 Ctl(Of ToolStripMenuItem)(control, "OPCNEWA").PerformClick()
             End Sub)
        Dim messages = TakeMessages()
        ' The new area's name and its criterion count.
        Dim stored = Query("select IHAREA, (select count(*) from I4IIDP where IDDSGN = 500 and IDARNR = " & number & ") from I4IIHP where IHDSGN = 500 and IHARNR = " & number, 2)
        DeleteArea(control, 2)

        ' Only the refusal produced a message.
        Assert.Equal({Caption("frmArea", "SameAreaNumberMessage")}, messages)
        Assert.Equal("DETAIL|1|3", before)
        ' The refused save left area 20's name, criterion and fields as they were.
        Assert.Equal(before, Query(area20, 1))
        ' The second save made REFUSED with one criterion.
        Assert.Equal("REFUSED|1", stored)
    End Sub

    <Fact>
    Public Sub RenumberedAreaTakesItsRelationsAndOtherCriteriaAlong()
        Dim control = OpenDesign()
        Dim number = NewArea(control, 2, "RENUMBER", 1)
        ' The new number is the proposed one plus 5, e.g. 30 becomes 35.
        Dim renumbered = (CInt(number) + 5).ToString()
        ' A second criterion; EditAreaWithRelations adds relations as parent and as child.
        OnUi(Sub() Call New Identify With {.IdentifyCount = 1, .IdentifyIndex = 1, .Id = 500, .Number = CInt(number), .Criteria = 11, .Content = "ITEM"}.RecordInsert())
        ' Only the Id changes in the dialog; EditAreaWithRelations saves and closes it.
        Dim orders = EditAreaWithRelations(control, number, Sub(area) Ctl(Of TextBox)(area, "Id").Text = renumbered)
        ' {0} appears twice; the first count takes relations with the area as parent or child, the
        ' second its criteria.
        Dim counts = "select (select count(*) from I4II2P where I2DSGN = 500 and (I2ARPA = {0} or I2ARCH = {0})) || '|' || (select count(*) from I4IIDP where IDDSGN = 500 and IDARNR = {0})"
        Dim underOld = Query(String.Format(counts, number), 1)
        Dim underNew = Query(String.Format(counts, renumbered), 1)
        DeleteArea(control, 2)

        ' Nothing is left under the old number.
        Assert.Equal("0|0", underOld)
        ' Both relations and both criteria moved to the new number.
        Assert.Equal("2|2", underNew)
        ' The relations dialog lists the renumbered area by name on both sides in every column
        ' order.
        Assert.Equal(Enumerable.Repeat("HEADER>DETAIL HEADER>RENUMBER RENUMBER>DETAIL", 3), orders)
    End Sub

    <Fact>
    Public Sub NewCriterionAndNewNumberInOneSaveTakeTheAreaRowsToTheNewNumber()
        Dim control = OpenDesign()
        ' NewArea saves one criterion, so with the field below the area has one criterion, one
        ' field and one output-design row before the edit.
        Dim number = NewArea(control, 2, "CARRIED", 1)
        Dim renumbered = (CInt(number) + 5).ToString()
        Dim listed = 0
        ' A field with its output-design row; EditAreaWithRelations adds relations as parent and as child.
        Store("insert into I4IIFP (IFDSGN, IFARNR, IFLINE, IFPOSS, IFPOSE, IFFLDI, IFLNTH, IFNAME) values (500, ?, 1, 1, 4, 10, 4, 'ITEM')", CInt(number))
        ' The output-design row that refers to that field under the same area number.
        Store("insert into I4IDFP (DFDSGN, DFTDSG, DFARNR, DFFLDI, DFSEQU) values (500, 1, ?, 10, 10)", CInt(number))
        Dim orders = EditAreaWithRelations(control, number, Sub(area)
                                                                ' New starts a second criterion, QTY at position 33,
                                                                ' in the same dialog session as the renumber.
                                                                Ctl(Of Button)(area, "BO_NEW").PerformClick()
                                                                Ctl(Of TextBox)(area, "Content").Text = "QTY"
                                                                Ctl(Of TextBox)(area, "PosInLine").Text = "33"
                                                                Ctl(Of TextBox)(area, "Id").Text = renumbered
                                                                ' The criterion save runs with the new Id already
                                                                ' typed, so it has to carry both changes.
                                                                CallPrivate(area, "BO_SAVECR_Click", area, EventArgs.Empty)
                                                                ' Counted before Save and Close, so it shows both
                                                                ' criteria are listed.
                                                                listed = Ctl(Of ComboBox)(area, "CmbCriteria").Items.Count
                                                            End Sub)
        Dim counts = "select (select count(*) from I4IIDP where IDDSGN = 500 and IDARNR = {0}) || '|' || (select count(*) from I4IIFP where IFDSGN = 500 and IFARNR = {0}) || '|' ||" &
                     " (select count(*) from I4IDFP where DFDSGN = 500 and DFARNR = {0}) || '|' || (select count(*) from I4II2P where I2DSGN = 500 and (I2ARPA = {0} or I2ARCH = {0}))"
        Dim underOld = Query(String.Format(counts, number), 1)
        Dim underNew = Query(String.Format(counts, renumbered), 1)
        DeleteArea(control, 2)

        Assert.Equal("0|0|0|0", underOld)
        ' Two criteria, one field, one output-design row and two relations under the new number.
        Assert.Equal("2|1|1|2", underNew)
        Assert.Equal(2, listed)
        Assert.Equal(Enumerable.Repeat("CARRIED>DETAIL HEADER>CARRIED HEADER>DETAIL", 3), orders)
    End Sub

    <Fact>
    Public Sub NewAreaSavedAgainAndRenumberedKeepsItsCriterionAndDeletingItEmptiesTheList()
        Dim control = OpenDesign()
        Dim number As String = Nothing
        Dim renumbered As String = Nothing
        Dim stored As String = Nothing
        Dim listed As String = Nothing
        ' A Yes is queued before the dialog opens, so a question asked during this flow gets that
        ' answer.
        Answers.Enqueue(DialogResult.Yes)
        WhenShown(Of GUI.FrmArea)(Sub(area) area.BeginInvoke(New Action(Sub()
                                                                             number = Ctl(Of TextBox)(area, "Id").Text
                                                                             ' Derived inside the dialog because the proposed
                                                                             ' number is only known once it shows.
                                                                             renumbered = (CInt(number) + 5).ToString()
                                                                             Ctl(Of TextBox)(area, "AName").Text = "SAVED"
                                                                             Ctl(Of TextBox)(area, "Content").Text = "ITEM"
                                                                             Ctl(Of TextBox)(area, "PosInLine").Text = "31"
                                                                             ' The first criterion save with content ITEM at
                                                                             ' position 31.
                                                                             CallPrivate(area, "BO_SAVECR_Click", area, EventArgs.Empty)
                                                                             ' Saved again, then renumbered, in the same dialog.
                                                                             Ctl(Of TextBox)(area, "PosInLine").Text = "30"
                                                                             ' The same criterion saved again at position 30.
                                                                             CallPrivate(area, "BO_SAVECR_Click", area, EventArgs.Empty)
                                                                             Ctl(Of TextBox)(area, "Id").Text = renumbered
                                                                             CallPrivate(area, "btnSaveClose_Click", area, EventArgs.Empty)
                                                                             ' Read inside the dialog before its Delete, to see
                                                                             ' what the two saves and the renumber left.
                                                                             stored = Query("select group_concat(IDARNR || '/' || IDCRNR || '/' || IDPOSL) from I4IIDP where IDDSGN = 500 and IDARNR in (" & number & ", " & renumbered & ")", 1)
                                                                             ' The criterion is deleted while the dialog is still
                                                                             ' open.
                                                                             CallPrivate(area, "BO_DEL_Click", area, EventArgs.Empty)
                                                                             Dim criteria = Ctl(Of ComboBox)(area, "CmbCriteria")
                                                                             ' Count and text of the criterion list after the
                                                                             ' delete.
                                                                             listed = criteria.Items.Count & "|" & criteria.Text
                                                                             area.Close()
                                                                         End Sub)))
        OnUi(Sub()
                 RightClickRow(control, 2)
                 Ctl(Of ToolStripMenuItem)(control, "OPCNEWA").PerformClick()
             End Sub)
        ' Drains the messages of the dialog so they do not reach later tests.
        TakeMessages()
        DeleteArea(control, 2)

        ' One row only: the second save replaced position 31 with 30 and the renumber moved
        ' criterion 1 to the new number.
        Assert.Equal(renumbered & "/1/30", stored)
        ' No criteria and an empty text are left.
        Assert.Equal("0|", listed)
    End Sub

    <Fact>
    Public Sub EditAndDeleteAreaChangeEveryCopyOfTheAreaOnEveryPageOnceTheDialogStoredIt()
        Dim control = OpenDesign()
        Dim form = MainWindow()
        ' Marks before any edit, used both for the unchanged check and to build the expected
        ' reload.
        Dim loaded = AreaMarks(control)
        ' Drains so the refusal below is the only message taken.
        TakeMessages()
        ' HEADER saved unchanged from its second line and DETAIL from its first copy on page 1;
        ' HEADER given DETAIL's number, refused.
        EditArea(control, 1, Sub(area) Ctl(Of Button)(area, "btnSaveClose").PerformClick())
        EditArea(control, 3, Sub(area) Ctl(Of Button)(area, "btnSaveClose").PerformClick())
        EditArea(control, 0, Sub(area)
                                 ' 20 is DETAIL's number, so HEADER's save is refused.
                                 Ctl(Of TextBox)(area, "Id").Text = "20"
                                 Ctl(Of Button)(area, "btnSaveClose").PerformClick()
                             End Sub)
        Dim refused = TakeMessages()
        ' Compared with loaded: the two unchanged saves and the refused one change no mark.
        Dim unchanged = AreaMarks(control)
        ' DETAIL renumbered 25 and the dialog closed by its title bar; then its copy on the last line
        ' of page 3 given 3 lines.
        EditArea(control, 3, Sub(area)
                                 Ctl(Of TextBox)(area, "Id").Text = "25"
                                 ' The criterion save stores the new number; Close then ends the
                                 ' dialog by its title bar.
                                 CallPrivate(area, "BO_SAVECR_Click", area, EventArgs.Empty)
                                 area.Close()
                             End Sub)
        EditArea(control, 16, Sub(area)
                                  Ctl(Of TextBox)(area, "Lines").Text = "3"
                                  Ctl(Of Button)(area, "btnSaveClose").PerformClick()
                              End Sub)
        ' A new area on page 1 line 7, inserted again on page 2 line 6, then deleted on page 1.
        Dim number = NewArea(control, 6, "ONCE", 1)
        InsertArea(control, 12, number)
        ' Deleting it on page 1 has to remove the copy on page 2 too, since the expected marks
        ' hold no ONCE row.
        DeleteArea(control, 6)
        ' Save and reload show what was stored, not only what the grid held.
        SaveAndLoadDesign(form)
        Dim reloaded = AreaMarks(control)
        ' DETAIL back to 20 and 1 line for the other tests.
        EditArea(control, 3, Sub(area)
                                 Ctl(Of TextBox)(area, "Id").Text = "20"
                                 Ctl(Of TextBox)(area, "Lines").Text = "1"
                                 Ctl(Of Button)(area, "btnSaveClose").PerformClick()
                             End Sub)
        Dim expected = loaded.Select(Function(row) row.Replace("|20|", "|25|")).ToList()
        expected(17) = "3|5|25|2"

        ' Only HEADER's save given 20 was refused.
        Assert.Equal({Caption("frmArea", "SameAreaNumberMessage")}, refused)
        Assert.Equal(loaded, unchanged)
        Assert.Equal(expected, reloaded)
    End Sub

    <Fact>
    Public Sub NewInsertedAndEditedAreasStopAtTheEndOfTheirPage()
        Dim control = OpenDesign()
        Dim form = MainWindow()
        ' Loaded marks, used to build the expected marks after the insert and after the reload.
        Dim loaded = AreaMarks(control)
        ' A three-line area on the last grid row (page 3 line 5), inserted again on the last line of
        ' page 2; then DETAIL on page 2 line 5 given 3 lines.
        Dim number = NewArea(control, 17, "LASTLINES", 3)
        InsertArea(control, 12, number)
        ' Taken right after the insert, before the edit of DETAIL.
        Dim inserted = AreaMarks(control)
        EditArea(control, 11, Sub(area)
                                  Ctl(Of TextBox)(area, "Lines").Text = "3"
                                  Ctl(Of Button)(area, "btnSaveClose").PerformClick()
                              End Sub)
        SaveAndLoadDesign(form)
        Dim reloaded = AreaMarks(control)
        ' DETAIL back to 1 line for the other tests.
        EditArea(control, 11, Sub(area)
                                  Ctl(Of TextBox)(area, "Lines").Text = "1"
                                  Ctl(Of Button)(area, "btnSaveClose").PerformClick()
                              End Sub)
        ' Deleting on row 17 removes the area made on it.
        DeleteArea(control, 17)
        Dim expected = WithAreaOnLastLines(loaded, number)

        Assert.Equal(expected, inserted)
        expected(12) = "2|6|20|2"
        Assert.Equal(expected, reloaded)
    End Sub

    <Fact>
    Public Sub DesignFormMarksEditedNewAndInsertedAreasOnTheirOwnPageAndLines()
        Dim form = OpenDesignForm()
        Dim loaded = AreaMarks(form)
        ' Edit Area, saved with the lines it has, on HEADER's second line (page 1 line 2) and on the
        ' first of three one-line DETAIL rows (page 1 line 4); then a three-line area on the last
        ' grid row (page 3 line 5), inserted again on the last line of page 2.
        EditArea(form, 1, Sub(area) Ctl(Of Button)(area, "btnSaveClose").PerformClick())
        EditArea(form, 3, Sub(area) Ctl(Of Button)(area, "btnSaveClose").PerformClick())
        Dim number = NewArea(form, 17, "FORMLINES", 3)
        InsertArea(form, 12, number)
        ' The form's own Save, which also reloads its grid.
        OnUi(Sub() Ctl(Of Button)(form, "BO_SAVE").PerformClick())
        Dim reloaded = AreaMarks(form)
        ' Closed before OpenDesign, which recopies the host spool file.
        OnUi(Sub() form.Close())
        Dim control = OpenDesign()
        ' The fresh spool copy has no mark of the new area, so it is inserted on row 17 to give
        ' Delete Area a row to delete it from.
        InsertArea(control, 17, number)
        DeleteArea(control, 17)
        Dim expected = WithAreaOnLastLines(loaded, number)

        ' The form gives the same marks as the tab: the area only on its first line on each page.
        Assert.Equal(expected, reloaded)
    End Sub

    <Fact>
    Public Sub AnEmptySpoolFileLoadsAsNoRowsAndTheDesignFormLoadsAgainAfterAMissingOne()
        Dim form = OpenDesignForm()
        Dim main = MainWindow()
        ' The same I4ISOP path OpenDesign copies the host spool to.
        Dim spool = Path.Combine(main.Param.TempFolder, "I4ISOP")
        ' The form loads the spool file when its design is picked in its list.
        Dim pickDesign = Sub() CallPrivate(form, "CmbDesign_SelectedIndexChanged", Ctl(Of ComboBox)(form, "CmbDesign"), EventArgs.Empty)
        Dim counts = OnUi(Function()
                              ' An empty spool file, then Load Design on the tab.
                              File.WriteAllText(spool, "")
                              DirectCast(RibbonControl(main, "Load Design"), Button).PerformClick()
                              ' Counted before the file is changed again.
                              Dim tabRows = Grid(main.spoolFileControl).Rows.Count
                              ' With the file missing the form's design pick has to go through
                              ' without an exception.
                              File.Delete(spool)
                              pickDesign()
                              ' An empty file for the form's next pick.
                              File.WriteAllText(spool, "")
                              pickDesign()
                              ' The host spool again, overwriting the empty file.
                              File.Copy(Path.Combine(RepoDir, "tests", "data", "host", "i4isop"), spool, True)
                              pickDesign()
                              ' The form's grid after the last pick, to show it loads again after
                              ' the missing and empty files.
                              Dim reloaded = Grid(form).Rows.Count
                              form.Close()
                              Return {tabRows, reloaded}
                          End Function)

        ' 0 rows on the tab for the empty file and 18 on the form after the host copy.
        Assert.Equal({0, 18}, counts)
    End Sub

    <Fact>
    Public Sub DesignFormRowMenuOffersInsertOnARowWithoutAreaAfterARowWithOne()
        Dim form = OpenDesignForm()
        Dim offered = OnUi(Function()
                               Dim menu = Ctl(Of ContextMenuStrip)(form, "contextMenuStrip1")
                               ' A double-click on a row opens the row menu at the pointer.
                               Dim doubleClick = Sub(row As Integer)
                                                     ' The cell double-click on the text column of the
                                                     ' row, then the mouse double-click that opens the
                                                     ' menu.
                                                     CallPrivate(Grid(form), "OnCellDoubleClick", New DataGridViewCellEventArgs(4, row))
                                                     CallPrivate(Grid(form), "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))
                                                     ' Closed after each double-click, so the second one
                                                     ' sets up the menu again.
                                                     menu.Close()
                                                 End Sub
                               ' Row 0 holds HEADER, so the row menu is set up first for a row
                               ' with an area.
                               doubleClick(0)
                               ' Row 2 has no area.
                               doubleClick(2)
                               ' Only these four items are checked; the joined string holds the
                               ' enabled ones in this order.
                               Dim items = String.Join(",", {"OPCNEWA", "OPCINSA", "OPCEDITA", "OPCNEWF"}.Where(Function(item) Ctl(Of ToolStripMenuItem)(form, item).Enabled))
                               form.Close()
                               Return items
                           End Function)

        ' On a row without area only New Area and Insert Existing Area are offered; Edit Area and
        ' New Field stay off, even though the menu was set up for a row with an area just before.
        Assert.Equal("OPCNEWA,OPCINSA", offered)
    End Sub

    <Fact>
    Public Sub ClearExistingAreaClearsItOnlyOnThePageOfTheRow()
        Dim control = OpenDesign()
        ' Marks before the clear, so every row but the cleared one can be compared.
        Dim loaded = AreaMarks(control)
        ' DETAIL on page 2 line 5; page 1 line 5 holds DETAIL too.
        OnUi(Sub()
                 RightClickRow(control, 11)
                 ' OPCCLEA is the row menu's clear item.
                 Ctl(Of ToolStripMenuItem)(control, "OPCCLEA").PerformClick()
             End Sub)
        ' Save and reload, so the cleared row is read back from what was stored.
        SaveAndLoadDesign(MainWindow())
        Dim expected = loaded.ToList()
        expected(11) = "2|5||"

        Assert.Equal(expected, AreaMarks(control))
    End Sub

    <Fact>
    Public Sub RenumberedParentTakesItsChildrenAlongAndANumberTypedBeforeNewKeepsTheNewCriterion()
        Dim control = OpenDesign()
        Dim parent = NewArea(control, 2, "PARENT", 1)
        Dim child = NewArea(control, 6, "CHILD", 1)
        Dim renumbered = (CInt(parent) + 5).ToString()
        ' The child's parent column is set to the parent's number directly in I4IIHP.
        Store("update I4IIHP set IHPRNT = ? where IHDSGN = 500 and IHARNR = ?", CInt(parent), CInt(child))
        ' The new number typed first, then New without saving it alone, and the new criterion saved.
        Answers.Enqueue(DialogResult.No)
        EditArea(control, 2, Sub(area)
                                 ' The number is typed first, then New is clicked, which asks
                                 ' whether to save it alone.
                                 Ctl(Of TextBox)(area, "Id").Text = renumbered
                                 Ctl(Of Button)(area, "BO_NEW").PerformClick()
                                 Ctl(Of TextBox)(area, "Content").Text = "QTY"
                                 Ctl(Of TextBox)(area, "PosInLine").Text = "33"
                                 ' Save and Close stores the new criterion and the new number
                                 ' together.
                                 Ctl(Of Button)(area, "btnSaveClose").PerformClick()
                             End Sub)
        ' Only that one question was shown.
        Dim asked = TakeMessages().Count
        ' The child's parent number and the criterion numbers under the renumbered parent.
        Dim stored = Query("select (select IHPRNT from I4IIHP where IHDSGN = 500 and IHARNR = " & child & ") || '|' ||" &
                           " (select group_concat(IDCRNR) from I4IIDP where IDDSGN = 500 and IDARNR = " & renumbered & ")", 1)
        ' The child is deleted first, then the parent.
        DeleteArea(control, 6)
        DeleteArea(control, 2)

        Assert.Equal(1, asked)
        ' The child now points to the new number, and criteria 1 and 11 are both under it.
        Assert.Equal(renumbered & "|1,11", stored)
    End Sub

    <Fact>
    Public Sub DeleteAreaRemovesItsRelationsSoTheRelationsDialogOrdersByEachColumn()
        Dim control = OpenDesign()
        Dim number = NewArea(control, 2, "PARENT", 1)
        ' A relation with the new area as parent of area 20.
        OnUi(Sub() Call New IdentifyParent().RecordInsertOne(500, CInt(number), 20, 3))
        ' Delete Area has to remove that relation.
        DeleteArea(control, 2)
        Dim orders = RelationOrders(control)

        Assert.Equal("0", Query("select count(*) from I4II2P where I2DSGN = 500 and (I2ARPA = " & number & " or I2ARCH = " & number & ")", 1))
        ' Only HEADER>DETAIL is left, whatever column the dialog orders by.
        Assert.Equal({"HEADER>DETAIL", "HEADER>DETAIL", "HEADER>DETAIL"}, orders)
    End Sub

    <Fact>
    Public Sub AutoGenerateMakesFieldsOfTheLineShownWithTheLastTestedForANumber()
        Dim control = OpenDesign()
        Dim number = NewArea(control, 2, "TWOLINES", 2)
        Dim marks = OnUi(Function()
                             ' Field details shown for line 1, then hidden; Auto Generate on line 2 of the new area:
                             ' "ITM-001   BOLTS M8               10       12.50".
                             Ctl(Of CheckBox)(control, "Check1").Checked = True
                             RightClickRow(control, 2)
                             Ctl(Of CheckBox)(control, "Check1").Checked = False
                             RightClickRow(control, 3)
                             Ctl(Of ToolStripMenuItem)(control, "btnAutoGenerateFields").PerformClick()
                             ' Check1 back on to read the ruler of the line shown.
                             Ctl(Of CheckBox)(control, "Check1").Checked = True
                             Return RulerMarks(control)
                         End Function)
        ' Drains the messages Auto Generate left.
        TakeMessages()
        Dim fields = OutputDesignTests.DbRows("select IFLINE || '|' || IFPOSS || '|' || IFPOSE || '|' || IFTYPE from I4IIFP where IFDSGN = 500 and IFARNR = " & number & " order by IFPOSS")
        DeleteArea(control, 2)

        Assert.Equal({"2|1|10|A", "2|11|33|A", "2|34|42|N", "2|43|47|N"}, fields)
        ' The ruler starts with the same spans: "[" and 9 "#" for positions 1 to 10, "[" and 22
        ' "#" for 11 to 33.
        Assert.StartsWith("[#########[######################[########[###", marks)
    End Sub

    <Fact>
    Public Sub RowMenuHandsItsPageAndLineToTheAreaDialog()
        Dim control = OpenDesign()
        Dim pageAndLine As String = Nothing
        WhenShown(Of GUI.FrmArea)(Sub(area) area.BeginInvoke(New Action(Sub()
                                                                             ' New fills the page and line boxes.
                                                                             Ctl(Of Button)(area, "BO_NEW").PerformClick()
                                                                             pageAndLine = Ctl(Of TextBox)(area, "PageFrom").Text & "/" & Ctl(Of TextBox)(area, "LineFrom").Text
                                                                             area.Close()
                                                                         End Sub)))
        OnUi(Sub()
                 ' Row 0 made current first, so the page and line must come from the menu event,
                 ' not from the current row.
                 ClickRow(control, 0)
                 ' The row menu opened on page 2, line 2, as a right-click on that row opens it.
                 CallPrivate(control, "dataGridView1_RowContextMenuStripNeeded", Grid(control), New DataGridViewRowContextMenuStripNeededEventArgs(8))
                 ' Edit Area from the menu set up for row 8.
                 Ctl(Of ToolStripMenuItem)(control, "OPCEDITA").PerformClick()
             End Sub)
        TakeMessages()

        Assert.Equal("2/2", pageAndLine)
    End Sub

    <Fact>
    Public Sub InsertedAreaIsSavedToTheSpoolFileAndReloadedWithItsRuler()
        Dim control = OpenDesign()
        Dim form = MainWindow()
        ' Check1 on so the ruler shows fields after the reload.
        OnUi(Sub() Ctl(Of CheckBox)(control, "Check1").Checked = True)
        InsertArea(control, 6, "20")
        SaveAndLoadDesign(form)
        Dim saved = File.ReadAllLines(Path.Combine(form.Param.TempFolder, "I4ISOP"))(6)
        ' The saved text is padded to 225 positions; the ruler of a reloaded line shows its fields.
        Dim marks = OnUi(Function()
                             RightClickRow(control, 0)
                             Return RulerMarks(control)
                         End Function)

        ' The area number sits in the six characters from index 25.
        Assert.Equal("20", saved.Substring(25, 6).Trim())
        ' The area line sits in the three characters from index 31.
        Assert.Equal("1", saved.Substring(31, 3).Trim())
        Assert.StartsWith("1|7|20|1|                              TOTAL       17.75", GridRows(control)(6))
        ' 12 dots, the field at positions 13 to 18 and dots up to 225 positions: 225 - 18 = 207.
        Assert.Equal("............[#####" & New String("."c, 225 - 18), marks)
    End Sub

    <Fact>
    Public Sub NewFieldFromPickedSpanShowsOnTheRulerAndRulerMenuDeletesItFromRulerAndFieldPanel()
        Dim control = OpenDesign()
        ' Runs directly when FrmField shows, so the span handler is registered before View.
        WhenShown(Of FrmField)(Sub(fieldForm)
                                   Ctl(Of TextBox)(fieldForm, "FName").Text = "InvoiceDate"
                                   WhenShown(Of GUI.FrmContentField)(Sub(span)
                                                                         ' Ten characters from index 34 become positions 35
                                                                         ' to 44.
                                                                         Ctl(Of TextBox)(span, "txtContent").Select(34, 10)
                                                                         Ctl(Of Button)(span, "BO_SAVE").PerformClick()
                                                                     End Sub)
                                   ' Posted so the span dialog opens after this handler returns.
                                   fieldForm.BeginInvoke(New Action(Sub()
                                                                        Ctl(Of Button)(fieldForm, "BO_VIEW").PerformClick()
                                                                        Ctl(Of Button)(fieldForm, "BO_SAVE").PerformClick()
                                                                    End Sub))
                               End Sub)
        OnUi(Sub()
                 RightClickRow(control, 0)
                 Ctl(Of CheckBox)(control, "Check1").Checked = True
                 ' Check1 on before New Field, so the ruler shows the new field.
                 Ctl(Of ToolStripMenuItem)(control, "OPCNEWF").PerformClick()
             End Sub)
        ' The new field is found by design, area 10 and name.
        Dim where = " from I4IIFP where IFDSGN = 500 and IFARNR = 10 and IFNAME = 'InvoiceDate'"
        Dim stored = Query("select IFLINE, IFPOSS, IFPOSE, IFLNTH, IFTYPE" & where, 5)
        ' The ruler right after the save, before the delete.
        Dim marks = OnUi(Function() RulerMarks(control))
        ' The field in an output design, whose row goes with the field.
        Store("insert into I4IDFP (DFDSGN, DFTDSG, DFARNR, DFFLDI, DFSEQU) select 500, 1, 10, IFFLDI, 90" & where)

        ' A Yes is queued for the delete's question.
        Answers.Enqueue(DialogResult.Yes)
        ' The field panel shows the field, then, after the delete, no field and no Save.
        Dim panel = OnUi(Function()
                             ' Column 36 is position 37, inside the field at 35 to 44.
                             ClickRuler(control, 36)
                             Dim shown = Ctl(Of TextBox)(control, "txtField").Text
                             ' OPCDELFR is the ruler menu's delete item.
                             Ctl(Of ToolStripMenuItem)(control, "OPCDELFR").PerformClick()
                             Return shown & "|" & Ctl(Of TextBox)(control, "txtField").Text & "|" & Ctl(Of Button)(control, "btnSave").Enabled
                         End Function)
        TakeMessages()

        Assert.Equal("1|35|44|10|A", stored)
        ' Position 35 carries "[" and nine "#" follow, after InvoiceNo at 13 to 18.
        Assert.StartsWith("............[#####................[#########...", marks)
        Assert.Equal("0", Query("select count(*)" & where, 1))
        ' The output-design row went with the field.
        Assert.Equal("0", Query("select count(*) from I4IDFP where DFDSGN = 500 and DFSEQU = 90", 1))
        ' Shown as the field id and name, then an empty box and Save off.
        Assert.Matches("^\d+ - InvoiceDate\|\|False$", panel)
    End Sub

    <Fact>
    Public Sub ContentViewSavedWithNoTextPickedGivesTheCaretPosition()
        Dim control = OpenDesign()
        Dim failure As Exception = Nothing
        Dim offered As String = Nothing
        WhenShown(Of FrmField)(Sub(fieldForm)
                                   WhenShown(Of GUI.FrmContentField)(Sub(span)
                                                                         ' A zero-length selection at index 34, so only the
                                                                         ' caret is placed.
                                                                         Ctl(Of TextBox)(span, "txtContent").Select(34, 0)
                                                                         Try
                                                                             ' An exception from Save is kept so it is asserted
                                                                             ' outside the dialog.
                                                                             Ctl(Of Button)(span, "BO_SAVE").PerformClick()
                                                                         Catch ex As Exception
                                                                             failure = ex
                                                                         End Try
                                                                     End Sub)
                                   fieldForm.BeginInvoke(New Action(Sub()
                                                                        Ctl(Of Button)(fieldForm, "BO_VIEW").PerformClick()
                                                                        ' Start and length after View, from the field
                                                                        ' dialog.
                                                                        offered = Ctl(Of TextBox)(fieldForm, "PosStart").Text & "|" & Ctl(Of TextBox)(fieldForm, "Lenght").Text
                                                                        fieldForm.Close()
                                                                    End Sub))
                               End Sub)
        OnUi(Sub()
                 RightClickRow(control, 0)
                 Ctl(Of ToolStripMenuItem)(control, "OPCNEWF").PerformClick()
             End Sub)

        Assert.Null(failure)
        ' The caret at index 34 gives start 35 and length 0.
        Assert.Equal("35|0", offered)
    End Sub

    <Fact>
    Public Sub RulerSpanPickedBackwardsMakesTheFieldAndFieldsListDeleteEmptiesThePanel()
        Dim control = OpenDesign()
        Dim where = " from I4IIFP where IFDSGN = 500 and IFARNR = 10 and IFNAME = 'Span'"
        Dim offered As String = Nothing
        WhenShown(Of FrmField)(Sub(fieldForm)
                                   ' Read as the field dialog shows, before anything is typed.
                                   offered = Ctl(Of TextBox)(fieldForm, "PosStart").Text & "-" & Ctl(Of TextBox)(fieldForm, "PosEnd").Text
                                   Ctl(Of TextBox)(fieldForm, "FName").Text = "Span"
                                   Dim save = Ctl(Of Button)(fieldForm, "BO_SAVE")
                                   ' Save only when enabled; else Close, so the dialog always ends
                                   ' here.
                                   If save.Enabled Then save.PerformClick() Else fieldForm.Close()
                               End Sub)
        OnUi(Sub()
                 Ctl(Of CheckBox)(control, "Check1").Checked = True
                 RightClickRow(control, 0)
                 ' Columns 25 back to 20 of line 1 picked, then the ruler menu's New Field.
                 Dim ruler = Ctl(Of DataGridView)(control, "Ruler")
                 ' Column 24 made current first; columns 23 down to 19 are then added.
                 ruler.CurrentCell = ruler(24, 0)
                 For column = 23 To 19 Step -1
                     ruler(column, 0).Selected = True
                 Next
                 ' OPCNEWFR is the ruler menu's New Field item.
                 Ctl(Of ToolStripMenuItem)(control, "OPCNEWFR").PerformClick()
             End Sub)
        ' Columns 19 to 24 are positions 20 to 25, whatever the order of selection.
        Assert.Equal("20-25", offered)
        ' 25 - 20 + 1 = 6.
        Assert.Equal("20|25|6", Query("select IFPOSS, IFPOSE, IFLNTH" & where, 3))
        Dim fieldId = Query("select IFFLDI" & where, 1)
        ' DFSEQU 90 marks the output-design row for the count below.
        Store("insert into I4IDFP (DFDSGN, DFTDSG, DFARNR, DFFLDI, DFSEQU) values (500, 1, 10, ?, 90)", CInt(fieldId))

        ' Row menu Delete Field: the Fields list, the field's dialog and its Delete, then the list closed.
        WhenShown(Of FrmFieldGrid)(Sub(list) list.BeginInvoke(New Action(Sub()
                                                                             ' Registered when the list shows, so the field
                                                                             ' dialog it opens is handled; its Delete is posted.
                                                                             WhenShown(Of FrmField)(Sub(fieldForm) fieldForm.BeginInvoke(New Action(Sub() Ctl(Of Button)(fieldForm, "BO_DEL").PerformClick())))
                                                                             Dim fields = Ctl(Of ListView)(list, "FieldGrid")
                                                                             ' The item whose text is the field id; First throws
                                                                             ' if it is missing.
                                                                             fields.FocusedItem = fields.Items.Cast(Of ListViewItem).First(Function(item) item.Text = fieldId)
                                                                             CallPrivate(list, "FieldGrid_DoubleClick", fields, EventArgs.Empty)
                                                                             ' The list is closed after the field dialog's delete
                                                                             ' ran.
                                                                             list.Close()
                                                                         End Sub)))
        Dim panel = OnUi(Function()
                             ' Column 21 is position 22, inside 20 to 25.
                             ClickRuler(control, 21)
                             Dim shown = Ctl(Of TextBox)(control, "txtField").Text
                             ' OPCDELF is the row menu's Delete Field, which opens the Fields
                             ' list.
                             Ctl(Of ToolStripMenuItem)(control, "OPCDELF").PerformClick()
                             Return shown & "|" & Ctl(Of TextBox)(control, "txtField").Text & "|" & Ctl(Of Button)(control, "btnSave").Enabled
                         End Function)

        ' The field was shown, then the panel emptied and Save turned off.
        Assert.Equal(fieldId & " - Span||False", panel)
        ' The field and its output-design row are both gone.
        Assert.Equal("0|0", Query("select (select count(*)" & where & ") || '|' || (select count(*) from I4IDFP where DFDSGN = 500 and DFSEQU = 90)", 1))
    End Sub

    <Fact>
    Public Sub FieldPanelSavesAgainAndAgainWithTheLengthOfFromTo()
        Dim control = OpenDesign()
        Dim where = " from I4IIFP where IFDSGN = 500 and IFARNR = 10 and IFNAME = 'InvoiceNo'"
        Dim saved = OnUi(Function()
                             Ctl(Of CheckBox)(control, "Check1").Checked = True
                             RightClickRow(control, 0)
                             ' Column 12 is position 13, the start of InvoiceNo.
                             ClickRuler(control, 12)
                             Dim found As New List(Of String)
                             ' The last Save puts the field back as it was.
                             For Each toPosition In {"19", "20", "18"}
                                 ' Each save takes its length from start 13 to the typed end.
                                 Ctl(Of TextBox)(control, "PosEnd").Text = toPosition
                                 Ctl(Of Button)(control, "btnSave").PerformClick()
                                 ' Read after each save, inside the same UI call.
                                 found.Add(Query("select IFPOSE, IFLNTH" & where, 2))
                             Next
                             Return found
                         End Function)

        ' 19 - 13 + 1 = 7, 20 gives 8 and 18 gives 6, back to the stored field.
        Assert.Equal({"19|7", "20|8", "18|6"}, saved)
    End Sub

    <Fact>
    Public Sub RulerFindsOnlyTheFieldsOfTheLineShown()
        Dim control = OpenDesign()
        Dim shown = OnUi(Function()
                             Ctl(Of CheckBox)(control, "Check1").Checked = True
                             Dim found As New List(Of String)
                             ' Column 25 holds Customer on line 2 of HEADER and no field on line 1.
                             For Each row In {1, 0}
                                 ' Row 1 is HEADER's second line, row 0 its first.
                                 RightClickRow(control, row)
                                 ' Column 24 is position 25.
                                 ClickRuler(control, 24)
                                 found.Add(Ctl(Of TextBox)(control, "txtField").Text & "|" & Ctl(Of Button)(control, "btnSave").Enabled)
                             Next
                             Return found
                         End Function)

        Assert.Equal({"20 - Customer|True", "|False"}, shown)
    End Sub

    <Fact>
    Public Sub DesignFormRulerFindsOnlyTheFieldsOfTheLineShownAndTakesThePickedSpan()
        Dim form = OpenDesignForm()
        Dim shown = OnUi(Function()
                             Ctl(Of CheckBox)(form, "Check1").Checked = True
                             Dim found As New List(Of String)
                             ' Column 25 holds Customer on line 2 of HEADER and no field on line 1, where
                             ' column 15 holds InvoiceNo. A column with no field keeps the field shown.
                             For Each click In {(1, 24), (0, 14), (0, 24)}
                                 RightClickRow(form, click.Item1)
                                 ClickRuler(form, click.Item2)
                                 found.Add(Ctl(Of TextBox)(form, "txtField").Text)
                             Next
                             ' Columns 25 back to 20 picked: the span a new field from the ruler takes.
                             Dim ruler = Ctl(Of DataGridView)(form, "Ruler")
                             ' The current cell is still column 24 from the last click; 23 down to
                             ' 19 are added.
                             For column = 23 To 19 Step -1
                                 ruler(column, 0).Selected = True
                             Next
                             ' The click on column 19 ends the pick, as in the ruler's own click.
                             CallPrivate(ruler, "OnCellMouseClick", New DataGridViewCellMouseEventArgs(19, 0, 0, 0, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)))
                             ' The span read from the globals the ruler sets.
                             found.Add(Globals.ColStart & "-" & Globals.ColEnd)
                             form.Close()
                             Return found
                         End Function)

        ' Customer, InvoiceNo, InvoiceNo kept at the empty column, then "19-25".
        Assert.Equal({"20 - Customer", "10 - InvoiceNo", "10 - InvoiceNo", "19-25"}, shown)
    End Sub

    <Fact>
    Public Sub AreaFormatHelpListsTheInputFormatsOfTheLanguage()
        Dim control = OpenDesign()
        Dim formats As String = Nothing
        Dim close As String = Nothing
        WhenShown(Of GUI.FrmHelpFormat)(Sub(help)
                                            ' Sorted, so the list's own order does not matter.
                                            formats = String.Join(",", Ctl(Of ListView)(help, "FormatList").Items.Cast(Of ListViewItem).Select(Function(item) item.Text & "=" & item.SubItems(1).Text).OrderBy(Function(text) text))
                                            close = Ctl(Of Button)(help, "CmdClose").Text
                                            Ctl(Of Button)(help, "CmdClose").PerformClick()
                                        End Sub)
        WhenShown(Of GUI.FrmArea)(Sub(area) area.BeginInvoke(New Action(Sub()
                                                                             ' Help from the area dialog opens the format list.
                                                                             Ctl(Of Button)(area, "cmdHelp").PerformClick()
                                                                             area.Close()
                                                                         End Sub)))
        OnUi(Sub()
                 RightClickRow(control, 2)
                 Ctl(Of ToolStripMenuItem)(control, "OPCNEWA").PerformClick()
             End Sub)

        ' Five formats, each code with its description.
        Assert.Equal("DMY=Date dd.mm.yy,DMYY=Date dd.mm.yyyy,NCOM=Number 1.234,56,NDOT=Number 1,234.56,YMD=Date yyyymmdd", formats)
        ' The Close button carries the caption for FrmHelpFormat.
        Assert.Equal(Caption("FrmHelpFormat", "CmdClose"), close)
    End Sub

    <Fact>
    Public Sub RightClickSetsUpTheRowMenuForThatRow()
        Dim control = OpenDesign()
        Dim offered = OnUi(Function()
                               ' Row 0 holds HEADER.
                               RightClickRow(control, 0)
                               ' Row 2 has no area; the menu has to be set up again for it.
                               RightClickRow(control, 2)
                               Return String.Join(",", {"OPCNEWA", "OPCINSA", "OPCEDITA", "OPCNEWF"}.Where(Function(item) Ctl(Of ToolStripMenuItem)(control, item).Enabled))
                           End Function)

        ' Only New Area and Insert Existing Area are offered after right-clicking row 2.
        Assert.Equal("OPCNEWA,OPCINSA", offered)
    End Sub
End Class
