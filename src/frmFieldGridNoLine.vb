' Lists the identify fields of the current design area and lets the user link them to, or unlink
' them from, the target design. IdentifyFields supplies the grid rows, and DesignerAreasFields
' holds the links keyed by source design, target design, area and field id. Each button handler
' fills the DesignerAreasFields properties, calls RecordInsert or RecordDeleteOne, and then
' rebuilds the grid through LoadGrid. The form reads the design and area context from DSGValue,
' DSGOutValue and ARValue, which it does not assign, and it writes FIValue and FieldDefault for
' other code to read.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports PC_Designer.CLS
Imports PC_Designer.GUI
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Public Class FrmFieldGridNoLine
    Private IdentifyFields As New IdentifyFields()
    Private DesignerAreasFields As New DesignerAreasFields()
    ''' <summary>
    ''' Assigned once in the constructor and used for confirmation and error dialogs and for
    ''' localized captions.
    ''' </summary>
    Private ReadOnly MainForm As MainForm

    Public Sub New()
        InitializeComponent()
        ' This runs after InitializeComponent, so the controls already exist before any handler
        ' can use MainForm.
        MainForm = GlobalVar.GetGlobalVar().MainFormDisplay
    End Sub

    ''' <summary>
    ''' Removes the link for the focused row only after the user confirms, then redraws the grid so
    ''' the row loses its red marking.
    ''' </summary>
    Private Sub BO_SUPRESS_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BO_SUPRESS.Click
        If FieldGrid.FocusedItem Is Nothing Then
            Exit Sub
        End If

        If MainForm.Messages.Confirmation(MainForm, "Supress Field from Design ? ") Then
            ' Column 0 holds the field id as text, so Val turns "12" into 12; text that is not a
            ' number yields 0.
            FIValue = Val(FieldGrid.FocusedItem.Text)
            DesignerAreasFields.RecordDeleteOne(DSGValue, DSGOutValue, ARValue, FIValue)
            ' FIValue is cleared after the delete so that a stale id is not left behind for other
            ' readers.
            FIValue = 0
            LoadGrid()
        End If
    End Sub

    ''' <summary>
    ''' Links the focused field to the target design, and refuses with a localized error message if
    ''' that link already exists.
    ''' </summary>
    Private Sub BO_ADDFIELD_Click(ByVal Sender As Object, ByVal e As EventArgs) Handles BO_ADDFIELD.Click
        If FieldGrid.FocusedItem Is Nothing Then
            Exit Sub
        End If
        FIValue = Val(FieldGrid.FocusedItem.Text)

        If DesignerAreasFields.RecordExist(DSGValue, DSGOutValue, ARValue, FIValue) Then
            MainForm.Messages.Error_Renamed(MainForm, MainForm.RegionalSettings.StringOutput(2, 22, "", ""))
        Else
            ' Index and count are set to 1 so that RecordInsert writes a single entry, which is
            ' the same setup every insert on this form uses.
            DesignerAreasFields.AreasFieldIndex = 1
            DesignerAreasFields.AreasFieldCount = 1
            DesignerAreasFields.SourceDesignID = DSGValue
            DesignerAreasFields.TargetDesignID = DSGOutValue
            DesignerAreasFields.AreaNumber = ARValue
            DesignerAreasFields.FieldId = Val(FieldGrid.FocusedItem.Text)
            ' Flags are blank and the column and single-occurrence values are zero, so a new link
            ' starts with neutral options.
            DesignerAreasFields.IgnoreFlag = " "
            DesignerAreasFields.BreakLine = " "
            DesignerAreasFields.ColumnNum = 0
            DesignerAreasFields.OnlyOneOcc = 0
            DesignerAreasFields.RecordInsert()
            LoadGrid()
        End If
    End Sub
 
    ''' <summary>
    ''' Creates a placeholder field with id 0 in both tables, so the area gets a field that has no
    ''' position in the source. This handler does not need a focused row.
    ''' </summary>
    Private Sub BO_DEFAULTFIELD_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BO_DEFAULTFIELD.Click
        'Create Field with Default value
        DesignerAreasFields.AreasFieldIndex = 1
        DesignerAreasFields.AreasFieldCount = 1
        DesignerAreasFields.SourceDesignID = DSGValue
        DesignerAreasFields.TargetDesignID = DSGOutValue
        DesignerAreasFields.AreaNumber = ARValue
        DesignerAreasFields.FieldId = 0
        DesignerAreasFields.IgnoreFlag = " "
        DesignerAreasFields.BreakLine = " "
        DesignerAreasFields.ColumnNum = 0
        DesignerAreasFields.OnlyOneOcc = 0
        DesignerAreasFields.RecordInsert()

        'ADD INFORMATION IN THE IDENTIFY FIELD TABLE
        IdentifyFields.FieldIdCount = 1
        IdentifyFields.FieldIdIndex = 1
        IdentifyFields.DesignId = DSGValue
        IdentifyFields.AreaNumber = ARValue
        IdentifyFields.FieldId = 0
        IdentifyFields.FieldName = "Default Field"
        IdentifyFields.Line = 0
        IdentifyFields.PosStart = 0
        IdentifyFields.PosEnd = 0
        IdentifyFields.Length = 0
        IdentifyFields.TypeField = " "
        IdentifyFields.FormatField = " "
        IdentifyFields.RecordInsert()

        ' Other code can read FieldDefault to tell that a default field was created while the form
        ' was open; the Load handler resets it to an empty string.
        FieldDefault = "Default Field"
        'Refresh Grid
        LoadGrid()
    End Sub
    ''' <summary>
    ''' Links every identify field of the area to the target design. The focused row only has to
    ''' exist for the action to run; its id is replaced by each field in the loop.
    ''' </summary>
    Private Sub BO_ADDALLFIELDS_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BO_ADDALLFIELDS.Click
        If FieldGrid.FocusedItem Is Nothing Then
            Exit Sub
        End If


        DesignerAreasFields.AreasFieldIndex = 1
        DesignerAreasFields.AreasFieldCount = 1
        DesignerAreasFields.SourceDesignID = DSGValue
        DesignerAreasFields.TargetDesignID = DSGOutValue
        DesignerAreasFields.AreaNumber = ARValue
        DesignerAreasFields.FieldId = Val(FieldGrid.FocusedItem.Text)
        DesignerAreasFields.IgnoreFlag = " "
        DesignerAreasFields.BreakLine = " "
        DesignerAreasFields.ColumnNum = 0
        DesignerAreasFields.OnlyOneOcc = 0
        ' Loads all fields of the area. The loop then moves FieldIdIndex from 1 to FieldIdCount,
        ' and FieldId follows the current index. With a count of 0 the loop body never runs.
        IdentifyFields.RecordReadForArea(DSGValue, ARValue)
        IdentifyFields.FieldIdIndex = 1
        While IdentifyFields.FieldIdIndex <= IdentifyFields.FieldIdCount
            DesignerAreasFields.FieldId = IdentifyFields.FieldId
            ' RecordInsert turns a zero sequence into the field id, so each field starts from zero.
            DesignerAreasFields.SequenceN = 0
            DesignerAreasFields.RecordInsert()
            IdentifyFields.FieldIdIndex += 1
        End While
        LoadGrid()
    End Sub

    ''' <summary>
    ''' Shows the area number, clears FieldDefault, localizes every caption and then fills the grid.
    ''' </summary>
    Private Sub FrmFieldGridNoLine_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        AreaNumber.Text = ARValue.ToString()
        FieldDefault = ""

        ' StringOutput(1, 0, section, key) looks up display text by section and key for the user's
        ' regional settings.
        Text = MainForm.RegionalSettings.StringOutput(1, 0, "FrmFieldGrid", "FormTitle")
        BO_ADDALLFIELDS.Text = MainForm.RegionalSettings.StringOutput(1, 0, "BO_ADDALLFIELD", "BO_ADDALLFIELD")
        BO_ADDFIELD.Text = MainForm.RegionalSettings.StringOutput(1, 0, "BO_ADD", "BO_ADD")
        BO_SUPRESS.Text = MainForm.RegionalSettings.StringOutput(1, 0, "BO_DEL", "BO_DEL")
        BO_DEFAULTFIELD.Text = MainForm.RegionalSettings.StringOutput(1, 0, "DefField", "DefField")
        Label1.Text = MainForm.RegionalSettings.StringOutput(1, 0, "FrmArea", "Label1")
        FieldGrid.Columns(1).Text = MainForm.RegionalSettings.StringOutput(1, 0, "FieldSeq", "FieldSeq")
        FieldGrid.Columns(2).Text = MainForm.RegionalSettings.StringOutput(1, 0, "FieldName", "FieldName")
        FieldGrid.Columns(3).Text = MainForm.RegionalSettings.StringOutput(1, 0, "Line", "Line")
        FieldGrid.Columns(4).Text = MainForm.RegionalSettings.StringOutput(1, 0, "Start", "Start")
        FieldGrid.Columns(5).Text = MainForm.RegionalSettings.StringOutput(1, 0, "End", "End")
        FieldGrid.Columns(6).Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmField", "Label5")
        FieldGrid.Columns(7).Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmField", "Label6")
        FieldGrid.Columns(8).Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmField", "Label7")
        ' Column 0 carries the field id that the button handlers read through Val, and a width of
        ' 0 hides it from the user.
        FieldGrid.Columns(0).Width = 0
        ' Twips are converted to pixels for the screen resolution, and Fix truncates the result.
        ' At 96 DPI there are 15 twips per pixel, so 1000 twips becomes 66 pixels and 2440 twips
        ' becomes 162 pixels.
        FieldGrid.Columns(1).Width = CInt(Fix(VB6.TwipsToPixelsX(1000)))
        FieldGrid.Columns(2).Width = CInt(Fix(VB6.TwipsToPixelsX(2440)))
        FieldGrid.Columns(3).Width = CInt(Fix(VB6.TwipsToPixelsX(1000)))
        FieldGrid.Columns(4).Width = CInt(Fix(VB6.TwipsToPixelsX(1000)))
        FieldGrid.Columns(5).Width = CInt(Fix(VB6.TwipsToPixelsX(1000)))
        FieldGrid.Columns(6).Width = CInt(Fix(VB6.TwipsToPixelsX(1000)))
        FieldGrid.Columns(7).Width = CInt(Fix(VB6.TwipsToPixelsX(1000)))
        FieldGrid.Columns(8).Width = CInt(Fix(VB6.TwipsToPixelsX(1100)))

        LoadGrid()
    End Sub

    Private Sub FieldGrid_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles FieldGrid.MouseClick
    End Sub

    ''' <summary>
    ''' Double-clicking a row acts like the Add button. Passing Nothing for e is fine because that
    ''' handler never reads e.
    ''' </summary>
    Private Sub FieldGrid_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles FieldGrid.DoubleClick
        BO_ADDFIELD_Click(BO_ADDFIELD, Nothing)
    End Sub

    ''' <summary>
    ''' Rebuilds the grid with one row per identify field in the area. Each row shows position data
    ''' from IdentifyFields and the sequence number from that field's DesignerAreasFields record.
    ''' </summary>
    Private Sub LoadGrid()
        Dim li As ListViewItem
        FieldGrid.Items.Clear()

        IdentifyFields.RecordReadForArea(DSGValue, ARValue)
        IdentifyFields.FieldIdIndex = 1
        While IdentifyFields.FieldIdCount >= IdentifyFields.FieldIdIndex
            li = FieldGrid.Items.Add(IdentifyFields.FieldId.ToString())

            ' This reloads DesignerAreasFields for the current field id so that SequenceN belongs
            ' to this row, and index 1 selects the first loaded entry.
            DesignerAreasFields.RecordReadOne(DSGValue, DSGOutValue, ARValue, IdentifyFields.FieldId)
            DesignerAreasFields.AreasFieldIndex = 1
            ' Items.Add leaves SubItems.Count at 1. Adding eight placeholders raises it to 9, so
            ' indexes 1 through 8 exist for the assignments below.
            For nn = 0 To 7
                li.SubItems.Add(nn.ToString())
            Next
            If li.SubItems.Count > 1 Then
                ' A zero sequence number, line, start, end or length is shown as a blank rather
                ' than as "0".
                li.SubItems(1).Text = If(DesignerAreasFields.SequenceN > 0, DesignerAreasFields.SequenceN.ToString(), " ")
            Else
                li.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, If(DesignerAreasFields.SequenceN > 0, DesignerAreasFields.SequenceN.ToString(), " ")))
            End If
            If li.SubItems.Count > 2 Then
                li.SubItems(2).Text = IdentifyFields.FieldName
            Else
                li.SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, IdentifyFields.FieldName))
            End If
            If li.SubItems.Count > 3 Then
                li.SubItems(3).Text = If(IdentifyFields.Line > 0, IdentifyFields.Line.ToString(), " ")
            Else
                li.SubItems.Insert(3, New ListViewItem.ListViewSubItem(Nothing, If(IdentifyFields.Line > 0, IdentifyFields.Line.ToString(), " ")))
            End If

            If li.SubItems.Count > 4 Then
                li.SubItems(4).Text = If(IdentifyFields.PosStart > 0, IdentifyFields.PosStart.ToString(), " ")
            Else
                li.SubItems.Insert(4, New ListViewItem.ListViewSubItem(Nothing, If(IdentifyFields.PosStart > 0, IdentifyFields.PosStart.ToString(), " ")))
            End If

            If li.SubItems.Count > 5 Then
                li.SubItems(5).Text = If(IdentifyFields.PosEnd > 0, IdentifyFields.PosEnd.ToString(), " ")
            Else
                li.SubItems.Insert(5, New ListViewItem.ListViewSubItem(Nothing, If(IdentifyFields.PosEnd > 0, IdentifyFields.PosEnd.ToString(), " ")))
            End If

            If li.SubItems.Count > 6 Then
                li.SubItems(6).Text = If(IdentifyFields.Length > 0, IdentifyFields.Length.ToString(), " ")
            Else
                li.SubItems.Insert(6, New ListViewItem.ListViewSubItem(Nothing, If(IdentifyFields.Length > 0, IdentifyFields.Length.ToString(), " ")))
            End If

            If li.SubItems.Count > 7 Then
                li.SubItems(7).Text = IdentifyFields.TypeField
            Else
                li.SubItems.Insert(7, New ListViewItem.ListViewSubItem(Nothing, IdentifyFields.TypeField))
            End If

            If li.SubItems.Count > 8 Then
                li.SubItems(8).Text = IdentifyFields.FormatField
            Else
                li.SubItems.Insert(8, New ListViewItem.ListViewSubItem(Nothing, IdentifyFields.FormatField))
            End If
            ' Rows whose field is already linked to the target design are drawn in red. RGB builds
            ' an OLE color value and FromOle turns it back into a Color, so every cell of the row
            ' is colored red.
            If DesignerAreasFields.RecordExist(DSGValue, DSGOutValue, ARValue, IdentifyFields.FieldId) Then
                li.ForeColor = ColorTranslator.FromOle(RGB(255, 0, 0))
                li.SubItems(1).ForeColor = ColorTranslator.FromOle(RGB(255, 0, 0))
                li.SubItems(2).ForeColor = ColorTranslator.FromOle(RGB(255, 0, 0))
                li.SubItems(3).ForeColor = ColorTranslator.FromOle(RGB(255, 0, 0))
                li.SubItems(4).ForeColor = ColorTranslator.FromOle(RGB(255, 0, 0))
                li.SubItems(5).ForeColor = ColorTranslator.FromOle(RGB(255, 0, 0))
                li.SubItems(6).ForeColor = ColorTranslator.FromOle(RGB(255, 0, 0))
                li.SubItems(7).ForeColor = ColorTranslator.FromOle(RGB(255, 0, 0))
                li.SubItems(8).ForeColor = ColorTranslator.FromOle(RGB(255, 0, 0))
            End If

            ' Advancing the index moves the FieldId, FieldName and position properties to the next
            ' field loaded by RecordReadForArea.
            IdentifyFields.FieldIdIndex += 1
        End While
    End Sub

End Class
