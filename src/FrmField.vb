' Edits one field of a design area. It loads a new or existing field definition into text boxes
' and two combos, enables Save only when the input is complete or differs from the stored record,
' and writes or deletes the field through IdentifyFields. Globals supplies the design, area and
' field ids, the selected columns and the New/Edit mode; a FIValue of zero means insert and a
' value above zero means edit. Load fills the combos, then runs ProcessInsert or ProcessUpdate,
' and only then attaches the format combo handler and records the original field id that save and
' delete use. Each text and combo change handler calls CheckSelection.
Imports PC_Designer.CLS
Imports PC_Designer.GUI

Public Class FrmField
    ''' <summary>
    ''' Source of the localized strings, the current language and the input format configuration
    ''' used to fill the format combo.
    ''' </summary>
    Private ReadOnly MainForm As PC_Designer.GUI.MainForm
    ''' <summary>
    ''' This one instance holds the record read in ProcessUpdate. CheckSelection compares the boxes
    ''' against it, and the save handlers fill it before writing.
    ''' </summary>
    Private ReadOnly identifyFields As IdentifyFields = New IdentifyFields()
    ''' <summary>
    ''' Used to check whether a new field id is already taken in the area, and to delete the
    ''' output-design rows of a deleted field.
    ''' </summary>
    Private ReadOnly _desAreaFields As DesignerAreasFields = New DesignerAreasFields()
    ''' <summary>
    ''' Field id as it stood in the Id box when Load finished. In edit mode this is the stored id,
    ''' so a changed Id box can be detected as a rename.
    ''' </summary>
    Private _fieldID As Integer = 0


    Sub New()


        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        MainForm = GlobalVar.GetGlobalVar.MainFormDisplay
    End Sub

