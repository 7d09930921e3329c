' Edits one area of the current design together with the identification criteria that belong to
' it. The shared CLS.Globals.ARValue picks the mode: zero opens a new area through ProcessInsert,
' and any other value loads that area through ProcessUpdate. AreaDef holds the area record and
' Identify holds the criterion list as an indexed set of rows; both feed the two combos. Field
' edits run CheckSelection, which switches the save button on or off, and set isTextChanged, which
' drives the save prompts. SaveData stores the area first, then inserts or updates the criterion
' depending on whether the read-only Criteria box or the CmbCriteria combo is showing, and finally
' moves ARValue to the number in Id.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Namespace GUI
Public Class FrmArea
    ''' <summary>
    ''' Area record used to read, insert and renumber the area; LoadComboParent steps its AreaIndex
    ''' to read each loaded area's Name and Number.
    ''' </summary>
    Private ReadOnly AreaDef As New CLS.AreaDef
    ''' <summary>
    ''' Criterion rows for the area; IdentifyIndex picks the row whose fields LoadComboCriteria
    ''' reads, and SaveData fills it as a single row before inserting or updating.
    ''' </summary>
    Private ReadOnly Identify As New CLS.Identify
    ''' <summary>
    ''' Set by New and for a new area, and cleared by the next SaveData, which then reloads the
    ''' criteria and shows the combo again.
    ''' </summary>
    Private isNew As Boolean = False
    ''' <summary>
    ''' Set by every TextChanged handler and by Oriented's CheckedChanged, including changes made by
    ''' code; cleared by saves, prompts, deletes and criterion loads. CmbCriteria_Click asks to save
    ''' while it is True.
    ''' </summary>
    Private isTextChanged As Boolean = False
    Private ReadOnly MainForm As MainForm
    ''' <summary>
    ''' Parent area number that RecordReadParentFromCombo returns for the chosen CmbParent entry;
    ''' SaveArea writes it to AreaDef.Parent.
    ''' </summary>
    Private ARParent As Integer
    ''' <summary>
    ''' Text and caption for the save question in BO_NEW_Click and CmbCriteria_Click, built in
    ''' FrmArea_Load from the regional strings; buttons offers Yes and No, and result holds the
    ''' answer.
    ''' </summary>
    Private SaveMessage As String = ""
    Private buttons As MessageBoxButtons = System.Windows.Forms.MessageBoxButtons.YesNo
    Private caption As String = ""
    Private result As System.Windows.Forms.DialogResult

    Public Sub New()
        InitializeComponent()
        ' Regional strings and confirmation messages go through the main form taken from GlobalVar
        ' here, read once per form instance.
        MainForm = GlobalVar.GetGlobalVar.MainFormDisplay
    End Sub

    Private Sub BO_DEL_Click(ByVal Sender As Object, ByVal e As EventArgs) Handles BO_DEL.Click
        ' Deletes the criterion selected in CmbCriteria after confirmation, then blanks the detail
        ' fields and reloads the list; with no selection nothing happens.
        If CmbCriteria.SelectedIndex > -1 Then
            isTextChanged = False
            If MainForm.Messages.Confirmation(MainForm, MainForm.RegionalSettings.StringOutput( _
                        2, 13, "", "")) = True Then

                ' The area is given by the number typed in Id, and the criterion by the combo's
                ' DataValue, which LoadComboCriteria sets to the criterion number.
                Identify.RecordDelete(CLS.Globals.DSGValue, CInt(Fix(Val(Id.Text))), Integer.Parse(CmbCriteria.SelectedValue.ToString))

                'clear all fields on the form
                CmbCriteria.Text = ""
                Content.Text = ""
                CrFormat.Text = ""
                PageFrom.Text = ""
                PageTo.Text = ""
                LineFrom.Text = ""
                LineTo.Text = ""
                PosInLine.Text = ""
                Oriented.Checked = False
                AddHandler Oriented.Click, AddressOf Oriented_ClickEvent
                AddHandler Oriented.Leave, AddressOf Oriented_Leave

                'Fill CmbCriteria
                LoadComboCriteria()
                ' Runs after the reload, so Delete stays off even when LoadComboCriteria selected
                ' a remaining criterion and its SelectedIndexChanged turned Delete on; picking a
                ' criterion again turns it back on.
                BO_DEL.Enabled = False
                BO_NEW.Enabled = True
            End If

        End If

    End Sub

    ''' <summary>
    ''' Switches the form to entering a new criterion for the current area. An enabled save button
    ''' means the current input is complete, so the user is asked to save it first; either answer
    ''' clears isTextChanged.
    ''' </summary>
    Private Sub BO_NEW_Click(ByVal Sender As Object, ByVal e As EventArgs) Handles BO_NEW.Click
        'Save data
        If BO_SAVECR.Enabled = True Then
            result = System.Windows.Forms.MessageBox.Show(SaveMessage, caption, buttons)
            If result = System.Windows.Forms.DialogResult.Yes Then
                SaveData()
            End If
            isTextChanged = False
        End If

        ' The read-only Criteria box is laid exactly over CmbCriteria and shown in its place;
        ' SaveData takes a visible Criteria box to mean insert rather than update.
        Criteria.Left = CmbCriteria.Left
        Criteria.Top = CmbCriteria.Top
        Criteria.Width = CmbCriteria.Width
        Criteria.Height = CmbCriteria.Height

        Criteria.Visible = True
        Criteria.ReadOnly = True
        CmbCriteria.Visible = False

        isNew = True
        ' The next criterion number for this area goes into the read-only text box in the combo's
        ' place, read under ARValue, the number SaveData stores it under, or for a new area under Id.
        Criteria.Text = CStr(Identify.RecordReadNextRecord(CLS.Globals.DSGValue, If(CLS.Globals.ARValue > 0, CLS.Globals.ARValue, CInt(Fix(Val(Id.Text))))))
        Content.Text = ""
        CrFormat.Text = ""
        PageFrom.Text = CStr(CLS.Globals.CurrPage)
        PageTo.Text = CStr(99999)
        LineFrom.Text = CStr(CLS.Globals.CurrLine)
        LineTo.Text = CStr(100)
        PosInLine.Text = ""
        Oriented.Checked = False
        Content.Focus()
    End Sub

    ''' <summary>
    ''' Returns False when the area number is refused, having stored nothing.
    ''' </summary>
    Private Function SaveArea() As Boolean
        ' Three cases. ARValue 0 inserts a new area when Id's number is not found; ARValue equal
        ' to Id updates name, parent and lines in place; a different Id renumbers the area when
        ' the new number is not found. Example: ARValue 5 and Id "7", with 7 not found, calls
        ' RecordUpdateOne(design, 5, 7).
        Dim RecordExist As Integer = 0
        'Insert or Update Area Information
        If CLS.Globals.ARValue = 0 Then
            'ProcessInsert
            RecordExist = AreaDef.FindByDesignAreaNumber(CLS.Globals.DSGValue, CInt(Fix(Val(Id.Text))))
            ' A zero result lets the insert go ahead; any other result is taken as the number
            ' being in use.
            If RecordExist = 0 Then
                AreaDef.AreaIndex = 1
                AreaDef.Id = CLS.Globals.DSGValue
                AreaDef.Number = CInt(Fix(Val(Id.Text)))
                AreaDef.Name = AName.Text
                AreaDef.Parent = ARParent
                AreaDef.Lines = CInt(Fix(Val(Lines.Text)))
                AreaDef.RecordInsert()
                ' After the insert ARValue equals Id, so the block below also runs its same-number
                ' update on the new row. For Id "5" that is RecordUpdateOne(design, 5, 5) with the
                ' same name, parent and lines.
                CLS.Globals.ARValue = CInt(Fix(Val(Id.Text)))
                CLS.Globals.ARLine = 1
            Else
                Windows.Forms.MessageBox.Show( _
                    MainForm.RegionalSettings.StringOutput(1, 0, "frmArea", "SameAreaNumberMessage"))
                Return False
            End If
        End If

        If CLS.Globals.ARValue > 0 Then
            'If the same number, then proceed to update
            If CLS.Globals.ARValue = CInt(Fix(Val(Id.Text))) Then
                'ProcessUpdate
                'Area information
                AreaDef.Name = AName.Text
                AreaDef.Parent = ARParent
                AreaDef.Lines = CInt(Fix(Val(Lines.Text)))
                AreaDef.RecordUpdateOne(CLS.Globals.DSGValue, CLS.Globals.ARValue, CInt(Fix(Val(Id.Text))))
            Else
                'ProcessUpdateOne
                RecordExist = AreaDef.FindByDesignAreaNumber(CLS.Globals.DSGValue, CInt(Fix(Val(Id.Text))))
                If RecordExist = 0 Then
                    AreaDef.Name = AName.Text
                    AreaDef.Parent = ARParent
                    AreaDef.Lines = CInt(Fix(Val(Lines.Text)))
                    AreaDef.RecordUpdateOne(CLS.Globals.DSGValue, CLS.Globals.ARValue, CInt(Fix(Val(Id.Text))))
                Else
                    Windows.Forms.MessageBox.Show( _
                        MainForm.RegionalSettings.StringOutput(1, 0, "frmArea", "SameAreaNumberMessage"))
                    Return False
                End If
            End If
        End If
        ' Reached on every path that returns True, so ARLine ends up as the line count, replacing
        ' the 1 set after an insert.
        CLS.Globals.ARLine = CInt(Fix(Val(Lines.Text)))
        Return True
    End Function

    Private Sub BO_SAVECR_Click(sender As Object, e As EventArgs) Handles BO_SAVECR.Click
        SaveData()
    End Sub

    Protected Sub SaveData()
        ' Both flags are cleared before the area is saved, so they stay cleared even when SaveArea
        ' refuses the number and the save stops.
        isTextChanged = False
        CLS.Globals.CancelForm = False

        ' The area is saved first, because it can set ARValue, which the criterion's Number is
        ' taken from below. A refused area number stops the save, leaving ARValue as it was.
        If Not SaveArea() Then Exit Sub
        'Insert or update Criteria, Content, and Content Format information
        AreaDef.AreaIndex = 1
        ' The criterion is written from Identify's own properties, so the index and count are set
        ' to one row before those properties are filled below.
        Identify.IdentifyIndex = 1
        Identify.IdentifyCount = 1

        Identify.Id = CLS.Globals.DSGValue

        ' ARValue still holds the area number from before this save. Id is used only when ARValue
        ' is 0, which after SaveArea happens only when Id itself reads as 0.
        If CLS.Globals.ARValue > 0 Then
            Identify.Number = CLS.Globals.ARValue
        Else
            Identify.Number = CInt(Fix(Val(Id.Text)))
        End If

        ' In update mode Criteria holds the combo's display line, and Val stops at the first
        ' bracket, so "3 [ABC] [] Page 1 - 99999 ..." yields criterion 3.
        Identify.Criteria = CInt(Fix(Val(Criteria.Text)))
        Identify.Content = Content.Text
        Identify.Format_Renamed = CrFormat.Text
        Identify.PageFrom = CInt(Fix(Val(PageFrom.Text)))
        Identify.PageTo = CInt(Fix(Val(PageTo.Text)))
        Identify.LineFrom = CInt(Fix(Val(LineFrom.Text)))
        Identify.LineTo = CInt(Fix(Val(LineTo.Text)))
        Identify.PosInLine = CInt(Fix(Val(PosInLine.Text)))

        ' Stored as "Y" or "N"; CmbCriteria_SelectedIndexChanged reads "Y" back as checked and
        ' anything else as unchecked.
        If Oriented.Checked = True Then
            Identify.Oriented = "Y"
        Else
            Identify.Oriented = "N"
        End If

        ' An empty or zero criterion number skips the criterion write, but the number updates
        ' below still run.
        If Val(Criteria.Text) > 0 Then
            ' Only BO_NEW_Click and ProcessInsert show the read-only box, so its visibility marks
            ' a new criterion; otherwise the criterion chosen in the combo is updated.
            If Criteria.Visible = True Then
                'Process Insert
                Identify.RecordInsert()
            Else
                'Process Update
                Identify.RecordUpdateOneRecord(CInt(Fix(Val(Id.Text))))
            End If
        End If
        ' A new number in Id carries the area's criteria, fields, output fields and relations
        ' from Number, the number before this save, whichever branch stored the criterion.
        Identify.UpdateDFPOneRecord(CInt(Fix(Val(Id.Text))))
        Identify.UpdateIFPOneRecord(CInt(Fix(Val(Id.Text))))
        Identify.UpdateIDPAndII2PRecords(CInt(Fix(Val(Id.Text))))

        ' The button comes back on only through CheckSelection, on the next edit of a field or
        ' when focus leaves a field.
        BO_SAVECR.Enabled = False
        ' ARValue follows Id, so later saves update the area under its current number, and the
        ' criteria below are read under it.
        CLS.Globals.ARValue = CInt(Fix(Val(Id.Text)))

        If isNew = True Then
            isNew = False
            LoadComboCriteria()
            Criteria.Visible = False
            CmbCriteria.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Opens FrmContent modally. Only OK copies its Content and PosInLine back, and CheckSelection
    ''' then sets the save button for the new values.
    ''' </summary>
    Private Sub BO_View_Click(sender As Object, e As EventArgs) Handles BO_View.Click
        Dim contentForm As FrmContent = New FrmContent
        Dim result As DialogResult = contentForm.ShowDialog(Me)

        If (result = System.Windows.Forms.DialogResult.OK) Then
            Content.Text = contentForm.Content
            PosInLine.Text = contentForm.PosInLine.ToString()
            CheckSelection()
        End If

    End Sub

    ''' <summary>
    ''' Loads the selected criterion of the current area into the detail fields. FrmArea_Load also
    ''' calls it directly, and with no selection it does nothing.
    ''' </summary>
    Private Sub CmbCriteria_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbCriteria.SelectedIndexChanged
        If CmbCriteria.SelectedIndex > -1 Then
            'Get Criteria Information
            Identify.RecordReadOneRecord(CLS.Globals.DSGValue, CLS.Globals.ARValue, Convert.ToInt32(CmbCriteria.SelectedValue))
            ' Criteria gets the combo's whole display line, not just the number; SaveData recovers
            ' the number from its leading digits with Val.
            Criteria.Text = CmbCriteria.Text
            Identify.IdentifyIndex = 1
            'Content
            Content.Text = Identify.Content
            'Format
            CrFormat.Text = Identify.Format_Renamed
            PageFrom.Text = Identify.PageFrom.ToString
            PageTo.Text = Identify.PageTo.ToString
            LineFrom.Text = Identify.LineFrom.ToString
            LineTo.Text = Identify.LineTo.ToString
            PosInLine.Text = Identify.PosInLine.ToString
            ' The Integer from If is converted to Boolean, so 1 checks the box and 0 clears it.
            Oriented.Checked = If(Identify.Oriented = "Y", 1, 0)
            'update the button
            BO_DEL.Enabled = True
            BO_NEW.Enabled = True
            ' Cleared last, because setting the fields above fires their TextChanged handlers,
            ' which set the flag.
            isTextChanged = False
        End If
    End Sub

    Private Sub CmbParent_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbParent.SelectedIndexChanged
        ' Recomputed from the shown entry's text on each selection change, including the one
        ' SelectComboParent makes.
        ARParent = AreaDef.RecordReadParentFromCombo(CLS.Globals.DSGValue, CmbParent.GetItemText(CmbParent.SelectedItem))
    End Sub

    Private Sub cmdHelp_Click(sender As Object, e As EventArgs) Handles cmdHelp.Click
        Dim helpForm As FrmHelpFormat = New FrmHelpFormat()
        helpForm.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Runs on every activation, so labels and button captions are read again from the regional
    ''' strings each time the form is activated.
    ''' </summary>
    Private Sub FrmArea_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Label1.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Label1")
        Label2.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Label2")
        Label4.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Label4")
        Label5.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Label5")
        Label6.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Label6")
        Label7.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Label7")
        Label8.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Label8")
        Label9.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Label9")
        Label10.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Label10")
        Label11.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Label11")
        Label12.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Label12")
        Oriented.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Label13")

        BO_SAVECR.Text = MainForm.RegionalSettings.StringOutput(1, 0, "BO_SAVECR", "BO_SAVECR")
        btnSaveClose.Text = MainForm.RegionalSettings.StringOutput(1, 0, "BO_SAVEClose", "BO_SAVEClose")
        BO_DEL.Text = MainForm.RegionalSettings.StringOutput(1, 0, "BO_DEL", "BO_DEL")
        BO_NEW.Text = MainForm.RegionalSettings.StringOutput(1, 0, "BO_NEW", "BO_NEW")
    End Sub

    ''' <summary>
    ''' Prepares the prompt strings, fills both combos, then picks insert or update mode by ARValue.
    ''' The parent combo is filled first because ProcessUpdate selects the area's parent in it.
    ''' </summary>
    Private Sub FrmArea_Load(sender As Object, e As EventArgs) Handles Me.Load
        BO_DEL.Enabled = True
        Criteria.Visible = False
        ' Stays True unless SaveData runs while the form is open.
        CLS.Globals.CancelForm = True
        caption = MainForm.RegionalSettings.StringOutput(1, 0, "BO_SAVECR", "BO_SAVECR")
        SaveMessage = MainForm.RegionalSettings.StringOutput(1, 0, "frmArea", "SaveDataMessage") & "?"

        LoadComboParent()

        LoadComboCriteria()

        If CLS.Globals.ARValue = 0 Then
            Me.Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmCheckRuler", "OPCNEWA")

            ProcessInsert()
        Else
            Me.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "FormTitle")

            ProcessUpdate()
        End If
        ' Both modes end with the detail fields at their defaults, so this reloads them from the
        ' selected criterion when the combo has one.
        CmbCriteria_SelectedIndexChanged(Nothing, Nothing)
    End Sub


    Private Sub ProcessInsert()
        ' Starts a new area: Id gets the next area number from AreaDef, and the form shows the
        ' read-only criterion box for the area's first criterion.
        Id.Text = AreaDef.RetrieveNextID(CLS.Globals.DSGValue).ToString
        AName.Text = ""
        Lines.Text = CStr(1)
        Criteria.Text = ""
        Content.Text = ""
        CrFormat.Text = ""
        PageFrom.Text = CStr(CLS.Globals.CurrPage)
        PageTo.Text = CStr(99999)
        LineFrom.Text = CStr(CLS.Globals.CurrLine)
        LineTo.Text = CStr(100)
        PosInLine.Text = ""
        Oriented.Checked = False
        ' Stays disabled because PosInLine is empty and CheckSelection keeps it off.
        BO_SAVECR.Enabled = False

        'Place Criteria
        Criteria.Left = CmbCriteria.Left
        Criteria.Top = CmbCriteria.Top
        Criteria.Width = CmbCriteria.Width
        Criteria.Height = CmbCriteria.Height

        Criteria.Visible = True
        Criteria.ReadOnly = True
        CmbCriteria.Visible = False
        isNew = True
        ' ARValue is 0 here, so the next criterion number is read under the proposed number in Id.
        Criteria.Text = CStr(Identify.RecordReadNextRecord(CLS.Globals.DSGValue, CInt(Fix(Val(Id.Text)))))
        Content.Text = ""
        CrFormat.Text = ""
        PageFrom.Text = CStr(CLS.Globals.CurrPage)
        PageTo.Text = CStr(99999)
        LineFrom.Text = CStr(CLS.Globals.CurrLine)
        LineTo.Text = CStr(100)
        PosInLine.Text = ""
        Oriented.Checked = False
    End Sub

    Private Sub ProcessUpdate()
        ' Loads the area named by ARValue into Id, name, lines and parent, then lists its
        ' criteria.
        AreaDef.RecordReadOneRecord(CLS.Globals.DSGValue, CLS.Globals.ARValue)
        Id.Text = CLS.Globals.ARValue.ToString
        AName.Text = AreaDef.Name
        Lines.Text = AreaDef.Lines.ToString
        ARParent = AreaDef.Parent
        ' Needs ARParent set first, because it selects the entry whose looked-up parent number
        ' matches it.
        SelectComboParent()
        LoadComboCriteria()

        ' Selects the first criterion only when the reload left a selection; an area with no
        ' criteria keeps an empty combo.
        If CmbCriteria.SelectedIndex <> -1 Then
            CmbCriteria.SelectedIndex = 0
            Criteria.Text = CmbCriteria.SelectedValue.ToString
        End If
        Content.Text = ""
        CrFormat.Text = ""
        PageFrom.Text = CStr(CLS.Globals.CurrPage)
        PageTo.Text = CStr(99999)
        LineFrom.Text = CStr(CLS.Globals.CurrLine)
        LineTo.Text = CStr(100)
        PosInLine.Text = ""
        Oriented.Checked = False
        BO_SAVECR.Enabled = False
    End Sub

    Private Sub CheckSelection()
        ' The save button is on only when Content or CrFormat has text and all four page and line
        ' bounds and PosInLine have text. Only lengths are checked, so any non-empty text counts.
        ' Example: Content "ABC" with the default bounds and an empty PosInLine keeps it off;
        ' typing "5" in PosInLine turns it on.
        Dim Save As Boolean = False
        'Content or Content Format, and all of PageFrom - PageTo - LineFrom - LineTo must be filled so we can update
        If (CrFormat.Text.Length > 0 Or Content.Text.Length > 0) And _
            ((PageFrom.Text.Length > 0 And PageTo.Text.Length > 0 And LineFrom.Text.Length > 0 And _
            LineTo.Text.Length > 0)) Then
            'PosInLine must be filled too
            If PosInLine.Text.Length > 0 Then
                Save = True
            End If
        End If
        BO_SAVECR.Enabled = Save
    End Sub

    Private Sub LoadComboParent()
        ' Builds the parent list as a placeholder with value 0, followed by each area from
        ' RecordReadAllParent in AreaIndex order from 1 to AreaCount.
        Dim combo As List(Of ComboBoxValue) = New List(Of ComboBoxValue)
        Dim comboValue As ComboBoxValue

        CmbParent.Items.Clear()

        comboValue = New ComboBoxValue()
        comboValue.DisplayValue = "< SELECT PARENT >"
        comboValue.DataValue = 0

        combo.Add(comboValue)

        AreaDef.RecordReadAllParent(CLS.Globals.DSGValue)

        AreaDef.AreaIndex = 1

        Do While AreaDef.AreaIndex <= AreaDef.AreaCount
            comboValue = New ComboBoxValue()
            comboValue.DisplayValue = AreaDef.Name
            comboValue.DataValue = AreaDef.Number
            combo.Add(comboValue)
            AreaDef.AreaIndex += 1
        Loop

        CmbParent.DisplayMember = "DisplayValue"
        CmbParent.ValueMember = "DataValue"
        CmbParent.DataSource = combo
    End Sub

    Private Sub SelectComboParent()
        ' Selects the first entry whose display text RecordReadParentFromCombo maps to ARParent;
        ' if none matches, the selection is left as it is.
        Dim i As Integer = 0
        Do While i <= CmbParent.Items.Count - 1
            ' GetItemString gives the entry's displayed text, the same text
            ' CmbParent_SelectedIndexChanged passes to the lookup.
            If ARParent = AreaDef.RecordReadParentFromCombo(CLS.Globals.DSGValue, VB6.GetItemString(CmbParent, i)) Then
                CmbParent.SelectedIndex = i
                Exit Sub
            End If
            i = i + 1
        Loop
    End Sub

    Private Sub LoadComboCriteria()
        ' Rebuilds the criterion list for ARValue. The old DataSource is dropped first, and when
        ' the area has no criteria no new one is bound, leaving the combo empty with no selection.
        Dim combo As List(Of ComboBoxValue) = New List(Of ComboBoxValue)
        Dim comboValue As ComboBoxValue

        CmbCriteria.DataSource = Nothing
        Identify.RecordReadAllCriteria(CLS.Globals.DSGValue, CLS.Globals.ARValue)

        Identify.IdentifyIndex = 1

        If Identify.IdentifyCount > 0 Then
            Do While Identify.IdentifyIndex <= Identify.IdentifyCount
                comboValue = New ComboBoxValue()
                comboValue.DisplayValue = Identify.Criteria & " [" & Identify.Content & "] [" & _
                        Identify.Format_Renamed & "] Page " & Identify.PageFrom.ToString & " - " & _
                        Identify.PageTo.ToString & " Line " & Identify.LineFrom.ToString & " - " & _
                        Identify.LineTo.ToString & " Pos " & Identify.PosInLine.ToString
                ' The bare criterion number is the value that delete and the single-criterion read
                ' take from the combo.
                comboValue.DataValue = Identify.Criteria
                combo.Add(comboValue)
                Identify.IdentifyIndex += 1
            Loop

            CmbCriteria.DisplayMember = "DisplayValue"
            CmbCriteria.ValueMember = "DataValue"
            CmbCriteria.DataSource = combo
        End If
        If Identify.IdentifyCount > 0 Then
            ' When this changes the selection, SelectedIndexChanged loads the first criterion into
            ' the fields and turns Delete on.
            CmbCriteria.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Attached by AddHandler in BO_DEL_Click rather than by Handles, so these run only after a
    ''' delete.
    ''' </summary>
    Private Sub Oriented_Leave(eventSender As System.Object, eventArgs As System.EventArgs)
        CheckSelection()
    End Sub
    Private Sub Oriented_ClickEvent(eventSender As System.Object, eventArgs As System.EventArgs)
        CheckSelection()
    End Sub
    ''' <summary>
    ''' Toggling Oriented counts as an unsaved change even though CheckSelection does not look at
    ''' it.
    ''' </summary>
    Private Sub Oriented_CheckedChanged(sender As Object, e As EventArgs) Handles Oriented.CheckedChanged
        CheckSelection()
        isTextChanged = True
    End Sub

    ''' <summary>
    ''' Leaving the area fields re-runs CheckSelection; none of them takes part in its test, and
    ''' they do not set isTextChanged.
    ''' </summary>
    Private Sub AName_Leave(sender As Object, e As EventArgs) Handles AName.Leave
        CheckSelection()
    End Sub

    Private Sub CmbParent_Leave(sender As Object, e As EventArgs) Handles CmbParent.Leave
        CheckSelection()
    End Sub

    Private Sub Lines_Leave(sender As Object, e As EventArgs) Handles Lines.Leave
        CheckSelection()
    End Sub

    Private Sub CmbCriteria_Leave(sender As Object, e As EventArgs) Handles CmbCriteria.Leave
        CheckSelection()
    End Sub

    Private Sub Criteria_Leave(sender As Object, e As EventArgs) Handles Criteria.Leave
        CheckSelection()
    End Sub

    Private Sub Content_Leave(sender As Object, e As EventArgs) Handles Content.Leave
        CheckSelection()
    End Sub

    Private Sub CrFormat_Leave(sender As Object, e As EventArgs) Handles CrFormat.Leave
        CheckSelection()
    End Sub

    Private Sub PageLineBounds_Leave(sender As Object, e As EventArgs) Handles PageFrom.Leave, PageTo.Leave, LineFrom.Leave, LineTo.Leave, PosInLine.Leave
        CheckSelection()
    End Sub

    ''' <summary>
    ''' Each detail field's TextChanged handler both rechecks the save button and marks an unsaved
    ''' change, including text set by code.
    ''' </summary>
    Private Sub Content_TextChanged(sender As Object, e As EventArgs) Handles Content.TextChanged
        CheckSelection()
        isTextChanged = True
    End Sub

    Private Sub CrFormat_TextChanged(sender As Object, e As EventArgs) Handles CrFormat.TextChanged
        CheckSelection()
        isTextChanged = True
    End Sub

    Private Sub PageFrom_TextChanged(sender As Object, e As EventArgs) Handles PageFrom.TextChanged
        CheckSelection()
        isTextChanged = True
    End Sub

    Private Sub PageTo_TextChanged(sender As Object, e As EventArgs) Handles PageTo.TextChanged
        CheckSelection()
        isTextChanged = True
    End Sub

    Private Sub LineFrom_TextChanged(sender As Object, e As EventArgs) Handles LineFrom.TextChanged
        CheckSelection()
        isTextChanged = True
    End Sub

    Private Sub LineTo_TextChanged(sender As Object, e As EventArgs) Handles LineTo.TextChanged
        CheckSelection()
        isTextChanged = True
    End Sub

    Private Sub PosInLine_TextChanged(sender As Object, e As EventArgs) Handles PosInLine.TextChanged
        CheckSelection()
        isTextChanged = True
    End Sub

    ''' <summary>
    ''' Marks a change without rechecking the save button, since Criteria takes no part in
    ''' CheckSelection.
    ''' </summary>
    Private Sub Criteria_TextChanged(sender As Object, e As EventArgs) Handles Criteria.TextChanged
        isTextChanged = True
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    Private Sub button1_Click(sender As Object, e As EventArgs)

    End Sub


    Private Sub CmbCriteria_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbCriteria.SelectedValueChanged

    End Sub

    ''' <summary>
    ''' Asks to save before the user picks another criterion while isTextChanged is set. The flag is
    ''' cleared whatever the answer, so after a No there is no prompt until the next edit.
    ''' </summary>
    Private Sub CmbCriteria_Click(sender As Object, e As EventArgs) Handles CmbCriteria.Click

        'Save data
        If isTextChanged = True Then
            result = MessageBox.Show(SaveMessage, caption, buttons)
            If result = System.Windows.Forms.DialogResult.Yes Then
                SaveData()
            End If
            isTextChanged = False
        End If
    End Sub

    ''' <summary>
    ''' Runs the same save as BO_SAVECR_Click.
    ''' </summary>
    Private Sub btnSaveClose_Click(sender As Object, e As EventArgs) Handles btnSaveClose.Click
        SaveData()
    End Sub
End Class
End Namespace
