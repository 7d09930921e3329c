Option Explicit On
Option Strict On
Imports PC_Designer.CLS

Namespace GUI
''' <summary>
''' The fields of the areas that go into one output design: the I4IDFP rows of DSGValue and
''' DSGOutValue, with their output properties. FrmDesign opens it for the chosen output design.
''' </summary>
Public Class FrmDesignAreaFields
    Private ReadOnly MainForm As MainForm
    Private DesignerAreasFields_Renamed As CLS.DesignerAreasFields
    Private IdentifyFields_Renamed As CLS.IdentifyFields

    ''' <summary>
    ''' The XSXMID of the output design's XML structure; its element rows are the XML positions.
    ''' </summary>
    Public XmlStructureId As Integer
    Public FrmDesignODesignId As String
    Public FrmDesignODescr As String
    Public FrmDesignODescrSh As String

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        MainForm = GlobalVar.GetGlobalVar.MainFormDisplay
    End Sub

    Private Sub FrmDesignAreaFields_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        DesignerAreasFields_Renamed = New CLS.DesignerAreasFields
        IdentifyFields_Renamed = New CLS.IdentifyFields

        ODesignId.Text = FrmDesignODesignId
        ODescr.Text = FrmDesignODescr
        ODescrSh.Text = FrmDesignODescrSh

        Me.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "FormTitle")
        Label1.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Label1")
        Label2.Text = MainForm.RegionalSettings.StringOutput(1, 0, "FrmDesign", "Label2")
        Label3.Text = MainForm.RegionalSettings.StringOutput(1, 0, "FrmDesign", "Label3")
        BO_ADD.Text = MainForm.RegionalSettings.StringOutput(1, 0, "BO_ADD", "BO_ADD")
        BO_ADDALLFIELD.Text = MainForm.RegionalSettings.StringOutput(1, 0, "BO_ADDALLFIELD", "BO_ADDALLFIELD")
        BO_DEL.Text = MainForm.RegionalSettings.StringOutput(1, 0, "BO_DEL", "BO_DEL")
        BO_DELAREA.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "BO_DELAREA")
        BO_SAVE.Text = MainForm.RegionalSettings.StringOutput(1, 0, "BO_SAVE", "BO_SAVE")

        ' A grid column and the edit control of the same property share one text key.
        Dim keys() As String = {"Area", "AreaName", "Field", "FieldName", "Sequence", "Ignore", "BreakLine", "BlankLines", "Column", "RepeatParent", "OnlyOne", "Style", "XmlPosition", "OutputFormat"}
        For i As Integer = 0 To keys.Length - 1
            AreaFieldGrid.Columns(i).Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, keys(i))
        Next
        LblArea.Text = AreaFieldGrid.Columns(0).Text
        LblField.Text = AreaFieldGrid.Columns(2).Text
        LblSequence.Text = AreaFieldGrid.Columns(4).Text
        IgnoreFlag.Text = AreaFieldGrid.Columns(5).Text
        BreakLine.Text = AreaFieldGrid.Columns(6).Text
        LblBlankLines.Text = AreaFieldGrid.Columns(7).Text
        LblColumn.Text = AreaFieldGrid.Columns(8).Text
        RepeatParent.Text = AreaFieldGrid.Columns(9).Text
        OnlyOneOcc.Text = AreaFieldGrid.Columns(10).Text
        LblStyle.Text = AreaFieldGrid.Columns(11).Text
        LblXmlPosition.Text = AreaFieldGrid.Columns(12).Text
        LblOutputFormat.Text = AreaFieldGrid.Columns(13).Text

        LoadStyleCombo()
        LoadXmlPositionCombo()
        LoadFormatCombo()
        LoadGrid()
    End Sub

    Private Sub LoadStyleCombo()
        ' The styles of this output design, after a blank entry for no style.
        Dim styles As New CLS.DesignIO
        StyleCombo.Items.Add("")
        styles.RecordReadOne(DSGValue, DSGOutValue)
        styles.DesignIndex = 1
        Do While styles.RowsTotal >= styles.DesignIndex
            StyleCombo.Items.Add(styles.StyleName)
            styles.DesignIndex += 1
        Loop
    End Sub

    Private Sub LoadXmlPositionCombo()
        Dim layer As DataLayer = New DataLayer
        layer.Connect()
        ' The element rows of this design's structure XmlStructureId. Their XSID is what DFXMPS
        ' stores.
        Dim rs As ADODB.Recordset = layer.Exec("SELECT XSDESC, XSID FROM I4IXSP WHERE XSTYPE = 'E' AND XSXMID = ? AND XSDSGN = ? ORDER BY XSID", XmlStructureId, DSGValue)

        ' The blank first entry has the value 0, which RecordUpdateOne takes as "keep the stored
        ' position".
        Dim list As IList(Of XMLStructure) = New List(Of XMLStructure)()
        list.Add(New XMLStructure())
        Do Until rs.EOF
            Dim item As XMLStructure = New XMLStructure()
            item.XSDESC = rs.Fields(0).Value.ToString()
            item.XSID = Convert.ToInt32(rs.Fields(1).Value)
            list.Add(item)
            rs.MoveNext()
        Loop
        layer.DisConnect()

        XmlPositionCombo.DisplayMember = "XSDESC"
        XmlPositionCombo.ValueMember = "XSID"
        XmlPositionCombo.DataSource = list
    End Sub

    Private Sub LoadFormatCombo()
        ' The output formats of App.config in the current language, after a blank entry. Setting
        ' ValueMember looks up the text shown.
        Dim formats As New ArrayList()
        formats.Add(New OutputFormatFieldClass With {.DisplayMember = ""})
        For Each entry As DictionaryEntry In MainForm.OutputConfigSection
            If Not entry.Key.ToString.EndsWith(MainForm.Param.Language_TMP) Then
                Continue For
            End If
            Dim format As New OutputFormatFieldClass()
            format.ValueMember = entry.Key.ToString.Substring(0, entry.Key.ToString.Length - 2)
            formats.Add(format)
        Next
        FormatCombo.DisplayMember = "DisplayMember"
        FormatCombo.ValueMember = "ValueMember"
        FormatCombo.DataSource = formats
    End Sub

    Private Sub LoadGrid()
        AreaFieldGrid.Items.Clear()
        ' No row is selected after a reload, so the edit controls are emptied and disabled.
        panel2.Enabled = False
        For Each control As Control In panel2.Controls
            If TypeOf control Is TextBox Then control.Text = ""
            If TypeOf control Is CheckBox Then DirectCast(control, CheckBox).Checked = False
            If TypeOf control Is ComboBox Then DirectCast(control, ComboBox).SelectedIndex = -1
        Next

        Dim item As ListViewItem
        DesignerAreasFields_Renamed.RecordReadForDesign(DSGValue, DSGOutValue)
        DesignerAreasFields_Renamed.AreasFieldIndex = 1
        ' A slot the read left empty (no rows) has no source design and ends the list.
        Do While DesignerAreasFields_Renamed.AreasFieldCount >= DesignerAreasFields_Renamed.AreasFieldIndex AndAlso DesignerAreasFields_Renamed.SourceDesignID > 0
            ' The field names come from the area's identify fields.
            IdentifyFields_Renamed.RecordReadOneRecord(DSGValue, DesignerAreasFields_Renamed.AreaNumber, DesignerAreasFields_Renamed.FieldId)
            IdentifyFields_Renamed.FieldIdIndex = 1

            item = AreaFieldGrid.Items.Add(DesignerAreasFields_Renamed.AreaNumber.ToString)
            item.SubItems.Add(DesignerAreasFields_Renamed.AreaName)
            item.SubItems.Add(DesignerAreasFields_Renamed.FieldId.ToString)
            item.SubItems.Add(IdentifyFields_Renamed.FieldName)
            item.SubItems.Add(DesignerAreasFields_Renamed.SequenceN.ToString)
            item.SubItems.Add(DesignerAreasFields_Renamed.IgnoreFlag)
            item.SubItems.Add(DesignerAreasFields_Renamed.BreakLine)
            item.SubItems.Add(DesignerAreasFields_Renamed.NBreaklines.ToString)
            item.SubItems.Add(DesignerAreasFields_Renamed.ColumnNum.ToString)
            item.SubItems.Add(DesignerAreasFields_Renamed.RepeatParent)
            item.SubItems.Add(DesignerAreasFields_Renamed.OnlyOneOcc.ToString)
            item.SubItems.Add(DesignerAreasFields_Renamed.StyleName)
            item.SubItems.Add(DesignerAreasFields_Renamed.XMLStructureName)
            item.SubItems.Add(If(DesignerAreasFields_Renamed.OutputFormat.DisplayMember, ""))

            DesignerAreasFields_Renamed.AreasFieldIndex += 1
        Loop
    End Sub

    ''' <summary>
    ''' Shows the selected row's output properties in the edit controls.
    ''' </summary>
    Private Sub AreaFieldGrid_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If AreaFieldGrid.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        Dim item As ListViewItem = AreaFieldGrid.SelectedItems(0)
        DesignerAreasFields_Renamed.RecordReadOne(DSGValue, DSGOutValue, CInt(item.Text), CInt(item.SubItems(2).Text))
        DesignerAreasFields_Renamed.AreasFieldIndex = 1

        AreaText.Text = item.Text & " " & item.SubItems(1).Text
        FieldText.Text = item.SubItems(2).Text & " " & item.SubItems(3).Text
        Sequence.Text = DesignerAreasFields_Renamed.SequenceN.ToString
        ColumnNum.Text = DesignerAreasFields_Renamed.ColumnNum.ToString
        BlankLines.Text = DesignerAreasFields_Renamed.NBreaklines.ToString
        ' The flags are stored as "Y" when set and a blank otherwise.
        IgnoreFlag.Checked = DesignerAreasFields_Renamed.IgnoreFlag = "Y"
        BreakLine.Checked = DesignerAreasFields_Renamed.BreakLine = "Y"
        RepeatParent.Checked = DesignerAreasFields_Renamed.RepeatParent = "Y"
        OnlyOneOcc.Checked = DesignerAreasFields_Renamed.OnlyOneOcc <> 0
        StyleCombo.SelectedIndex = Math.Max(0, StyleCombo.FindStringExact(DesignerAreasFields_Renamed.StyleName.Trim))
        ' RecordReadOne does not read the position, so the name the grid shows selects it.
        XmlPositionCombo.SelectedIndex = Math.Max(0, XmlPositionCombo.FindStringExact(item.SubItems(12).Text.Trim))
        FormatCombo.SelectedIndex = 0
        For Each format As OutputFormatFieldClass In FormatCombo.Items
            If format.ValueMember = DesignerAreasFields_Renamed.OutputFormat.ValueMember.Trim Then
                FormatCombo.SelectedItem = format
            End If
        Next
        panel2.Enabled = True
    End Sub

    Private Sub BO_SAVE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If AreaFieldGrid.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        Dim item As ListViewItem = AreaFieldGrid.SelectedItems(0)
        ' RecordUpdateOne writes buffered row 1, so the row is read first and then changed.
        DesignerAreasFields_Renamed.RecordReadOne(DSGValue, DSGOutValue, CInt(item.Text), CInt(item.SubItems(2).Text))
        DesignerAreasFields_Renamed.AreasFieldIndex = 1
        DesignerAreasFields_Renamed.SequenceN = CInt(Val(Sequence.Text))
        DesignerAreasFields_Renamed.ColumnNum = CInt(Val(ColumnNum.Text))
        DesignerAreasFields_Renamed.NBreaklines = CInt(Val(BlankLines.Text))
        DesignerAreasFields_Renamed.IgnoreFlag = If(IgnoreFlag.Checked, "Y", " ")
        DesignerAreasFields_Renamed.BreakLine = If(BreakLine.Checked, "Y", " ")
        DesignerAreasFields_Renamed.RepeatParent = If(RepeatParent.Checked, "Y", " ")
        DesignerAreasFields_Renamed.OnlyOneOcc = If(OnlyOneOcc.Checked, 1, 0)
        DesignerAreasFields_Renamed.StyleName = StyleCombo.Text
        DesignerAreasFields_Renamed.XMLStructureID = CInt(XmlPositionCombo.SelectedValue)
        DesignerAreasFields_Renamed.OutputFormat.ValueMember = If(CStr(FormatCombo.SelectedValue), "")
        DesignerAreasFields_Renamed.RecordUpdateOne(DSGValue, DSGOutValue, CInt(item.Text), CInt(item.SubItems(2).Text))

        LoadGrid()
    End Sub

    Private Sub BO_ADD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' After the area is picked, FrmAreaGridSelection opens the field picker of that area,
        ' which adds to and removes from DSGOutValue.
        Using frm As FrmAreaGridSelection = New FrmAreaGridSelection()
            frm.ShowDialog(Me)
        End Using
        LoadGrid()
    End Sub

    Private Sub BO_ADDALLFIELD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' With StatusOPR "ALLFIELD" the area picker only sets ARValue; closing it without a pick
        ' leaves ARValue 0.
        ARValue = 0
        StatusOPR = "ALLFIELD"
        Using frm As FrmAreaGridSelection = New FrmAreaGridSelection()
            frm.ShowDialog(Me)
        End Using
        StatusOPR = ""

        If ARValue > 0 Then
            ' RecordInsert skips fields already in the output design. A sequence of 0 is stored
            ' as the field id.
            Dim newField As New CLS.DesignerAreasFields
            newField.AreasFieldIndex = 1
            newField.AreasFieldCount = 1
            newField.SourceDesignID = DSGValue
            newField.TargetDesignID = DSGOutValue
            newField.AreaNumber = ARValue
            newField.IgnoreFlag = " "
            newField.BreakLine = " "
            IdentifyFields_Renamed.RecordReadForArea(DSGValue, ARValue)
            IdentifyFields_Renamed.FieldIdIndex = 1
            Do While IdentifyFields_Renamed.RowsTotal >= IdentifyFields_Renamed.FieldIdIndex
                newField.FieldId = IdentifyFields_Renamed.FieldId
                newField.SequenceN = 0
                newField.RecordInsert()
                IdentifyFields_Renamed.FieldIdIndex += 1
            Loop
        End If
        LoadGrid()
    End Sub

    Private Sub BO_DEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If AreaFieldGrid.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        Dim item As ListViewItem = AreaFieldGrid.SelectedItems(0)
        If MainForm.Messages.Confirmation(Me, MainForm.RegionalSettings.StringOutput(2, 13, "", "")) Then
            DesignerAreasFields_Renamed.RecordDeleteOne(DSGValue, DSGOutValue, CInt(item.Text), CInt(item.SubItems(2).Text))
        End If
        LoadGrid()
    End Sub

    ''' <summary>
    ''' Removes every field of the selected row's area from this output design.
    ''' </summary>
    Private Sub BO_DELAREA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If AreaFieldGrid.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        Dim item As ListViewItem = AreaFieldGrid.SelectedItems(0)
        If MainForm.Messages.Confirmation(Me, MainForm.RegionalSettings.StringOutput(2, 13, "", "")) Then
            DesignerAreasFields_Renamed.RecordDeleteFromOutDesignArea(DSGValue, DSGOutValue, CInt(item.Text))
        End If
        LoadGrid()
    End Sub

End Class
End Namespace