#Region " Comandi Pratici Nel Form "

    ''' <summary>
    ''' Numeric boxes are read with Val, then Fix, then CInt, so text such as "12abc" gives 12,
    ''' "3.7" gives 3, and an empty box gives 0.
    ''' </summary>
    Private Sub BO_SAVE_Click(ByVal sender As Object, ByVal e As EventArgs)
        If Globals.FIValue = 0 Then
            ' Insert path. The count and index are fixed at 1, and the design and area come from
            ' Globals rather than from the form.
            identifyFields.FieldIdCount = 1
            identifyFields.FieldIdIndex = 1
            identifyFields.DesignId = Globals.DSGValue
            identifyFields.AreaNumber = Globals.ARValue
            identifyFields.FieldId = CInt(Fix(Val(Id.Text)))
            identifyFields.Line = CInt(Fix(Val(FLine.Text)))
            identifyFields.PosStart = CInt(Fix(Val(PosStart.Text)))
            identifyFields.PosEnd = CInt(Fix(Val(PosEnd.Text)))
            identifyFields.Length = CInt(Fix(Val(Lenght.Text)))
            identifyFields.NumFraction = CInt(Fix(Val(NumFraction.Text)))
            ' The index order matches LoadCombo (Alpha, Numeric, Date), so 0, 1 and 2 store A, N
            ' and D. With no selection a single space is stored.
            Select Case CmbType.SelectedIndex
                Case 0
                    identifyFields.TypeField = "A"
                Case 1
                    identifyFields.TypeField = "N"
                Case 2
                    identifyFields.TypeField = "D"
                Case Else
                    identifyFields.TypeField = " "
            End Select

            ' With no selection, or an item without a value, an empty format key is stored.
            If CmdFormatField.SelectedIndex <> -1 Then
                If CmdFormatField.SelectedValue IsNot Nothing Then
                    identifyFields.FormatField = CmdFormatField.SelectedValue.ToString
                Else
                    identifyFields.FormatField = ""
                End If
            Else
                identifyFields.FormatField = ""
            End If

            identifyFields.FieldName = FName.Text
            identifyFields.RecordInsert()

            ' Resets the boxes with the next free id and the current column selection, ready for
            ' another field.
            Call ProcessInsert()


            ' In New mode the form stays open after an insert. Otherwise control reaches the Close
            ' at the end.
            If Globals.GloStatusField = "New" Then
                ProcessInsert()
                Exit Sub
            End If
        End If

        ' Edit path. FieldId keeps the id loaded at startup and NewFieldId takes the Id box, so
        ' the update can move the record to a new id.
        If Globals.FIValue > 0 Then
            identifyFields.FieldIdCount = 1
            identifyFields.FieldIdIndex = 1
            identifyFields.DesignId = Globals.DSGValue
            identifyFields.AreaNumber = Globals.ARValue
            identifyFields.FieldId = _fieldID
            identifyFields.NewFieldId = CInt(Fix(Val(Id.Text)))
            identifyFields.Line = CInt(Fix(Val(FLine.Text)))
            identifyFields.PosStart = CInt(Fix(Val(PosStart.Text)))

            identifyFields.PosEnd = CInt(Fix(Val(PosEnd.Text)))
            identifyFields.Length = CInt(Fix(Val(Lenght.Text)))
            identifyFields.NumFraction = CInt(Fix(Val(NumFraction.Text)))
            Select Case CmbType.SelectedIndex
                Case 0
                    identifyFields.TypeField = "A"
                Case 1
                    identifyFields.TypeField = "N"
                Case 2
                    identifyFields.TypeField = "D"
                Case Else
                    identifyFields.TypeField = " "
            End Select

            If CmdFormatField.SelectedIndex <> -1 AndAlso CmdFormatField.SelectedValue IsNot Nothing Then
                identifyFields.FormatField = CmdFormatField.SelectedValue.ToString
            Else
                identifyFields.FormatField = ""
            End If
            identifyFields.FieldName = FName.Text

            ' An unchanged id is updated directly. A changed id is written only if
            ' FindByDesignAreaNumberAndFieldID returns 0 for it in this design and area. Otherwise
            ' a message is shown and the form stays open for correction.
            If identifyFields.FieldId = identifyFields.NewFieldId Then
                identifyFields.RecordUpdate()
            Else
                Dim idInUse As Integer = _desAreaFields.FindByDesignAreaNumberAndFieldID(identifyFields.DesignId, identifyFields.AreaNumber, identifyFields.NewFieldId)
                If idInUse = 0 Then
                    identifyFields.RecordUpdate()
                Else
                    MessageBox.Show(MainForm.RegionalSettings.StringOutput(1, 0, "frmField", "SameFieldIDMessage"))
                    Exit Sub
                End If
            End If

            If Globals.FieldContents Is Nothing OrElse Not Globals.FieldContents.Length > 0 Then
            Else
                Close()
            End If
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Prefills a new field from the current selection. Start is ColStart + 1 and length is ColEnd
    ''' − start + 1; for example, ColStart 4 and ColEnd 9 give start 5, end 9 and length 5.
    ''' </summary>
    Private Sub ProcessInsert()
        AreaNumber.Text = Globals.ARValue.ToString
        ' The id is whatever RetrieveNextID returns for this design and area.
        Id.Text = identifyFields.RetrieveNextID(Globals.DSGValue, Globals.ARValue).ToString
        FLine.Text = Globals.CurrLine.ToString
        PosStart.Text = (Globals.ColStart + 1).ToString
        PosEnd.Text = Globals.ColEnd.ToString
        Lenght.Text = Convert.ToString(Globals.ColEnd - Val(PosStart.Text) + 1)
        NumFraction.Text = ""
        FName.Text = ""
        CmdFormatField.SelectedIndex = 0
        CmbType.SelectedIndex = 0
        ' The type is guessed from the selected text. "123" is numeric and picks Numeric. "12/05"
        ' is not numeric but contains a slash, so it picks Date. Other non-empty text picks Alpha.
        If Not (String.IsNullOrEmpty(Globals.FieldContents) OrElse Not Globals.FieldContents.Length > 0) Then
            If IsNumeric(Globals.FieldContents) Then
                CmbType.SelectedIndex = 1
            ElseIf InStr(Globals.FieldContents, "/") > 0 Then
                CmbType.SelectedIndex = 2
            ElseIf Globals.FieldContents.Length > 0 Then
                CmbType.SelectedIndex = 0
            Else
                CmbType.SelectedIndex = -1
            End If
        End If
        ' Save stays off until a later text change passes CheckSelection.
        BO_SAVE.Enabled = False
    End Sub


    ''' <summary>
    ''' Loads the stored record for Globals.FIValue into identifyFields, which CheckSelection and
    ''' the save handler then reuse.
    ''' </summary>
    Private Sub ProcessUpdate()
        AreaNumber.Text = Globals.ARValue.ToString

        identifyFields.RecordReadOneRecord(Globals.DSGValue, Globals.ARValue, Globals.FIValue)

        identifyFields.FieldIdIndex = 1
        Id.Text = identifyFields.FieldId.ToString
        ' Zero values are shown as empty boxes. Val("") is also 0, so CheckSelection still treats
        ' such a box as equal to the stored value.
        FLine.Text = (If(identifyFields.Line > 0, identifyFields.Line.ToString, ""))
        PosStart.Text = (If(identifyFields.PosStart > 0, identifyFields.PosStart.ToString, ""))
        PosEnd.Text = (If(identifyFields.PosEnd > 0, identifyFields.PosEnd.ToString, ""))
        Lenght.Text = (If(identifyFields.Length > 0, identifyFields.Length.ToString, ""))
        NumFraction.Text = (If(identifyFields.NumFraction > 0, identifyFields.NumFraction.ToString, ""))

        ' Maps the stored type code back to the combo order. Any code other than A, N or D leaves
        ' no type selected.
        Select Case identifyFields.TypeField
            Case "A"
                CmbType.SelectedIndex = 0
            Case "N"
                CmbType.SelectedIndex = 1
            Case "D"
                CmbType.SelectedIndex = 2
            Case Else
                CmbType.SelectedIndex = -1
        End Select

        LoadComboFormat(identifyFields.FormatField)

        FName.Text = identifyFields.FieldName
        CheckSelection()
    End Sub

    ''' <summary>
    ''' Rebuilds the format combo from the configuration entries whose key ends with the current
    ''' language. The first item is an empty InputFormatFieldClass.
    ''' </summary>
    Private Sub LoadComboFormat(inputFormatKey As String)
        CmdFormatField.DataSource = Nothing
        CmdFormatField.DisplayMember = "DisplayMember"
        CmdFormatField.ValueMember = "ValueMember"

        Dim reportFormatItems As ArrayList = New ArrayList()
        Dim currentLanguage = MainForm.Param.Language_TMP

        Dim emptyFormatItem As InputFormatFieldClass = New InputFormatFieldClass()
        reportFormatItems.Add(emptyFormatItem)


        Dim selectedItem As InputFormatFieldClass = Nothing
        For Each DE As DictionaryEntry In MainForm.InputConfigSection
            If Not DE.Key.ToString().EndsWith(currentLanguage) Then
                Continue For
            End If
            Dim formatFieldItem = New InputFormatFieldClass()
            formatFieldItem.DisplayMember = DE.Value.ToString()
            ' The stored key is the config key minus its last two characters. For example, a key
            ' ddmmyyEN gives ddmmyy, and that is what is compared with inputFormatKey and saved.
            formatFieldItem.ValueMember = DE.Key.ToString().Substring(0, DE.Key.ToString().Length() - 2)

            reportFormatItems.Add(formatFieldItem)
            If inputFormatKey = formatFieldItem.ValueMember Then
                selectedItem = formatFieldItem
            End If
        Next

        ' Binding happens after the list is complete. A matching key is then preselected by item;
        ' with no match nothing is selected.
        CmdFormatField.DataSource = reportFormatItems

        If selectedItem IsNot Nothing Then
            CmdFormatField.SelectedItem = selectedItem
        Else
            CmdFormatField.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' Decides whether Save is enabled. Each call starts from disabled.
    ''' </summary>
    Private Sub CheckSelection()


        BO_SAVE.Enabled = False

        If Globals.FIValue > 0 Then
            If BO_SAVE.Enabled Then
                Exit Sub
            End If
            identifyFields.FieldIdIndex = 1
            ' Edit mode. Save stays disabled only when line, start, end, length, fraction digits
            ' and name all equal the loaded record and no type is selected. Numbers are compared
            ' through Val, so "05" equals 5.
            If Val(FLine.Text) = Val(identifyFields.Line.ToString) AndAlso Val(PosStart.Text) = Val(identifyFields.PosStart.ToString) AndAlso Val(PosEnd.Text) = Val(identifyFields.PosEnd.ToString) AndAlso Val(Lenght.Text) = Val(identifyFields.Length.ToString) AndAlso Val(NumFraction.Text) = Val(identifyFields.NumFraction.ToString) AndAlso FName.Text = identifyFields.FieldName AndAlso CmbType.SelectedIndex <= -1 Then
                Exit Sub
            End If
            BO_SAVE.Enabled = True
        ElseIf Globals.FIValue = 0 Then
            If BO_SAVE.Enabled Then
                Exit Sub
            End If

            ' New mode. Save requires positive line, start, end and length, and a non-empty name.
            ' For example, an end of 0 leaves it disabled.
            If Val(FLine.Text) <= 0 OrElse Val(PosStart.Text) <= 0 OrElse Val(PosEnd.Text) <= 0 OrElse Val(Lenght.Text) <=
                0 OrElse FName.Text.Length = 0 Then
                Exit Sub
            End If
            BO_SAVE.Enabled = True
            Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Opens the content viewer with the current start and length. On OK it takes back the chosen
    ''' start, end and length and guesses the type with the same numeric, slash and text rules as
    ''' ProcessInsert.
    ''' </summary>
    Private Sub BO_VIEW_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim contentForm As New PC_Designer.GUI.FrmContentField
        contentForm.PosStart = PosStart.Text
        contentForm.Length = Lenght.Text

        If Val(Lenght.Text) < 0 Then Exit Sub
        Dim result As DialogResult = contentForm.ShowDialog(Me)

        If result = System.Windows.Forms.DialogResult.OK Then
            PosStart.Text = Convert.ToString(contentForm.PosStart)
            PosEnd.Text = Convert.ToString(contentForm.PosEnd)
            Lenght.Text = contentForm.Length

            If IsNumeric(contentForm.SelectedText) Then
                CmbType.SelectedIndex = 1
            ElseIf InStr(contentForm.SelectedText, "/") > 0 Then
                CmbType.SelectedIndex = 2
            ElseIf contentForm.SelectedText.Length > 0 Then
                CmbType.SelectedIndex = 0
            Else
                CmbType.SelectedIndex = -1
            End If
        End If
        contentForm.Dispose()

        CheckSelection()
    End Sub

    Private Sub FLine_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
        CheckSelection()
    End Sub

    ''' <summary>
    ''' LoadCombo has to run first so that the type and format combos hold items before
    ''' ProcessInsert or ProcessUpdate sets their indexes.
    ''' </summary>
    Private Sub FrmField_Load(ByVal sender As Object, ByVal e As EventArgs)
        Call LoadCombo()
        If Globals.FIValue = 0 Then
            Call ProcessInsert()
        Else
            Call ProcessUpdate()
            Id.ReadOnly = False
        End If
        Call FrmField_Activated(Nothing, Nothing)
        FName.Focus()
        ' Attached only after the format combo has been bound and preselected, so that filling the
        ' combo does not run CheckSelection.
        AddHandler CmdFormatField.SelectedIndexChanged,
            AddressOf CmdFormatField_SelectedIndexChanged
        ' Captured after the boxes are filled, so in edit mode it is the stored id and in insert
        ' mode the next free id.
        _fieldID = CInt(Fix(Val(Id.Text)))

    End Sub

    Private Sub FrmField_Activated(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
        If Globals.GloStatusField = "New" Then
            ' This is also called directly from Load. For a new field, both buttons start disabled
            ' until the input passes CheckSelection.
            Me.Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmCheckRuler", "OPCNEWF")
            BO_SAVE.Enabled = False
            BO_DEL.Enabled = False
        ElseIf Globals.GloStatusField = "Edit" Then
            Me.Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmCheckRuler", "OPCEDITF")
        End If

        ' Caption texts are looked up by section and key. Label9 reuses the FrmArea label text.
        Label1.Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmField", "Label1")
        Label2.Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmField", "Label2")
        Label3.Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmField", "Label3")
        Label4.Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmField", "Label4")
        Label5.Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmField", "Label5")
        Label6.Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmField", "Label6")
        Label7.Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmField", "Label7")
        Label8.Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmField", "Label8")
        Label9.Text = MainForm.RegionalSettings.StringOutput(1, 0, "FrmArea", "Label1")

        Label10.Text = MainForm.RegionalSettings.StringOutput(1, 0, "FieldName", "FieldName")
        BO_DEL.Text = MainForm.RegionalSettings.StringOutput(1, 0, "BO_DEL", "BO_DEL")
        BO_SAVE.Text = MainForm.RegionalSettings.StringOutput(1, 0, "BO_SAVE", "BO_SAVE")
    End Sub

    ''' <summary>
    ''' Builds the type list in the fixed Alpha, Numeric, Date order that the save and load mappings
    ''' rely on. The format combo is loaded with no preselection.
    ''' </summary>
    Private Sub LoadCombo()
        CmbType.Items.Clear()

        CmbType.Items.Add(MainForm.RegionalSettings.StringOutput(1, 0, "Alpha", "Alpha"))
        CmbType.Items.Add(MainForm.RegionalSettings.StringOutput(1, 0, "Numeric", "Numeric"))
        CmbType.Items.Add(MainForm.RegionalSettings.StringOutput(1, 0, "Date", "Date"))

        LoadComboFormat(Nothing)
    End Sub

    Private Sub FormatField_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
        CheckSelection()
    End Sub

    Private Sub Lenght_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' A negative length, such as end 3 with start 5 giving −1, is shown in red (OLE color
        ' &HFF).
        If Val(Lenght.Text) < 0 Then
            Lenght.ForeColor = ColorTranslator.FromOle(&HFF)
        Else
            Lenght.ForeColor = Color.FromArgb(8388616)
        End If
        CheckSelection()
        Application.DoEvents()
    End Sub

    Private Sub Lenght_Enter(ByVal sender As Object, ByVal e As EventArgs)
        ' Recomputes the length from the boxes on focus: end − start + 1.
        Lenght.Text = Convert.ToString(Val(PosEnd.Text) - Val(PosStart.Text) + 1)
    End Sub

    Private Sub FName_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
        CheckSelection()
    End Sub

    Private Sub NumFraction_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
        CheckSelection()
    End Sub

    Private Sub PosEnd_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Length follows start and end. While end is still empty, a start of 5 gives 0 − 5 + 1 =
        ' −4.
        Lenght.Text = Convert.ToString(Val(PosEnd.Text) - Val(PosStart.Text) + 1)
        CheckSelection()
    End Sub

    Private Sub PosStart_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
        Lenght.Text = Convert.ToString(Val(PosEnd.Text) - Val(PosStart.Text) + 1)
        CheckSelection()
    End Sub

    Private Sub CmbType_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        CheckSelection()
    End Sub

    Private Sub CmdFormatField_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        CheckSelection()
    End Sub

    Private Sub FrmField_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        Threading.Thread.Sleep(500)
    End Sub

    Private Sub BO_DEL_Click(ByVal sender As Object, ByVal e As EventArgs)

        ' All records for the field id captured at load are removed, with its output-design rows.
        identifyFields.RecordDeleteAllForField(Globals.DSGValue, Globals.ARValue, _fieldID)
        ' Both deletes use the id captured at load, not the current Id box, so editing the id
        ' before deleting does not change which rows are removed.
        _desAreaFields.RecordDeleteFromField(Globals.DSGValue, Globals.ARValue, _fieldID)
        Me.Close()

    End Sub


#End Region

End Class
