' Edits one design and its list of output designs on a Windows form. On load it either reserves a
' new design id or reads the design in Globals.DSGValue, then fills the output grid and the
' XML-structure combo and runs FrmDesign_Activated to localise the texts and put the first output
' into the edit boxes. The grid rows carry what the other handlers need: hidden column 3 holds the
' output id, and the Tag of column 4 holds the XML structure id. StatusOPR, set by BO_NEW_Click or
' EditFocusedOutput, tells BO_SAVE1_Click whether to insert or update. BO_COPY_Click duplicates an
' output with its styles and area fields under a new output id.
Option Explicit On
Option Strict On
Imports PC_Designer.CLS
Imports PC_Designer.CLS.DataLayer

Namespace GUI
''' <summary>
''' Form class; the CLS data objects in its fields are created in FrmDesign_Load, so every handler
''' below depends on the load having run first.
''' </summary>
Public Class FrmDesign
    ''' <summary>
    ''' Taken from the global holder in the constructor; it supplies RegionalSettings for every
    ''' caption and Messages for the dialogs.
    ''' </summary>
    Private ReadOnly MainForm As MainForm
    Private AreaDef_Renamed As CLS.AreaDef
    ''' <summary>
    ''' The Cpy objects are created afresh on each confirmed copy and are used only by BO_COPY_Click
    ''' as insert targets.
    ''' </summary>
    Private CpyAreaDef As CLS.AreaDef
    Private CpyDesign As CLS.Design
    Private CpyDesignerAreasFields As CLS.DesignerAreasFields
    Private CpyDesignIO As CLS.DesignIO
    Private CpyIdentify As CLS.Identify
    Private CpyIdentifyFields As CLS.IdentifyFields
    Private CpyIdentifyParent As CLS.IdentifyParent
    Private CpyOutputDesign As CLS.OutputDesign
    ''' <summary>
    ''' The working data objects; OutputDesign_Renamed is reloaded by LoadGrid and replaced with new
    ''' instances during a copy.
    ''' </summary>
    Private Design_Renamed As CLS.Design
    Private DesignerAreasFields_Renamed As CLS.DesignerAreasFields
    Private DesignIO_Renamed As CLS.DesignIO
    Private Identify_Renamed As CLS.Identify
    Private IdentifyFields_Renamed As CLS.IdentifyFields
    Private IdentifyParent_Renamed As CLS.IdentifyParent
    Private OutputDesign_Renamed As CLS.OutputDesign
    ''' <summary>
    ''' Either "Insert" (after BO_NEW) or "Update" (after EditFocusedOutput). Any other value,
    ''' including Nothing, makes a save write nothing.
    ''' </summary>
    Private StatusOPR As String


    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        MainForm = GlobalVar.GetGlobalVar.MainFormDisplay
    End Sub

    Private Sub BO_NEW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        StatusOPR = "Insert"
        ' Unlocks the edit boxes and the combo, which a save disables again.
        ODesignId.Enabled = True
        ODescr.Enabled = True
        ODescrSh.Enabled = True
        BO_SAVE1.Enabled = True
        Me.xmlComboBox.Enabled = True
        ' The next output id is asked for per design.
        ODesignId.Text = OutputDesign_Renamed.RecordNextId(CInt(Fix(Val(Id.Text)))).ToString
        ODescr.Text = ""
        ODescrSh.Text = ""

        ' Value 0 is the blank first entry that LoadXmlCombo puts in the list, so a new output
        ' starts with no structure.
        Me.xmlComboBox.SelectedValue = 0
        ODescrSh.Focus()
    End Sub

    ''' <summary>
    ''' Rebuilds the output grid from the database for the current design id, one row per output,
    ''' and copies the first output's values into the edit boxes.
    ''' </summary>
    Private Sub LoadGrid()
        ODesignId.Text = ""
        ODescr.Text = ""
        ODescrSh.Text = ""
        OutputGrid.Items.Clear()

        Dim item As ListViewItem
        ' Loads all outputs of the design; the object then exposes one record at a time through
        ' DesignIndex, which runs from 1 to DesignCount.
        OutputDesign_Renamed.RecordRead(CInt(Fix(Val(Id.Text))))
        OutputDesign_Renamed.DesignIndex = 1
        Do While OutputDesign_Renamed.DesignCount >= OutputDesign_Renamed.DesignIndex
            item = OutputGrid.Items.Add(OutputDesign_Renamed.ShortName)

            item.SubItems.Add(OutputDesign_Renamed.Description)
            ' Columns 2 and 3 hold the input design and the output id; FrmDesign_Activated gives
            ' them zero width, yet BO_DEL, BO_AREAFIELD and EditFocusedOutput read the output id
            ' from column 3.
            item.SubItems.Add(OutputDesign_Renamed.InputDesign.ToString())
            item.SubItems.Add(OutputDesign_Renamed.OutputDesign_Renamed.ToString())

            Dim item1 As ListViewItem.ListViewSubItem
            ' Column 4 shows the structure description, but its Tag holds the XMLStructureID.
            ' EditFocusedOutput reads the Tag to select the combo entry.
            item1 = item.SubItems.Add(GetXSXMIDDescription(OutputDesign_Renamed.XMLStructureID))
            item1.Tag = OutputDesign_Renamed.XMLStructureID

            ' The first output fills the edit fields. The combo may have no data source yet here;
            ' EditFocusedOutput sets the selection again later.
            If OutputDesign_Renamed.DesignIndex = 1 Then
                ODesignId.Text = OutputDesign_Renamed.OutputDesign_Renamed.ToString
                ODescr.Text = OutputDesign_Renamed.Description
                ODescrSh.Text = OutputDesign_Renamed.ShortName

                Me.xmlComboBox.SelectedValue = OutputDesign_Renamed.XMLStructureID

            End If
            OutputDesign_Renamed.DesignIndex = OutputDesign_Renamed.DesignIndex + 1
        Loop
        ' Changing the height and restoring it raises the form's resize handling twice; DoEvents
        ' then lets pending messages, such as repaints, run before returning.
        Me.Height += 1
        Me.Height -= 1
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Escape closes the form. The base class still sees every key first, and Escape is reported as
    ''' handled whatever the base returned.
    ''' </summary>
    Protected Overloads Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Dim result As Boolean = MyBase.ProcessCmdKey(msg, keyData)
        If keyData = System.Windows.Forms.Keys.Escape Then
            Me.Close()
            result = True
        End If
        Return result
    End Function

    ''' <summary>
    ''' Each data object is created here, before any handler can reach it.
    ''' </summary>
    Private Sub FrmDesign_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Design_Renamed = New CLS.Design
        DesignIO_Renamed = New CLS.DesignIO
        OutputDesign_Renamed = New CLS.OutputDesign
        DesignerAreasFields_Renamed = New CLS.DesignerAreasFields
        AreaDef_Renamed = New CLS.AreaDef
        Identify_Renamed = New CLS.Identify
        IdentifyFields_Renamed = New CLS.IdentifyFields
        IdentifyParent_Renamed = New CLS.IdentifyParent

        ' A DSGValue of 0 (no design chosen) means a new design, which gets the next design id.
        ' Otherwise the existing design is read.
        If DSGValue <= 0 Then
            Call ProcessInsert()
        Else
            Call ProcessUpdate()
        End If
        ' The grid is filled before the combo. The combo selection that sticks comes from
        ' EditFocusedOutput, run through the Activated routine after LoadXmlCombo.
        LoadGrid()
        LoadXmlCombo()

        ' Makes sure one row is selected so that a later delete or area-field call has a row to
        ' act on.
        If OutputGrid.SelectedItems.Count = 0 AndAlso OutputGrid.Items.Count > 0 Then
            OutputGrid.Items(0).Selected = True
        End If

        Call FrmDesign_Activated(Nothing, Nothing)
    End Sub


    ''' <summary>
    ''' Returns the XSDESC of the structure row whose XSID equals the id, or the XSDESC of a freshly
    ''' made XMLStructure if none matches.
    ''' </summary>
    Private Function GetDescription(ByVal id As Integer) As String
        Dim layer As DataLayer = New DataLayer
        Layer.Connect()
        Dim rs As ADODB.Recordset
        rs = Layer.Exec("SELECT XSDESC,XSID FROM I4IXSP WHERE XSTYPE = 'S' and XSID = " & id)

        If (rs.EOF OrElse rs.BOF) = False Then
            rs.MoveFirst()
        End If
        Dim item As XMLStructure = New XMLStructure()
        ' The Exit Do stops the loop after the first row, so at most one record is read.
        Do Until rs.EOF
            item.XSDESC = rs.Fields(0).Value.ToString()
            item.XSID = Convert.ToInt32(rs.Fields(1).Value.ToString())
            rs.MoveNext()
            Exit Do
        Loop

        Return item.XSDESC
    End Function

    ''' <summary>
    ''' Looks up the description by XSXMID within the current design. This is the same value that
    ''' LoadXmlCombo stores as the combo's XSID, so the grid text and the combo entry agree.
    ''' </summary>
    Private Function GetXSXMIDDescription(ByVal id As Integer) As String
        Dim layer As DataLayer = New DataLayer
        layer.Connect()
        Dim rs As ADODB.Recordset
        rs = layer.Exec("SELECT XSDESC,XSID FROM I4IXSP WHERE XSTYPE = 'S' and XSXMID = " & id & " AND XSDSGN=" & CInt(Fix(Val(Me.Id.Text))))

        ' MoveFirst runs only when the recordset has rows; on an empty result the loop below is
        ' skipped at once.
        If (rs.EOF OrElse rs.BOF) = False Then
            rs.MoveFirst()
        End If
        Dim item As XMLStructure = New XMLStructure()

        Do Until rs.EOF
            item.XSDESC = rs.Fields(0).Value.ToString()
            item.XSID = Convert.ToInt32(rs.Fields(1).Value.ToString())
            rs.MoveNext()
            Exit Do
        Loop
        layer.DisConnect()

        Return item.XSDESC
    End Function

    ''' <summary>
    ''' Fills the combo with the top-level (XSPRTID = 0) type-'S' structures of the current design,
    ''' ordered by XSXMID, with a blank entry first.
    ''' </summary>
    Private Sub LoadXmlCombo()
        Dim layer As DataLayer = New DataLayer
        Layer.Connect()

        Dim rs As ADODB.Recordset
        rs = Layer.Exec("SELECT XSDESC,XSID,XSXMID  FROM I4IXSP WHERE XSPRTID = 0 and XSTYPE = 'S' and XSDSGN = " & CInt(Fix(Val(Me.Id.Text))) & " ORDER BY XSXMID;")

        Dim list As IList(Of XMLStructure) = New List(Of XMLStructure)()
        ' The blank entry has value 0, so setting SelectedValue to 0 or saving with no choice both
        ' mean "no structure".
        Dim emptyItem As XMLStructure = New XMLStructure()
        emptyItem.XSDESC = ""
        emptyItem.XSID = 0
        list.Add(emptyItem)

        If ((rs.EOF) OrElse (rs.BOF)) = False Then
            rs.MoveFirst()
        End If
        Do Until rs.EOF
            Dim item As XMLStructure = New XMLStructure()

            item.XSDESC = rs.Fields(0).Value.ToString()
            ' The field at index 2 is XSXMID, not XSID. The value member therefore holds XSXMID,
            ' which is the key GetXSXMIDDescription and the grid Tag use.
            item.XSID = Convert.ToInt32(rs.Fields(2).Value.ToString())

            list.Add(item)
            rs.MoveNext()
        Loop

        Me.xmlComboBox.DisplayMember = "XSDESC"
        Me.xmlComboBox.ValueMember = "XSID"
        Me.xmlComboBox.DataSource = list

        layer.DisConnect()
    End Sub

    ''' <summary>
    ''' While it is False, FrmDesign_Activated returns at once. BO_DEL_Click holds it False across
    ''' its confirmation dialog and grid reload.
    ''' </summary>
    Private processActivatedEvent As Boolean = True

    ''' <summary>
    ''' Sets every caption from RegionalSettings, sizes the grid columns, and then reloads the edit
    ''' boxes from the first grid row. Each time it runs, any edit in progress is replaced by that
    ''' row.
    ''' </summary>
    Private Sub FrmDesign_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Me.processActivatedEvent = False Then
            Exit Sub
        End If
        Me.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "FormTitle")

        Label1.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Label1")
        Label2.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Label2")
        Label3.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Label3")
        Label4.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Label4")
        Label5.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Label5")
        ' Label6 deliberately shares the "Label2" text key, as does grid column 0.
        Label6.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Label2")

        BO_SAVE1.Text = MainForm.RegionalSettings.StringOutput(1, 0, "BO_SAVE", "BO_SAVE")
        Me.xmlCreateButton.Text = MainForm.RegionalSettings.StringOutput(1, 0, "FrmDesign", "label71")
        label7.Text = MainForm.RegionalSettings.StringOutput(1, 0, "FrmDesign", "label71")

        BO_NEW.Text = MainForm.RegionalSettings.StringOutput(1, 0, "BO_NEW", "BO_NEW")
        BO_DEL.Text = MainForm.RegionalSettings.StringOutput(1, 0, "BO_DEL", "BO_DEL")
        BO_AREAFIELD.Text = MainForm.RegionalSettings.StringOutput(1, 0, "BO_AREAFIELD", "BO_AREAFIELD")
        BO_COPY.Text = MainForm.RegionalSettings.StringOutput(1, 0, "CopyDesign", "CopyDesign")
        BoStyles.Text = MainForm.RegionalSettings.StringOutput(1, 0, "BoStyles", "BoStyles")

        OutputGrid.Columns.Item(0).Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Label2")
        OutputGrid.Columns.Item(1).Text = MainForm.RegionalSettings.StringOutput(1, 0, "FrmDesign", "Label3")
        OutputGrid.Columns.Item(2).Text = MainForm.RegionalSettings.StringOutput(1, 0, "FrmArea", "Label4")
        OutputGrid.Columns.Item(3).Text = MainForm.RegionalSettings.StringOutput(1, 0, "FrmDesign", "Label2")
        OutputGrid.Columns.Item(4).Text = label7.Text
        ' Widths are given in twips and converted to pixels; at 96 DPI, 1900 twips is 1900 / 15 ≈
        ' 127 pixels.
        OutputGrid.Columns.Item(0).Width = CInt(Fix(Microsoft.VisualBasic.Compatibility.VB6.Support.TwipsToPixelsX(1900)))
        OutputGrid.Columns.Item(1).Width = CInt(Fix(Microsoft.VisualBasic.Compatibility.VB6.Support.TwipsToPixelsX(3800)))
        ' Zero width hides the input design and output id columns while their values stay readable
        ' from code.
        OutputGrid.Columns.Item(2).Width = 0
        OutputGrid.Columns.Item(3).Width = 0
        OutputGrid.Columns.Item(4).Width = CInt(Fix(Microsoft.VisualBasic.Compatibility.VB6.Support.TwipsToPixelsX(2000)))
        If OutputGrid.Items.Count > 0 Then
            ' Focuses the first row rather than the selected one, so EditFocusedOutput always
            ' shows output 1 here.
            OutputGrid.FocusedItem = OutputGrid.Items(0)
            Call EditFocusedOutput()
        End If
    End Sub


    ''' <summary>
    ''' Starts a new design by asking for the next design id. Save stays disabled until BO_NEW
    ''' prepares an output.
    ''' </summary>
    Private Sub ProcessInsert()
        Id.Text = Design_Renamed.RetrieveNextID().ToString
        ShortName.Text = ""
        Description.Text = ""

        ODesignId.Text = ""
        ODescr.Text = ""
        ODescrSh.Text = ""
        BO_SAVE1.Enabled = False
    End Sub

    ''' <summary>
    ''' Reads the design whose id is in Globals.DSGValue and shows its id and names.
    ''' </summary>
    Private Sub ProcessUpdate()
        Design_Renamed.RecordRead(CLS.Globals.DSGValue)

        Id.Text = Design_Renamed.Id.ToString
        ShortName.Text = Design_Renamed.ShortName
        Description.Text = Design_Renamed.Description
    End Sub


    ''' <summary>
    ''' Deletes the focused output together with its styles (DesignIO) and its area fields, all
    ''' keyed by design id and output id, and then rebuilds the grid.
    ''' </summary>
    Private Sub BO_DEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim outputId As Int32

        Me.processActivatedEvent = False

        If OutputGrid.Items.Count = 0 Then
            Exit Sub
        End If
        If OutputGrid.FocusedItem Is Nothing Then
            Exit Sub
        End If

        ' The output id comes from hidden column 3 of the focused row.
        outputId = CInt(Fix(Val(OutputGrid.FocusedItem.SubItems(3).Text)))

        If MainForm.Messages.Confirmation(Me.MainForm, Me.MainForm.RegionalSettings.StringOutput(2, 13, "", "")) Then

            outputId = CInt(Fix(Val(OutputGrid.FocusedItem.SubItems(3).Text)))
            ' The three deletes run in this order and only after the user confirms. The grid is
            ' reloaded whether or not anything was deleted.
            OutputDesign_Renamed.RecordDeleteOne(CInt(Fix(Val(Id.Text))), outputId)
            DesignIO_Renamed.RecordDeleteOutput(CInt(Fix(Val(Id.Text))), outputId)
            DesignerAreasFields_Renamed.RecordDeleteFromOutDesign(CInt(Fix(Val(Id.Text))), outputId)

        End If

        LoadGrid()


        Me.processActivatedEvent = True
    End Sub


    ''' <summary>
    ''' Writes the edit boxes back as a single output record, either inserted or updated depending
    ''' on StatusOPR, then locks and clears the boxes and rebuilds the grid.
    ''' </summary>
    Private Sub BO_SAVE1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The save works on one record: count and index both become 1 before its fields are filled
        ' from the edit boxes.
        OutputDesign_Renamed.DesignCount = 1
        OutputDesign_Renamed.DesignIndex = 1
        OutputDesign_Renamed.InputDesign = CInt(Fix(Val(Id.Text)))
        OutputDesign_Renamed.ShortName = ODescrSh.Text
        OutputDesign_Renamed.Description = ODescr.Text
        ' Integer.Parse throws a FormatException if ODesignId is blank or not numeric, unlike the
        ' Val calls elsewhere.
        OutputDesign_Renamed.OutputDesign_Renamed = Integer.Parse(ODesignId.Text)

        ' Having no selection or an empty value stores 0, the same value the blank combo entry
        ' carries.
        If ((Me.xmlComboBox.SelectedValue Is Nothing) OrElse (String.IsNullOrEmpty(Me.xmlComboBox.SelectedValue.ToString()))) Then
            OutputDesign_Renamed.XMLStructureID = 0
        Else
            OutputDesign_Renamed.XMLStructureID = Convert.ToInt32(Me.xmlComboBox.SelectedValue.ToString())
        End If
        If StatusOPR = "Insert" Then
            ' A short name already used in this design stops the insert. The boxes stay enabled,
            ' so the user can change the name and save again.
            If (OutputDesign_Renamed.CheckShortName(CInt(Fix(Val(Id.Text))), ODescrSh.Text) = True) Then
                MainForm.Messages.Information_Renamed(Me.MainForm, Me.MainForm.RegionalSettings.StringOutput(2, 25, "", ""))
                Exit Sub
            End If
            OutputDesign_Renamed.RecordInsertOne()
        End If
        If StatusOPR = "Update" Then
            ' The update is keyed by design id and output id, so changing ODesignId before saving
            ' targets a different output.
            OutputDesign_Renamed.RecordUpdateOne(CInt(Fix(Val(Id.Text))), CInt(Fix(Val(ODesignId.Text))))
        End If
        ' Once the boxes are cleared, LoadGrid fills them again with the first output's values.
        ODesignId.Enabled = False
        ODescr.Enabled = False
        ODescrSh.Enabled = False
        BO_SAVE1.Enabled = False
        xmlComboBox.Enabled = False
        ODesignId.Text = ""
        ODescr.Text = ""
        ODescrSh.Text = ""

        LoadGrid()
    End Sub


    ''' <summary>
    ''' Copies the output in Globals.DSGOutValue to a new output id within the same design in three
    ''' passes: the output record, its styles, and its area fields. It then reports source and
    ''' target names and reloads the grid. Each GoTo skips a pass whose source read returned no
    ''' rows.
    ''' </summary>
    Private Sub BO_COPY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim L_OutputDesignSRC As String
        Dim L_OutputDesignDST As String

        L_OutputDesignSRC = ""
        L_OutputDesignDST = ""


        If OutputGrid.Items.Count = 0 Then
            Exit Sub
        End If
        If MainForm.Messages.Confirmation(Me.MainForm, Me.MainForm.RegionalSettings.StringOutput(2, 23, "", "")) = False Then
            GoTo Refresh_End
        End If

        CpyDesign = New CLS.Design
        CpyDesignIO = New CLS.DesignIO
        CpyOutputDesign = New CLS.OutputDesign
        CpyDesignerAreasFields = New CLS.DesignerAreasFields
        CpyAreaDef = New CLS.AreaDef
        CpyIdentify = New CLS.Identify
        CpyIdentifyFields = New CLS.IdentifyFields
        CpyIdentifyParent = New CLS.IdentifyParent
        ' The new output id is kept in ODesignId.Text and parsed again for every inserted row in
        ' all three passes.
        ODesignId.Text = OutputDesign_Renamed.RecordNextId(CInt(Fix(Val(Id.Text)))).ToString

        Dim db As CLS.OutputDesign.DesignType()
        ' Snapshot of DataDesign as it stood before RecordReadOne reloads the object; the suffix
        ' search below scans this snapshot.
        db = New CLS.OutputDesign.DesignType(OutputDesign_Renamed.DataDesign.Length - 1) {}
        OutputDesign_Renamed.DataDesign.CopyTo(db, 0)

        OutputDesign_Renamed.RecordReadOne(CInt(Fix(Val(Id.Text))), Globals.DSGOutValue)
        If OutputDesign_Renamed.RowsTotal <= 0 Then
            GoTo SearchCopy_Design
        End If
        OutputDesign_Renamed.DesignIndex = 1
        CpyOutputDesign.DesignIndex = 1
        CpyOutputDesign.DesignCount = OutputDesign_Renamed.DesignCount

        Dim level As Integer
        Dim v As String
        Do While OutputDesign_Renamed.DesignCount >= OutputDesign_Renamed.DesignIndex

            Dim nextShortName = OutputDesign_Renamed.RecordNextShortName(CInt(Fix(Val(Id.Text))))
            Dim lastSubstring As String = Nothing
            Dim item As CLS.OutputDesign.DesignType = Nothing

            ' Finds the snapshot entry whose short name and description both match the source
            ' output; if none matches, level stays 1.
            For Each it As CLS.OutputDesign.DesignType In db
                If (it Is Nothing) = False Then
                    If (OutputDesign_Renamed.DataDesign Is Nothing) = False Then
                        If (it.ShortName <> OutputDesign_Renamed.ShortName OrElse it.Description <> OutputDesign_Renamed.Description) Then
                            Continue For
                        End If
                        item = it
                        Exit For
                    End If

                End If
            Next
            level = 1
            If ((item Is Nothing) = False) Then
                ' Counts the existing copies of the source. A short name counts when the part
                ' before its last "_" equals the source short name. Example: with INV, INV_1 and
                ' INV_2, level goes 1 → 2 → 3, and the copy is named INV_3. "A_B_1" gives the
                ' prefix "A_B".
                For Each it As CLS.OutputDesign.DesignType In db
                    If ((it Is Nothing)) Then
                        Continue For
                    End If

                    Dim list As String() = Split(it.ShortName, "_")
                    If (list.Length <= 1) Then
                        Continue For
                    End If

                    lastSubstring = list(0)
                    If (list.Length > 2) Then
                        lastSubstring = String.Join("_", list, 0, list.Length - 1)
                    End If

                    If (lastSubstring <> item.ShortName) Then
                        Continue For
                    End If


                    level = level + 1
                Next
            End If

            v = level.ToString()

            CpyOutputDesign.InputDesign = CInt(Fix(Val(Id.Text)))
            ' Short name and description both get the same "_" plus level suffix. The description
            ' is trimmed first and the short name is not.
            CpyOutputDesign.ShortName = OutputDesign_Renamed.ShortName + "_" + v
            CpyOutputDesign.XMLStructureID = OutputDesign_Renamed.XMLStructureID
            ' Remembered for the closing message; they stay empty if this pass is skipped.
            L_OutputDesignSRC = OutputDesign_Renamed.ShortName
            L_OutputDesignDST = OutputDesign_Renamed.ShortName + "_" + v


            CpyOutputDesign.OutputDesign_Renamed = Integer.Parse(ODesignId.Text)

            CpyOutputDesign.Description = OutputDesign_Renamed.Description.Trim() + "_" + v
            CpyOutputDesign.RecordInsert()
            OutputDesign_Renamed.DesignIndex += 1
        Loop
        Dim outputDesign2 As CLS.OutputDesign = New CLS.OutputDesign()
        outputDesign2.RecordRead(CInt(Fix(Val(Id.Text))))
        outputDesign2.DesignIndex = 1
SearchCopy_Design:
        ' A fresh instance is used so the later RecordReadOne starts from an empty object.
        OutputDesign_Renamed = New CLS.OutputDesign

        DesignIO_Renamed.RecordReadOne(CInt(Fix(Val(Id.Text))), Globals.DSGOutValue)
        If DesignIO_Renamed.RowsTotal <= 0 Then
            GoTo SearchCopy_AreaField
        End If
        DesignIO_Renamed.DesignIndex = 1
        CpyDesignIO.DesignIndex = 1

        CpyDesignIO.DesignCount = DesignIO_Renamed.DesignCount
        ' Copies each style row of the source output (font name, size, type and style name and
        ' description) to the new output id.
        Do While DesignIO_Renamed.DesignCount >= DesignIO_Renamed.DesignIndex

            CpyDesignIO.InputDesign = CInt(Fix(Val(Id.Text)))
            CpyDesignIO.FontName = DesignIO_Renamed.FontName
            CpyDesignIO.FontSize = DesignIO_Renamed.FontSize
            CpyDesignIO.FontType = DesignIO_Renamed.FontType
            CpyDesignIO.StyleDesc = DesignIO_Renamed.StyleDesc
            CpyDesignIO.StyleName = DesignIO_Renamed.StyleName

            CpyDesignIO.OutputDesign = Integer.Parse(ODesignId.Text)

            CpyDesignIO.RecordInsert()
            DesignIO_Renamed.DesignIndex += 1
        Loop
SearchCopy_AreaField:
        DesignIO_Renamed = New CLS.DesignIO
        OutputDesign_Renamed.RecordReadOne(CInt(Fix(Val(Id.Text))), Globals.DSGOutValue)
        If OutputDesign_Renamed.RowsTotal <= 0 Then
            GoTo End_Sub
        End If
        OutputDesign_Renamed.DesignIndex = 1


        Do While OutputDesign_Renamed.DesignCount >= OutputDesign_Renamed.DesignIndex
            ' Area fields are read for the source output selected in the grid. The read repeats
            ' for each output row found above.
            DesignerAreasFields_Renamed.RecordReadForDesign(CInt(Fix(Val(Id.Text))), Globals.DSGOutValue)
            If DesignerAreasFields_Renamed.RowsTotal <= 0 Then
                GoTo SearchCopyNext_AreaField
            End If
            DesignerAreasFields_Renamed.AreasFieldIndex = 1
            Do While DesignerAreasFields_Renamed.AreasFieldCount >= DesignerAreasFields_Renamed.AreasFieldIndex
                If DesignerAreasFields_Renamed.AreaNumber <= 0 Then
                    GoTo SearchCopyNext_AreaField_2
                End If
                CpyDesignerAreasFields.AreasFieldIndex = 1
                CpyDesignerAreasFields.AreasFieldCount = 1

                CpyDesignerAreasFields.AreaNumber = DesignerAreasFields_Renamed.AreaNumber
                CpyDesignerAreasFields.BreakLine = DesignerAreasFields_Renamed.BreakLine
                CpyDesignerAreasFields.ColumnNum = DesignerAreasFields_Renamed.ColumnNum
                CpyDesignerAreasFields.FieldId = DesignerAreasFields_Renamed.FieldId
                CpyDesignerAreasFields.IgnoreFlag = DesignerAreasFields_Renamed.IgnoreFlag
                CpyDesignerAreasFields.NBreaklines = DesignerAreasFields_Renamed.NBreaklines
                CpyDesignerAreasFields.OnlyOneOcc = DesignerAreasFields_Renamed.OnlyOneOcc
                CpyDesignerAreasFields.RepeatParent = DesignerAreasFields_Renamed.RepeatParent
                CpyDesignerAreasFields.SequenceN = DesignerAreasFields_Renamed.SequenceN
                CpyDesignerAreasFields.SourceDesignID = DesignerAreasFields_Renamed.SourceDesignID
                CpyDesignerAreasFields.StyleName = DesignerAreasFields_Renamed.StyleName
                CpyDesignerAreasFields.TargetDesignID = Integer.Parse(ODesignId.Text)
                CpyDesignerAreasFields.RecordInsert()
SearchCopyNext_AreaField_2:
                DesignerAreasFields_Renamed.AreasFieldIndex += 1
            Loop
SearchCopyNext_AreaField:
            OutputDesign_Renamed.DesignIndex += 1
        Loop
End_Sub:
        OutputDesign_Renamed = New CLS.OutputDesign

        ' Builds "<text 27> <source> <text 28> <target>", for example "… INV … INV_3", from two
        ' RegionalSettings strings.
        v = MainForm.RegionalSettings.StringOutput(2, 27, "", "").Trim() + " " + L_OutputDesignSRC.Trim()
        v = v + " " + MainForm.RegionalSettings.StringOutput(2, 28, "", "")
        v = v + " " + L_OutputDesignDST.Trim()
        MainForm.Messages.Information_Renamed(Me.MainForm, v)
        LoadGrid()
' A cancelled copy jumps here, so it neither reloads the grid nor shows a message.
Refresh_End:
        Application.DoEvents()

    End Sub


    ''' <summary>
    ''' Opens the area-field editor modally for the focused output, after storing its id in
    ''' Globals.DSGOutValue and passing the current combo value and the edit-box texts.
    ''' </summary>
    Private Sub BO_AREAFIELD_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        If OutputGrid.FocusedItem Is Nothing Then
            Exit Sub
        End If

        ODescrSh.Text = OutputGrid.FocusedItem.Text
        ODescr.Text = OutputGrid.FocusedItem.SubItems(1).Text
        Globals.DSGOutValue = CInt(Fix(Val(OutputGrid.FocusedItem.SubItems(3).Text)))
        ODesignId.Text = Globals.DSGOutValue.ToString
        Dim frm As FrmDesignAreaFields = New FrmDesignAreaFields()

        frm.XmlStructureId = DirectCast(xmlComboBox.SelectedValue, Integer)

        frm.FrmDesignODesignId = ODesignId.Text
        frm.FrmDesignODescr = ODescr.Text
        frm.FrmDesignODescrSh = ODescrSh.Text

        frm.ShowDialog(Me)
    End Sub


    ''' <summary>
    ''' Switches to update mode and loads the focused row into the edit boxes. With no focused row,
    ''' the boxes stay enabled but empty while StatusOPR is already "Update".
    ''' </summary>
    Private Sub EditFocusedOutput()
        If OutputGrid.Items.Count = 0 Then
            Exit Sub
        End If
        StatusOPR = "Update"
        ODesignId.Enabled = True
        ODescr.Enabled = True
        ODescrSh.Enabled = True
        BO_SAVE1.Enabled = True
        Me.xmlComboBox.Enabled = True
        ODescr.Text = ""
        ODescrSh.Text = ""

        If OutputGrid.FocusedItem Is Nothing Then
            Exit Sub
        End If

        ODescrSh.Text = OutputGrid.FocusedItem.Text
        Globals.DSGOutValue = CInt(Fix(Val(OutputGrid.FocusedItem.SubItems(3).Text)))
        ODesignId.Text = Globals.DSGOutValue.ToString
        ODescr.Text = OutputGrid.FocusedItem.SubItems(1).Text
        ' Populate XML Combo
        Dim valueMember As Int32 = Convert.ToInt32(OutputGrid.FocusedItem.SubItems(4).Tag)
        SelectComboIndex(valueMember)

    End Sub

    ''' <summary>
    ''' Selects the combo entry whose XSID equals the value. It resets to the blank entry first, so
    ''' the blank stays selected when nothing matches.
    ''' </summary>
    Private Sub SelectComboIndex(ByVal valueMember As Int32)
        Me.xmlComboBox.SelectedValue = 0
        ' A linear scan over the bound XMLStructure items. Items of any other type are ignored,
        ' and the first match wins.
        For Each item As Object In xmlComboBox.Items
            Dim structureItem As XMLStructure = TryCast(item, XMLStructure)

            If structureItem Is Nothing = False Then
                If valueMember = structureItem.XSID Then
                    Me.xmlComboBox.SelectedItem = item

                    Exit For
                End If
            End If

        Next
    End Sub

    ''' <summary>
    ''' Both a click and a selection change reload the edit boxes, so editing follows the focused
    ''' row.
    ''' </summary>
    Private Sub OutputGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call EditFocusedOutput()
    End Sub


    ''' <summary>
    ''' Opens the style editor modally with the design and the current output's values. Val turns an
    ''' Id.Text of "12" into the text "12", and a blank box into "0".
    ''' </summary>
    Private Sub BoStyles_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        Dim frm As FrmStyles = New FrmStyles()

        frm.FrmDesignID = Val(Id.Text).ToString()
        frm.FrmDesignDescription = Description.Text
        frm.FrmDesignODesignId = ODesignId.Text
        frm.FrmDesignODescr = ODescr.Text

        frm.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' A double-click acts like the area-field button on the focused row.
    ''' </summary>
    Private Sub OutputGrid_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call BO_AREAFIELD_Click(BO_AREAFIELD, Nothing)
    End Sub

    Private Sub OutputGrid_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call EditFocusedOutput()
    End Sub

    ''' <summary>
    ''' After the structure dialog closes, the combo and grid are rebuilt so a new structure can be
    ''' chosen. Convert.ToInt32 throws on a blank or non-numeric Id.Text.
    ''' </summary>
    Private Sub xmlCreateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim frm As NewXMLStructureDialog = New NewXMLStructureDialog()

        frm.XSDSGN = Convert.ToInt32(Id.Text)

        frm.ShowDialog(Me)
        LoadXmlCombo()

        ' Blocks the UI thread for half a second between the combo reload and the grid reload.
        System.Threading.Thread.Sleep(500)

        LoadGrid()
    End Sub


End Class
End Namespace
