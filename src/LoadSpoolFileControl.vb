' Loads the fixed-column spool file I4ISOP from the temporary folder into a list view and a bound
' data grid, keeping one DataSpool record per file line for writing back. The grid's context menu
' marks runs of rows with an area number and area line, and UpdateTab, DeleteTab and RenumberTab
' copy those marks into DataSpool. The ruler grid shows the selected line one character per
' column, with its fields coloured and mapped through TabRuler. Shared values such as DSGValue,
' ARValue, CurrPage and LineContent are set before each dialog opens, and several are read again
' after it closes. Saving writes DataSpool back in fixed widths, then reloads.
Imports Infragistics.Win.UltraWinToolbars
Imports Microsoft.VisualBasic.Compatibility
Imports PC_Designer.CLS

Partial Public Class LoadSpoolFileControl
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Taken from the global holder when the control is built. Localized texts, messages,
    ''' parameters such as TempFolder, the main window's design combo and its toolbar tools are
    ''' reached through it, so it must be set before Load runs.
    ''' </summary>
    Private ReadOnly MainForm As GUI.MainForm

    ''' <summary>
    ''' InitializeComponent runs first so every designer control exists before Load. MainForm is
    ''' fixed here and is never replaced, as the field is ReadOnly.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        MainForm = GlobalVar.GetGlobalVar.MainFormDisplay
    End Sub

#Region "Public Method"

    ''' <summary>
    ''' These four wrappers let outside code run the same steps as clicking the control's buttons.
    ''' The handlers use neither sender nor e, so Nothing is passed.
    ''' </summary>
    Public Sub LoadDesignClicked()
        Me.BO_LOAD_Click(Nothing, Nothing)
    End Sub

    Public Sub SaveClicked()
        Me.BO_SAVE_Click(Nothing, Nothing)
    End Sub

    Public Sub PropertiesClicked()
        Me.BO_PROP_Click(Nothing, Nothing)
    End Sub

    Public Sub DesignClicked()
        Me.BO_DESIGN_Click(Nothing, Nothing)
    End Sub

#End Region

    ''' <summary>
    ''' Holds one spool file line as text. The load stores each column as the text of its Val, so
    ''' '000012' is kept as '12'. SOPLIN, the report text, is the exception and stays as read.
    ''' SaveSpoolFile writes the fields back padded to 6, 3, 8, 4, 4, 6, 3 and 225 characters, in
    ''' the order SOPAGN, SOPLNN, SOFLNN, SOGOTL, SOSKIP, SORAREA, SOALIN, SOPLIN.
    ''' </summary>
    Public Class SpoolType
        Public SOALIN As String
        Public SOFLNN As String
        Public SOGOTL As String
        Public SOPAGN As String
        Public SOPLIN As String
        Public SOPLNN As String
        Public SORAREA As String
        Public SOSKIP As String
    End Class 'SpoolType

    Private areaDefObj As AreaDef
    ''' <summary>
    ''' Holds the records SaveSpoolFile writes. The load resizes it once per kept line to one
    ''' element more than the lines read so far, so the p-th line sits at index p - 1 and the array
    ''' ends with one extra element. The grid is bound to a separate list, so grid operations change
    ''' this array through UpdateTab, DeleteTab and RenumberTab.
    ''' </summary>
    Private DataSpool() As SpoolType
    Private Design_Renamed As Design
    Private DesignerAreasFields_Renamed As DesignerAreasFields
    Private Files_Renamed As Files
    ''' <summary>
    ''' A class-level counter shared by InitializeForm, LoadSpoolFile_Renamed, DeleteTab, UpdateTab,
    ''' SaveSpoolFile and OPCEDITFR_Click. None of these may be called from inside another's loop
    ''' over i, or the outer loop's position would be overwritten. The relabel loops that call
    ''' UpdateTab count with their own z.
    ''' </summary>
    Private i As Integer
    Private Identify_Renamed As Identify
    Private identifyFieldsObj As IdentifyFields
    Private IdentifyParent_Renamed As IdentifyParent
    Public LINEA As String
    Private OutputDesign_Renamed As OutputDesign
    Private Record As ADODB.Recordset
    Private RulerTitle As String
    Private SinColSel As Boolean
    ' True while LoadComboDesign refills the design list, which chooses no design by itself.
    Private FillingDesigns As Boolean
    ''' <summary>
    ''' Maps each zero-based ruler column to the FieldId of the field painted there, or Nothing. It
    ''' is recreated with MaxColValue + 1 empty slots after each load and refilled by
    ''' SetFieldsDescription. The ruler menus read it to find the field under the selected cell.
    ''' </summary>
    Private TabRuler() As Object
    Private ValidateString As StringManipulation

    ''' <summary>
    ''' Sets the captions of the control, its menus and both grids through
    ''' RegionalSettings.StringOutput. SetGrid(1) runs first and needs SpoolGrid to have at least
    ''' nine columns, since it writes columns 1 to 8. The header lines further down then set columns
    ''' 0, 1, 5, 6 and 7 again.
    ''' </summary>
    Public Sub InitForm()
        SetGrid(1)
        Label6.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "Label6")
        Me.Text = MainForm.RegionalSettings.StringOutput(1, 0, "MainMenu", "ITM00011")
        BO_LOAD.Text = MainForm.RegionalSettings.StringOutput(1, 0, "BO_LOAD", "BO_LOAD")
        BO_SAVE.Text = MainForm.RegionalSettings.StringOutput(1, 0, "BO_SAVE", "BO_SAVE")
        BO_PROP.Text = MainForm.RegionalSettings.StringOutput(1, 0, "BO_PROP", "BO_PROP")
        BO_DESIGN.Text = MainForm.RegionalSettings.StringOutput(1, 0, "BO_DESIGN", "BO_DESIGN")
        BoExit.Text = MainForm.RegionalSettings.StringOutput(2, 1, "", "")
        OPCNEWA.Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmCheckRuler", "OPCNEWA")
        OPCEDITA.Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmCheckRuler", "OPCEDITA")
        OPCDELA.Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmCheckRuler", "OPCDELA")
        OPCINSA.Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmCheckRuler", "OPCINSA")
        OPCCLEA.Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmCheckRuler", "OPCCLEA")
        OPCNEWF.Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmCheckRuler", "OPCNEWF")
        OPCEDITF.Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmCheckRuler", "OPCEDITF")
        OPCDELF.Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmCheckRuler", "OPCDELF")
        OPCPARENT.Text = MainForm.RegionalSettings.StringOutput(1, 0, "AreaRel", "AreaRel")
        btnAutoGenerateFields.Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmCheckRuler", "AutoGenerateFields")
        Me.Check1.Text = MainForm.RegionalSettings.StringOutput(1, 0, "DetailFiledI", "DetailFiledI")
        OPCNEWF.Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmCheckRuler", "OPCNEWF")
        OPCNEWFR.Text = OPCNEWF.Text
        ' These four lines replace two captions set above: OPCDELF ends with the OPCEDITF text and
        ' OPCEDITF with the OPCDELF text. The ruler items copy them afterwards, so OPCEDITFR gets
        ' the OPCEDITF key's text and OPCDELFR gets the OPCDELF key's text.
        OPCDELF.Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmCheckRuler", "OPCEDITF")
        OPCEDITFR.Text = OPCDELF.Text
        OPCEDITF.Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmCheckRuler", "OPCDELF")
        OPCDELFR.Text = OPCEDITF.Text

        label1.Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmField", "Label6")
        Label7.Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmField", "Label7")
        Label8.Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmField", "Label8")
        chkAutoSave.Text = MainForm.RegionalSettings.StringOutput(1, 0, "chkAutoSave", "chkAutoSave")
        Label4.Text = MainForm.RegionalSettings.StringOutput(1, 0, "PosEnd", "PosEnd")
        Me.BO_SAVE.Text = MainForm.RegionalSettings.StringOutput(1, 0, "BO_SAVE", "BO_SAVE")
        SpoolGrid.Columns(0).Text = MainForm.RegionalSettings.StringOutput(1, 0, "Pag", "Pag")
        SpoolGrid.Columns(1).Text = MainForm.RegionalSettings.StringOutput(1, 0, "Line", "Line")
        SpoolGrid.Columns(5).Text = MainForm.RegionalSettings.StringOutput(1, 0, "Area", "Area")
        SpoolGrid.Columns(6).Text = MainForm.RegionalSettings.StringOutput(1, 0, "Line", "Line")
        SpoolGrid.Columns(7).Text = MainForm.RegionalSettings.StringOutput(1, 0, "Report", "Report")


        ' dataGridView1's columns come from binding DataList in LoadSpoolFile_Renamed, so before
        ' the first load there can be none, and the guard keeps this from indexing an empty column
        ' collection. The indexes assume page, page line, area, area line and report text in that
        ' order.
        If (Me.dataGridView1.Columns.Count > 0) Then
            dataGridView1.Columns(0).HeaderText = MainForm.RegionalSettings.StringOutput(1, 0, "Pag", "Pag")
            dataGridView1.Columns(1).HeaderText = MainForm.RegionalSettings.StringOutput(1, 0, "Line", "Line")
            dataGridView1.Columns(2).HeaderText = MainForm.RegionalSettings.StringOutput(1, 0, "Area", "Area")
            dataGridView1.Columns(3).HeaderText = MainForm.RegionalSettings.StringOutput(1, 0, "Line", "Line")
            dataGridView1.Columns(4).HeaderText = MainForm.RegionalSettings.StringOutput(1, 0, "Report", "Report")
        End If

        Me.lblField.Text = MainForm.RegionalSettings.StringOutput(1, 0, "FieldName", "FieldName")
        Me.lblArea.Text = MainForm.RegionalSettings.StringOutput(1, 0, "Area", "Area")
        RulerTitle = ""
        ' Processes queued window messages so the new captions are painted before the caller goes
        ' on.
        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Prepares the control before any file is read: captions, RulerTitle, hidden controls,
    ''' disabled buttons and the design list. RulerTitle gets one ' |' for each of MaxColValue
    ''' columns, and MaxColValue still holds its value from earlier use at this point. A value of 3
    ''' gives ' | | |', and 0 leaves RulerTitle empty.
    ''' </summary>
    Public Sub InitializeForm()
        InitForm()

        i = 0
        Do While i <= MaxColValue - 1
            RulerTitle &= " |"
            i += 1
        Loop
        ControlVisible(False)
        ' Load and Design stay off until a design is chosen. LoadComboDesign turns them on when it
        ' re-selects one.
        Me.BO_LOAD.Enabled = False
        Me.BO_SAVE.Enabled = False
        ' Properties stays enabled: with no design chosen, FrmDesignOnly creates a new one.
        Me.BO_DESIGN.Enabled = False

        LoadComboDesign()

        ' A DSGValue above 0 means a design was current before the control opened. Otherwise
        ' SpoolGrid takes no input until a load enables it.
        If DSGValue > 0 Then
            Me.SpoolGrid.Enabled = True
        Else
            Me.SpoolGrid.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Both branches are the same, so an x of 1 or 2 sets the SpoolGrid headers and widths, and any
    ''' other value does nothing. Columns 3 to 5 get width 0 and are hidden. Widths are given in
    ''' twips and converted for the screen. At 96 dpi, 15 twips make a pixel, so 799.93 becomes 53
    ''' pixels after Fix and 29300.03 becomes 1953.
    ''' </summary>
    Private Sub SetGrid(ByVal x As Integer)

        If x <> 1 Then
        Else
            SpoolGrid.Columns(1).Text = MainForm.RegionalSettings.StringOutput(1, 0, "Pag", "Pag")
            SpoolGrid.Columns(2).Text = MainForm.RegionalSettings.StringOutput(1, 0, "Line", "Line")
            SpoolGrid.Columns(6).Text = MainForm.RegionalSettings.StringOutput(1, 0, "Area", "Area")
            SpoolGrid.Columns(7).Text = MainForm.RegionalSettings.StringOutput(1, 0, "Line", "Line")
            SpoolGrid.Columns(8).Text = MainForm.RegionalSettings.StringOutput(1, 0, "Report", "Report")

            Me.SpoolGrid.Columns(1).Width = CInt(Fix(VB6.TwipsToPixelsX(799.93)))
            Me.SpoolGrid.Columns(2).Width = CInt(Fix(VB6.TwipsToPixelsX(899.71)))

            Me.SpoolGrid.Columns(3).Width = 0
            Me.SpoolGrid.Columns(4).Width = 0
            Me.SpoolGrid.Columns(5).Width = 0

            Me.SpoolGrid.Columns(6).Width = CInt(Fix(VB6.TwipsToPixelsX(1200.75)))
            Me.SpoolGrid.Columns(7).Width = CInt(Fix(VB6.TwipsToPixelsX(899.71)))
            Me.SpoolGrid.Columns(8).Width = CInt(Fix(VB6.TwipsToPixelsX(29300.03)))
        End If

        If x <> 2 Then
        Else
            SpoolGrid.Columns(1).Text = MainForm.RegionalSettings.StringOutput(1, 0, "Pag", "Pag")
            SpoolGrid.Columns(2).Text = MainForm.RegionalSettings.StringOutput(1, 0, "Line", "Line")
            SpoolGrid.Columns(6).Text = MainForm.RegionalSettings.StringOutput(1, 0, "Area", "Area")
            SpoolGrid.Columns(7).Text = MainForm.RegionalSettings.StringOutput(1, 0, "Line", "Line")
            SpoolGrid.Columns(8).Text = MainForm.RegionalSettings.StringOutput(1, 0, "Report", "Report")
            Me.SpoolGrid.Columns(1).Width = CInt(Fix(VB6.TwipsToPixelsX(799.93)))
            Me.SpoolGrid.Columns(2).Width = CInt(Fix(VB6.TwipsToPixelsX(899.71)))
            Me.SpoolGrid.Columns(3).Width = 0
            Me.SpoolGrid.Columns(4).Width = 0
            Me.SpoolGrid.Columns(5).Width = 0
            Me.SpoolGrid.Columns(6).Width = CInt(Fix(VB6.TwipsToPixelsX(1200.75)))
            Me.SpoolGrid.Columns(7).Width = CInt(Fix(VB6.TwipsToPixelsX(899.71)))
            Me.SpoolGrid.Columns(8).Width = CInt(Fix(VB6.TwipsToPixelsX(29300.03)))
        End If
    End Sub

    ''' <summary>
    ''' Applies the same widths as SetGrid, without the headers. It has no Handles clause; Load
    ''' calls it once after hiding the lower panel.
    ''' </summary>
    Private Sub LoadSpoolFile_Activated(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.SpoolGrid.Columns(1).Width = CInt(Fix(VB6.TwipsToPixelsX(799.93)))
        Me.SpoolGrid.Columns(2).Width = CInt(Fix(VB6.TwipsToPixelsX(899.71)))
        Me.SpoolGrid.Columns(3).Width = 0
        Me.SpoolGrid.Columns(4).Width = 0
        Me.SpoolGrid.Columns(5).Width = 0
        Me.SpoolGrid.Columns(6).Width = CInt(Fix(VB6.TwipsToPixelsX(1200.75)))
        Me.SpoolGrid.Columns(7).Width = CInt(Fix(VB6.TwipsToPixelsX(899.71)))
        Me.SpoolGrid.Columns(8).Width = CInt(Fix(VB6.TwipsToPixelsX(29300.03)))
    End Sub

    ''' <summary>
    ''' Shows or hides the field editing panel under the ruler, setting groupBox2 to 140 pixels high
    ''' with the panel or 50 without it. Ruler column autosizing is turned off first, so the
    ''' 27-pixel widths set by SetFieldsDescription are kept.
    ''' </summary>
    Private Sub AdjustLowerPanel(ByVal visible As Boolean)
        Ruler.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        Me.panel2.Visible = visible
        Me.lblField.Visible = visible
        Me.lblArea.Visible = visible
        Me.txtField.Visible = visible
        Me.Label4.Visible = visible
        PosEnd.Visible = visible
        Me.txtArea.Visible = visible
        Me.label1.Visible = visible
        Me.Label7.Visible = visible
        Me.Label8.Visible = visible
        Me.CmbType.Visible = visible
        Me.btnSave.Visible = visible

        Me.CmdFormatField.Visible = visible
        Me.NumFraction.Visible = visible
        Me.chkAutoSave.Visible = visible
        If visible Then
            groupBox2.Size = New Size(groupBox2.Width, 140)
        Else
            groupBox2.Size = New Size(groupBox2.Width, 50)
        End If
    End Sub

    ''' <summary>
    ''' Turning Check1 on shows the field panel and redraws the ruler; turning it off only hides the
    ''' panel. btnSave and the auto-generate handler toggle it off and on to force a redraw.
    ''' </summary>
    Private Sub Check1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check1.CheckedChanged
        RefreshBottomGrid()
    End Sub

    ''' <summary>
    ''' Reads the page, page line and area of the selected grid row into CurrPage, CurrLine and
    ''' ARValue; with several rows selected, the last one enumerated wins. With no selection it
    ''' returns before touching the panel, so Check1 then changes nothing until a row is chosen.
    ''' </summary>
    Private Sub RefreshBottomGrid()
        Dim foundData As Boolean = False
        For Each row As DataGridViewRow In dataGridView1.SelectedRows
            CurrPage = ConvertToInt32(row.Cells(0).Value)
            CurrLine = ConvertToInt32(row.Cells(1).Value)
            ARValue = ConvertToInt32(row.Cells(2).Value)
            foundData = True
        Next
        If Not foundData Then Exit Sub

        AdjustLowerPanel(Check1.Checked)
        If Check1.Checked Then
            SetFieldsDescription()
        End If
    End Sub

    ''' <summary>
    ''' Turns a cell value into an Integer, giving 0 for anything Convert.ToInt32 rejects. That
    ''' covers the single space written into cleared area cells, '12.5', and a number beyond Int32,
    ''' while Nothing also gives 0. Callers rely on this to read a blank area or area line as none.
    ''' </summary>
    Private Function ConvertToInt32(ByVal s As String) As Int32
        Dim result As Int32 = 0
        Try
            result = Convert.ToInt32(s)
        Catch
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Redraws the ruler for the selected grid row. It shows the area name, copies the row's report
    ''' text into the ruler one character per column, resets colours and TabRuler, then paints every
    ''' field of the area that lies on the row's area line. It empties the ruler instead when no row
    ''' is selected, the area has no fields, or the report text is blank.
    ''' </summary>
    Public Sub SetFieldsDescription()
        ' areaDefObj is created in Load. A read with ARValue 0 still runs, but the name is shown
        ' only for a real area.
        areaDefObj.RecordReadOneRecord(DSGValue, ARValue)

        Dim i As Integer

        If ARValue <> 0 Then Me.txtArea.Text = ARValue & " - " & areaDefObj.Name

        Dim sContent As String = ""
        Dim linefound As Boolean = False
        For Each row As DataGridViewRow In dataGridView1.SelectedRows
            ' Cell 4 holds the report text and cell 3 the area line. LinValue decides which fields
            ' are painted below.
            sContent = row.Cells(4).Value
            LinValue = ConvertToInt32(row.Cells(3).Value)
            linefound = True
        Next
        If (Not linefound) Then
            Ruler.Columns.Clear()
            Exit Sub
        End If

        ' RecordReadForArea loads every field of the area into identifyFieldsObj, and the walk
        ' below filters them by line.
        identifyFieldsObj.RecordReadForArea(DSGValue, ARValue)
        If identifyFieldsObj.FieldIdCount < 1 Then
            Ruler.Columns.Clear()
            Exit Sub
        End If

        If sContent.Trim.Length = 0 Then
            Ruler.Columns.Clear()
            Exit Sub
        End If

        ' Columns are added up to MaxColValue, one per report position, each 27 pixels wide; the
        ' ruler grows when a reload brings longer text, as a save pads it to 225 positions.
        If Ruler.Columns.Count < MaxColValue Then
            For i = Ruler.Columns.Count To MaxColValue - 1
                ' Headers are the 1-based report positions, so column index 0 is headed '1'. With
                ' MaxColValue 132 and an empty ruler, columns 0 to 131 are added.
                Ruler.Columns.Add("", (i + 1).ToString())
                Ruler.Columns(i).Width = 27
            Next
        End If

        ' One row holds the characters. It is created once and reused by later redraws.
        If Ruler.Rows.Count = 0 Then
            Ruler.Rows.Add()
        End If
        For i = 0 To Ruler.Columns.Count - 1
            Ruler(i, 0).Value = ""
            Ruler(i, 0).Style.BackColor = Color.White
            Ruler(i, 0).Style.ForeColor = Color.Black
        Next
        ' Each character finds a column, since MaxColValue is the length of the longest report
        ' text read by the load.
        For i = 0 To sContent.Length - 1
            Dim c As String = sContent.Substring(i, 1)
            Ruler(i, 0).Value = c
        Next

        ' The column-to-field map is emptied with the colours, so only this line's fields are found.
        For i = 0 To MaxColValue - 1
            Ruler(i, 0).Style.BackColor = Color.White
            Ruler(i, 0).Style.ForeColor = Color.Black
            TabRuler(i) = Nothing
        Next

        ' The fields are walked by FieldIdIndex from 1 to FieldIdCount, and only those whose Line
        ' equals LinValue are painted.
        identifyFieldsObj.FieldIdIndex = 1
        Do While identifyFieldsObj.FieldIdIndex <= identifyFieldsObj.FieldIdCount
            If LinValue = identifyFieldsObj.Line Then
                ' PosStart and PosEnd are 1-based, so position i paints column i - 1, and
                ' positions below 1 or not below MaxColValue are skipped. For example, PosStart 5
                ' and PosEnd 8 paint column 4 dark blue and columns 5 to 7 black, and store the
                ' FieldId in TabRuler(4) to TabRuler(7).
                For i = identifyFieldsObj.PosStart To identifyFieldsObj.PosEnd
                    If i < MaxColValue AndAlso i > 0 Then
                        ' A failed colour change is ignored, and the column is still mapped to the
                        ' field.
                        Try
                            If i = identifyFieldsObj.PosStart Then
                                Ruler(i - 1, 0).Style.BackColor = Color.DarkBlue
                                Ruler(i - 1, 0).Style.ForeColor = Color.White
                            Else
                                Ruler(i - 1, 0).Style.BackColor = Color.Black
                                Ruler(i - 1, 0).Style.ForeColor = Color.White

                            End If
                        Catch
                        End Try
                        TabRuler(i - 1) = identifyFieldsObj.FieldId
                    End If
                Next
            End If
            identifyFieldsObj.FieldIdIndex += 1
        Loop

    End Sub

    ''' <summary>
    ''' Inserts one field for the current design, area and area line LinValue. The field's id and
    ''' name come from its start position, and its length from both ends: start 12 and end 19 give
    ''' FieldId 12, name 'Pos12' and length 8. FieldIdCount and FieldIdIndex are set to 1, so the
    ''' new object holds just this field when RecordInsert runs.
    ''' </summary>
    Private Sub CreateNewField(ByVal startpos As Integer, ByVal endPos As Integer, ByVal isNumber As Boolean)
        Dim field As New IdentifyFields
        field.FieldIdCount = 1
        field.FieldIdIndex = 1
        field.DesignId = DSGValue
        field.AreaNumber = ARValue
        field.FieldId = startpos
        field.PosStart = startpos
        field.PosEnd = endPos
        field.Length = endPos - startpos + 1
        field.FieldName = "Pos" & startpos.ToString
        ' The field belongs to the area line it was made from.
        field.Line = LinValue
        If isNumber Then
            field.TypeField = "N"
        Else
            field.TypeField = "A"
        End If
        field.RecordInsert()
    End Sub

    ''' <summary>
    ''' Splits the selected line's report text into fields at gaps of two or more blanks and inserts
    ''' one field per piece; a single blank does not split. A field runs from its first non-blank to
    ''' just before the next piece, so trailing blanks belong to it. It is typed N when its trimmed
    ''' text parses as a Double, else A. For 'AB  12' this gives positions 1 to 4 as A and 5 to 6 as
    ''' N, and leading blanks are skipped.
    ''' </summary>
    Private Sub AutoGenerateFields()

        Dim sContent As String = ""
        For Each row As DataGridViewRow In dataGridView1.SelectedRows
            sContent = row.Cells(4).Value
            ' The area line the fields are made for, as SetFieldsDescription reads it.
            LinValue = ConvertToInt32(row.Cells(3).Value)
        Next
        Dim blankCount As Integer = 0
        Dim startPos As Integer = 0
        Dim endPos As Integer = 0
        Dim isNumber As Boolean = False


        If sContent.Trim() = "" Then Exit Sub
        For i As Integer = 0 To sContent.Length - 1
            Dim c As String = sContent.Substring(i, 1)

            ' Only the first non-blank sets startPos here; later pieces get their start from the
            ' split step below.
            If blankCount = 0 AndAlso c.Trim <> "" AndAlso startPos < 1 Then
                startPos = i + 1
            End If

            ' A non-blank after two or more blanks closes the open field at the character before
            ' it, which is position i. It then opens the next field at position i + 1.
            If c.Trim <> "" AndAlso blankCount > 1 Then
                endPos = i
                Dim fieldText As String = sContent.Substring(startPos - 1, endPos - startPos + 1)
                Dim number As Double
                isNumber = Double.TryParse(fieldText.Trim(), number)
                CreateNewField(startPos, endPos, isNumber)
                startPos = i + 1
                blankCount = 0
                isNumber = False
            End If


            ' Blanks are counted only once a field is open, so leading blanks never trigger a
            ' split.
            If c.Trim() = "" AndAlso startPos > 0 Then
                blankCount += 1
            ElseIf c.Trim() <> "" Then
                blankCount = 0
            End If

        Next

        ' Whatever is still open after the loop becomes the last field, ending at the text's last
        ' position. An endPos below startPos means a split opened a field after the last one was
        ' closed, and an endPos of 0 means there was no split at all.
        If sContent.Length > 0 Then
            If (endPos = 0 OrElse endPos < startPos) AndAlso startPos > 0 Then
                endPos = sContent.Length
                Dim number As Double
                isNumber = Double.TryParse(sContent.Substring(startPos - 1).Trim(), number)
                CreateNewField(startPos, endPos, isNumber)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Called directly, without Handles, by CellEnter and after a field dialog. With no design
    ''' chosen it shows an error text and stops. Otherwise it reads the row as RefreshBottomGrid
    ''' does and, when Check1 is on, redraws through it. FIValue goes back to 0 so no field remains
    ''' chosen.
    ''' </summary>
    Private Sub dataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        If (Me.CmbDesign.SelectedIndex = -1) Then
            MainForm.Messages.Error_Renamed(MainForm, MainForm.RegionalSettings.StringOutput(2, 15, "", ""))
            Exit Sub
        End If
        Dim foundData As Boolean = False
        For Each row As DataGridViewRow In dataGridView1.SelectedRows
            CurrPage = ConvertToInt32(row.Cells(0).Value)
            CurrLine = ConvertToInt32(row.Cells(1).Value)
            ARValue = ConvertToInt32(row.Cells(2).Value)
            foundData = True
        Next
        If Not foundData Then Exit Sub
        If Check1.Checked Then
            Me.Check1_CheckedChanged(Nothing, Nothing)
        End If
        FIValue = 0
    End Sub

    Private Sub BoExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoExit.Click

    End Sub

    ''' <summary>
    ''' Clears the panel, then shows in it the field that TabRuler maps to the first selected ruler
    ''' cell. It walks the fields last read into identifyFieldsObj and stops with FieldIdIndex on
    ''' the match, which is the field AutoSave later updates. A column with no field maps to 0, so
    ''' the panel stays cleared, and Save is enabled only for a matched field with FieldId above 0.
    ''' </summary>
    Private Sub PopulateFieldDescription()
        txtField.Text = ""
        NumFraction.Text = ""
        Me.CmdFormatField.SelectedIndex = 0
        CmbType.SelectedIndex = 0
        chkAutoSave.Checked = False
        PosEnd.Text = ""
        identifyFieldsObj.FieldIdIndex = 1
        btnSave.Enabled = False

        While (identifyFieldsObj.FieldIdIndex <= identifyFieldsObj.FieldIdCount)
            ' The selection test sits inside the loop, so with no selected cell it returns on the
            ' first pass with the panel cleared.
            If Ruler.SelectedCells.Count = 0 Then Exit Sub
            Dim ColIndex As Integer = Ruler.SelectedCells(0).ColumnIndex
            Dim n As Integer = If(TypeOf TabRuler(ColIndex) Is Integer, DirectCast(TabRuler(ColIndex), Integer), 0)
            If identifyFieldsObj.FieldId = n Then

                If identifyFieldsObj.FieldId > 0 Then btnSave.Enabled = True
                txtField.Text = identifyFieldsObj.FieldId & " - " & identifyFieldsObj.FieldName
                ' IIf evaluates both values, and an end of 0 or below shows as an empty box.
                PosEnd.Text = IIf(identifyFieldsObj.PosEnd <= 0, "", identifyFieldsObj.PosEnd)

                Call Me.areaDefObj.RecordReadOneRecord(DSGValue, ARValue)
                txtArea.Text = ARValue & " - " & Me.areaDefObj.Name

                NumFraction.Text = IIf(identifyFieldsObj.NumFraction <= 0, "", identifyFieldsObj.NumFraction)
                ' The letters map to the list order LoadCombo builds: Alpha at 0, Numeric at 1 and
                ' Date at 2. An unknown letter leaves no type chosen.
                Select Case identifyFieldsObj.TypeField

                    Case "A"
                        CmbType.SelectedIndex = 0

                    Case "N"
                        CmbType.SelectedIndex = 1

                    Case "D"
                        CmbType.SelectedIndex = 2

                    Case Else
                        CmbType.SelectedIndex = -1

                End Select
                ' Rebuilds the format list and selects the field's FormatField when it matches one
                ' of its keys.
                LoadComboFormat(identifyFieldsObj.FormatField)
                Exit While
            End If
            identifyFieldsObj.FieldIdIndex += 1
        End While

    End Sub

    ''' <summary>
    ''' Runs the same steps as OPCEDITF_Click, so both items open FrmFieldGrid for the selected row.
    ''' </summary>
    Private Sub OPCDELF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPCDELF.Click
        OPCEDITF_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Opens FrmFieldGrid for the selected row. While it is open, CurrLine holds the area line from
    ''' cell 3 and LineContent the report text; after it closes, CurrLine goes back to the page line
    ''' from cell 1. The ruler is redrawn after OK, and again when Check1 is on.
    ''' </summary>
    Private Sub OPCEDITF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPCEDITF.Click
        Dim foundData As Boolean = False
        For Each row As DataGridViewRow In dataGridView1.SelectedRows
            CurrPage = ConvertToInt32(row.Cells(0).Value)
            CurrLine = ConvertToInt32(row.Cells(3).Value)
            ARValue = ConvertToInt32(row.Cells(2).Value)

            LineContent = row.Cells(4).Value.ToString
            foundData = True
        Next
        If Not foundData Then Exit Sub
        FIValue = 0
        Dim dialog As New FrmFieldGrid
        If dialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            SetFieldsDescription()
        End If


        For Each row As DataGridViewRow In dataGridView1.SelectedRows
            CurrPage = ConvertToInt32(row.Cells(0).Value)
            CurrLine = ConvertToInt32(row.Cells(1).Value)
            ARValue = ConvertToInt32(row.Cells(2).Value)
        Next
        ' As after the ruler menu's Delete Field, the panel then shows what the ruler holds.
        If Check1.Checked Then
            Me.SetFieldsDescription()
            PopulateFieldDescription()
        End If
        FIValue = 0
    End Sub

    ''' <summary>
    ''' Opens FrmField in New mode for the selected row, refreshing DSGValue from the combo text
    ''' first. Only the first selected row is read, because of Exit For. CurrLine is the area line
    ''' while the dialog is open and the page line after it.
    ''' </summary>
    Private Sub OPCNEWF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPCNEWF.Click
        DSGValue = Design_Renamed.RecordReadFromCombo(CmbDesign.Text)
        For Each row As DataGridViewRow In dataGridView1.SelectedRows
            CurrPage = ConvertToInt32(row.Cells(0).Value)
            CurrLine = ConvertToInt32(row.Cells(3).Value)
            ARValue = ConvertToInt32(row.Cells(2).Value)
            LineContent = row.Cells(4).Value.ToString
            Exit For
        Next
        FIValue = 0
        GloStatusField = "New"
        Dim fr As New FrmField
        If fr.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            SetFieldsDescription()
        End If

        For Each row As DataGridViewRow In dataGridView1.SelectedRows
            CurrPage = ConvertToInt32(row.Cells(0).Value)
            CurrLine = ConvertToInt32(row.Cells(1).Value)
            ARValue = ConvertToInt32(row.Cells(2).Value)
            Exit For
        Next
        If Check1.Checked Then
            Me.SetFieldsDescription()
        End If
        FIValue = 0
    End Sub

    Public Sub OPCNEWA_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles OPCNEWA.Click
        If dataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim selRow As DataGridViewRow = dataGridView1.SelectedRows(0)

        DSGValue = Design_Renamed.RecordReadFromCombo(CmbDesign.Text)
        FIValue = 0
        CurrPage = ConvertToInt32(selRow.Cells(0).Value)
        CurrLine = ConvertToInt32(selRow.Cells(1).Value)
        ARValue = ConvertToInt32(selRow.Cells(2).Value)

        LineContent = selRow.Cells(4).Value.ToString
        ' ARValue is cleared after the row has been read, so a value above 0 once the dialog
        ' closes was set while it was open.
        ARValue = 0
        Dim dialog As New GUI.FrmArea
        dialog.ShowDialog(Me)

        If ARValue <= 0 OrElse ARLine <= 0 Then
            Exit Sub
        End If

        Dim startRow As Integer = selRow.Index

        For z As Integer = 1 To ARLine
            ' Stops at the last grid row or at the end of the page, as UpdateTab marks only CurrPage.
            If Not RowOnCurrPage(startRow) Then Exit For

            dataGridView1.Rows(startRow).Cells(2).Value = ARValue.ToString()
            dataGridView1.Rows(startRow).Cells(3).Value = z.ToString()
            dataGridView1.Rows(startRow).Cells(2).Style.ForeColor = Color.Red
            dataGridView1.Rows(startRow).Cells(3).Style.ForeColor = Color.Red
            ' UpdateTab gets the page line from cell 1 and the values just written. It also
            ' matches on CurrPage, the page of the selected row.
            UpdateTab(Convert.ToInt32(dataGridView1.Rows(startRow).Cells(1).Value), Convert.ToInt32(dataGridView1.Rows(startRow).Cells(2).Value), Convert.ToInt32(dataGridView1.Rows(startRow).Cells(3).Value))
            startRow += 1
        Next
        ' Save is turned on because DataSpool now differs from the file.
        BO_SAVE.Enabled = True
    End Sub

    ''' <summary>
    ''' Works like OPCNEWA_Click but lets FrmAreaGridLines choose the area. Only the page is read
    ''' from the row, and ARLine is taken as it stands after the dialog.
    ''' </summary>
    Public Sub OPCINSA_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles OPCINSA.Click

        If dataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim selRow As DataGridViewRow = dataGridView1.SelectedRows(0)

        CurrPage = ConvertToInt32(selRow.Cells(0).Value)
        ARValue = 0
        Dim dialog As New FrmAreaGridLines
        dialog.ShowDialog(Me)

        If ARValue <= 0 Then Exit Sub

        Dim startRow As Integer = selRow.Index
        Dim AreaValue As Integer = ARLine

        For z As Integer = 1 To AreaValue
            ' Stops at the last grid row or at the end of the page when the area has more lines than
            ' rows remain there.
            If Not RowOnCurrPage(startRow) Then Exit For

            dataGridView1.Rows(startRow).Cells(2).Value = ARValue.ToString()
            dataGridView1.Rows(startRow).Cells(3).Value = z.ToString()
            dataGridView1.Rows(startRow).Cells(2).Style.ForeColor = Color.Red
            dataGridView1.Rows(startRow).Cells(3).Style.ForeColor = Color.Red
            UpdateTab(Convert.ToInt32(dataGridView1.Rows(startRow).Cells(1).Value), Convert.ToInt32(dataGridView1.Rows(startRow).Cells(2).Value), Convert.ToInt32(dataGridView1.Rows(startRow).Cells(3).Value))
            startRow += 1
        Next

        BO_SAVE.Enabled = True
    End Sub

    Public Sub OPCCLEA_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles OPCCLEA.Click

        If dataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim selRow As DataGridViewRow = dataGridView1.SelectedRows(0)

        ' ARValue is the area of the row last read by a click or by the context menu; it is not
        ' read again here.
        If ARValue <= 0 Then Exit Sub
        Dim startRow As Integer = selRow.Index
        Dim cvValue As Integer = Convert.ToInt32(selRow.Cells(3).Value.ToString)

        Dim selectedArea As Integer = ConvertToInt32(selRow.Cells(2).Value)
        Dim clearedArea As Integer = ConvertToInt32(dataGridView1.Rows(startRow).Cells(2).Value)
        Dim cvValueToBeDeleted As Integer = ConvertToInt32(dataGridView1.Rows(startRow).Cells(3).Value)
        While startRow < dataGridView1.Rows.Count AndAlso selectedArea = ConvertToInt32(dataGridView1.Rows(startRow).Cells(2).Value)
            If Not (selectedArea <> clearedArea OrElse ConvertToInt32(dataGridView1.Rows(startRow).Cells(3).Value) < cvValueToBeDeleted) Then
                cvValueToBeDeleted = ConvertToInt32(dataGridView1.Rows(startRow).Cells(3).Value)
                DeleteTab(ConvertToInt32(dataGridView1.Rows(startRow).Cells(1).Value), ConvertToInt32(dataGridView1.Rows(startRow).Cells(2).Value), ConvertToInt32(dataGridView1.Rows(startRow).Cells(3).Value))
                dataGridView1.Rows(startRow).Cells(2).Value = " "
                dataGridView1.Rows(startRow).Cells(3).Value = " "
            Else
                Exit While
            End If
            startRow += 1
        End While
        BO_SAVE.Enabled = True
    End Sub

    Private Sub OPCCOPYA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPCCOPYA.Click

    End Sub

    Private Sub dataGridView1_CellContextMenuStripNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellContextMenuStripNeededEventArgs)

    End Sub

    ''' <summary>
    ''' Selects the row under the pointer and reads its page, line and area before the menu opens.
    ''' SetContextMenu and the menu handlers then work on that row rather than on the previous
    ''' selection.
    ''' </summary>
    Private Sub dataGridView1_RowContextMenuStripNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowContextMenuStripNeededEventArgs) Handles dataGridView1.RowContextMenuStripNeeded
        dataGridView1.Rows(e.RowIndex).Selected = True
        Dim selRow As DataGridViewRow = dataGridView1.Rows(e.RowIndex)
        CurrPage = ConvertToInt32(selRow.Cells(0).Value)
        CurrLine = ConvertToInt32(selRow.Cells(1).Value)
        ARValue = ConvertToInt32(selRow.Cells(2).Value)
        Call SetContextMenu()
    End Sub

    ''' <summary>
    ''' Makes every item visible, hides OPCCOPYA, and enables items by whether ARValue marks an
    ''' area. On an area row the field items, clear, edit, delete, relation and auto-generate are
    ''' on, and new area and insert area are off; on an unmarked row it is the reverse. OPCCOPYA is
    ''' enabled along with the area items but stays hidden.
    ''' </summary>
    Private Sub SetContextMenu()
        Dim myitem As ToolStripItem

        For Each myitem In Me.contextMenuStrip1.Items
            myitem.Visible = True
        Next

        OPCCOPYA.Visible = False
        If ARValue > 0 Then
            OPCNEWF.Visible = True
            OPCEDITF.Visible = True
            OPCDELF.Visible = True

            OPCNEWF.Enabled = True
            OPCEDITF.Enabled = True
            OPCDELF.Enabled = True
            OPCCLEA.Enabled = True
            OPCINSA.Enabled = False
            OPCNEWA.Enabled = False
            OPCEDITA.Enabled = True
            OPCDELA.Enabled = True
            OPCPARENT.Enabled = True
            OPCCOPYA.Enabled = True
            btnAutoGenerateFields.Enabled = True

        Else
            btnAutoGenerateFields.Enabled = False
            OPCNEWF.Enabled = False
            OPCEDITF.Enabled = False
            OPCDELF.Enabled = False
            OPCCLEA.Enabled = False
            OPCCLEA.Enabled = False
            OPCNEWA.Enabled = True
            OPCEDITA.Enabled = False
            OPCDELA.Enabled = False
            OPCPARENT.Enabled = False
            OPCCOPYA.Enabled = False
            OPCINSA.Enabled = True
        End If
    End Sub

    Private Sub dataGridView1_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dataGridView1.CellMouseClick
        ' Mono's grid raises no RowContextMenuStripNeeded; its right-click comes here before the menu opens.
        If e.Button = MouseButtons.Right AndAlso e.RowIndex >= 0 Then dataGridView1_RowContextMenuStripNeeded(sender, New DataGridViewRowContextMenuStripNeededEventArgs(e.RowIndex))
    End Sub


    ''' <summary>
    ''' Sets the visibility of every item in contextMenuStrip1, then keeps the three field items
    ''' visible either way.
    ''' </summary>
    Private Sub AdjustContextMenu(ByVal visible As Boolean)
        Dim myitem As ToolStripItem

        For Each myitem In Me.contextMenuStrip1.Items
            myitem.Visible = visible
        Next

        OPCDELF.Visible = True
        OPCEDITF.Visible = True
        OPCNEWF.Visible = True
    End Sub

    ''' <summary>
    ''' Header double-clicks, row -1, are ignored. Otherwise the row is selected and read, so the
    ''' menu that MouseDoubleClick opens acts on it.
    ''' </summary>
    Private Sub dataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dataGridView1.CellDoubleClick
        If e.RowIndex = -1 Then Exit Sub
        dataGridView1.Rows(e.RowIndex).Selected = True
        Dim selRow As DataGridViewRow = dataGridView1.Rows(e.RowIndex)
        CurrPage = ConvertToInt32(selRow.Cells(0).Value)
        CurrLine = ConvertToInt32(selRow.Cells(1).Value)
        ARValue = ConvertToInt32(selRow.Cells(2).Value)
    End Sub

    Private Sub dataGridView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dataGridView1.DoubleClick

    End Sub

    ''' <summary>
    ''' Opens the area menu at the double-clicked point in screen coordinates, with its items
    ''' enabled by SetContextMenu for the current ARValue.
    ''' </summary>
    Private Sub dataGridView1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dataGridView1.MouseDoubleClick
        Dim menuPoint As System.Drawing.Point
        menuPoint = dataGridView1.PointToScreen(e.Location)
        SetContextMenu()
        Me.contextMenuStrip1.Show(menuPoint)
    End Sub

    Private Sub dataGridView1_ColumnAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dataGridView1.ColumnAdded

        ' Runs as binding creates each column. Every column gets a 70-pixel minimum and Report a
        ' 1700-pixel one, so the width set below is 70 or 1700; Math.Max(60, 70) is 70.
        e.Column.MinimumWidth = 70
        If e.Column.Name = "Report" Then
            e.Column.MinimumWidth = 1700
        End If
        ' A width below the minimum is refused under Mono, so the minimum is kept instead.
        e.Column.Width = Math.Max(60, e.Column.MinimumWidth)
        e.Column.Resizable = DataGridViewTriState.True
    End Sub

    Private Sub groupBox2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles groupBox2.Enter
    End Sub

    ''' <summary>
    ''' Resets area and area line to '0' in each DataSpool record on CurrPage whose page line, area
    ''' and area line match. The record stays in place, and a later load shows the zeros as blank
    ''' cells.
    ''' </summary>
    Private Sub DeleteTab(ByVal LineNumber As Integer, ByVal Area As Integer, ByVal Line As Integer)
        i = 0
        ' The bound stops one short of the last element, the empty SpoolType left by the load,
        ' whose Nothing fields would make Double.Parse throw. Only records of page CurrPage are
        ' cleared, as UpdateTab marks only CurrPage.
        Do While i <= DataSpool.Length - 1 - 1
            If Val(DataSpool(i).SOPLNN) <> LineNumber OrElse Double.Parse(DataSpool(i).SORAREA) <> Area OrElse Double.Parse(DataSpool(i).SOALIN) <> Line OrElse CurrPage <> Val(DataSpool(i).SOPAGN) Then
                i += 1
                Continue Do
            End If

            DataSpool(i).SORAREA = (0).ToString
            DataSpool(i).SOALIN = (0).ToString

            i += 1
        Loop
    End Sub

    ''' <summary>
    ''' True when the grid has this row and it lies on CurrPage, the page UpdateTab marks. An area's
    ''' relabel loops stop at the first row for which it is False.
    ''' </summary>
    Private Function RowOnCurrPage(ByVal rowIndex As Integer) As Boolean
        Return rowIndex < dataGridView1.Rows.Count AndAlso ConvertToInt32(dataGridView1.Rows(rowIndex).Cells(0).Value) = CurrPage
    End Function

    ''' <summary>
    ''' Writes the area and area line into each DataSpool record on CurrPage whose page line equals
    ''' LineNumber, whatever area it held before. Unlike DeleteTab, it scans the whole array.
    ''' Passing 0 and 0 clears the record.
    ''' </summary>
    Private Sub UpdateTab(ByVal LineNumber As Integer, ByVal Area As Integer, ByVal Line As Integer)
        i = 0
        Do While i <= DataSpool.Length - 1

            If Val(DataSpool(i).SOPLNN) <> LineNumber OrElse CurrPage <> Val(DataSpool(i).SOPAGN) Then
                i += 1
                Continue Do
            End If

            DataSpool(i).SORAREA = Area.ToString
            DataSpool(i).SOALIN = Line.ToString
            i += 1
        Loop
    End Sub

    ''' <summary>
    ''' Every DataSpool record and grid row of area oldArea, on every page, gets newArea; newArea 0
    ''' clears the area and its area line.
    ''' </summary>
    Private Sub RenumberTab(ByVal oldArea As Integer, ByVal newArea As Integer)
        For n As Integer = 0 To DataSpool.Length - 1
            ' Val reads the stored text, so '5' and '005' both match an oldArea of 5.
            If Val(DataSpool(n).SORAREA) <> oldArea Then Continue For
            DataSpool(n).SORAREA = newArea.ToString
            If newArea = 0 Then DataSpool(n).SOALIN = (0).ToString
        Next
        ' dataGridView1 is bound to DataList, not to DataSpool, so the visible cells are changed
        ' in a second pass.
        For Each row As DataGridViewRow In dataGridView1.Rows
            If ConvertToInt32(row.Cells(2).Value) <> oldArea Then Continue For
            row.Cells(2).Value = If(newArea = 0, " ", newArea.ToString())
            If newArea = 0 Then row.Cells(3).Value = " "
        Next
    End Sub

    ''' <summary>
    ''' Opens FrmOutDesign without an owner and reads nothing back from it.
    ''' </summary>
    Public Sub OPCPARENT_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles OPCPARENT.Click
        Dim dialog As New FrmOutDesign
        dialog.ShowDialog()
    End Sub

    Public Sub OPCEDITA_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles OPCEDITA.Click
        CancelForm = False
        FIValue = 0

        If dataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim selRow As DataGridViewRow = dataGridView1.SelectedRows(0)

        CurrPage = ConvertToInt32(selRow.Cells(0).Value)
        ARValue = ConvertToInt32(selRow.Cells(2).Value)
        DSGValue = Design_Renamed.RecordReadFromCombo(CmbDesign.Text)
        LineContent = selRow.Cells(4).Value.ToString()


        FIValue = 0
        If ARValue > 0 Then
            ' ARLine is zeroed before FrmArea opens; SaveArea sets it only when it stored the area,
            ' however the dialog is closed.
            ARLine = 0
            Dim dialog As New GUI.FrmArea
            dialog.ShowDialog(Me)
            If ARLine <= 0 Then Exit Sub

            Dim startRow As Integer = selRow.Index
            Dim LineCv As Integer = Convert.ToInt32(selRow.Cells(3).Value.ToString)
            Dim oldAreaNumber As Integer = ConvertToInt32(selRow.Cells(2).Value)
            If (LineCv > 1) Then
                ' Each step up reads that row's area line. Val reads a blank as 0, so the walk
                ' also stops at an unmarked row.
                While (LineCv >= 2)
                    startRow = startRow - 1
                    LineCv = CInt(Fix(Val(dataGridView1.Rows(startRow).Cells(3).Value)))
                End While
            End If
            ' Clears the following rows of this copy of the area, up to the next row whose area
            ' line is 1, then relabels from the area's first row with the new ARLine, up to the
            ' last row of the page. Both change the current page alone, as UpdateTab marks only CurrPage.
            Dim firstRow As Integer = startRow
            While startRow < dataGridView1.Rows.Count AndAlso oldAreaNumber = CInt(Fix(Val(dataGridView1.Rows(startRow).Cells(2).Value))) AndAlso (startRow = firstRow OrElse Val(dataGridView1.Rows(startRow).Cells(3).Value) <> 1)
                UpdateTab(ConvertToInt32(dataGridView1.Rows(startRow).Cells(1).Value), 0, 0)
                dataGridView1.Rows(startRow).Cells(2).Value = " "
                dataGridView1.Rows(startRow).Cells(3).Value = " "
                startRow += 1
            End While

            startRow = firstRow
            For z As Integer = 1 To ARLine
                If Not RowOnCurrPage(startRow) Then Exit For
                dataGridView1.Rows(startRow).Cells(2).Value = ARValue.ToString()
                dataGridView1.Rows(startRow).Cells(3).Value = z.ToString()
                dataGridView1.Rows(startRow).Cells(2).Style.ForeColor = Color.Red
                dataGridView1.Rows(startRow).Cells(3).Style.ForeColor = Color.Red
                UpdateTab(Convert.ToInt32(dataGridView1.Rows(startRow).Cells(1).Value), Convert.ToInt32(dataGridView1.Rows(startRow).Cells(2).Value), Convert.ToInt32(dataGridView1.Rows(startRow).Cells(3).Value))
                startRow += 1
            Next
            ' A new number goes to the area's rows on every page.
            If ARValue <> oldAreaNumber Then RenumberTab(oldAreaNumber, ARValue)
            BO_SAVE.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Removes the selected row's area. If ARValue marks one, every grid and DataSpool mark of that
    ''' area on every page goes through RenumberTab, and ARValue takes the row's area. The database
    ''' records for the design and ARValue are then deleted.
    ''' </summary>
    Public Sub OPCDELA_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles OPCDELA.Click
        DSGValue = Design_Renamed.RecordReadFromCombo(CmbDesign.Text)

        If dataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim selRow As DataGridViewRow = dataGridView1.SelectedRows(0)

        If ARValue > 0 Then
            Dim startRow As Integer = selRow.Index
            Dim cvValue As Integer = Convert.ToInt32(selRow.Cells(3).Value.ToString)

            Dim deletedArea As Integer = ConvertToInt32(dataGridView1.Rows(startRow).Cells(2).Value)
            ARValue = deletedArea
            ' Every copy of the area, on every page, loses its marks.
            RenumberTab(deletedArea, 0)
            BO_SAVE.Enabled = True
        End If

        ' These calls remove the area and its identify, area-field, field and relation records for
        ' the design from the database. The spool file changes only when BO_SAVE is used.
        areaDefObj.RecordDelete(DSGValue, ARValue)
        Identify_Renamed.RecordDeleteAll(DSGValue, ARValue)
        DesignerAreasFields_Renamed.RecordDeleteFromArea(DSGValue, ARValue)
        identifyFieldsObj.RecordDeleteAllForArea(DSGValue, ARValue)
        IdentifyParent_Renamed.RecordDeleteAllForArea(DSGValue, ARValue)
    End Sub


    ''' <summary>
    ''' Check1 follows the argument both ways, but the field panel is only ever hidden here.
    ''' AdjustLowerPanel shows it when Check1 is checked.
    ''' </summary>
    Private Sub ControlVisible(ByVal visible As Boolean)

        Check1.Visible = visible


        If Not visible Then
            lblField.Visible = visible
            lblArea.Visible = visible
            txtField.Visible = visible
            Label4.Visible = visible
            PosEnd.Visible = visible
            txtArea.Visible = visible
            label1.Visible = visible
            Label7.Visible = visible
            Label8.Visible = visible
            CmbType.Visible = visible
            btnSave.Visible = visible

            CmdFormatField.Visible = visible
            NumFraction.Visible = visible
            chkAutoSave.Visible = visible
        End If
    End Sub

    Private Sub LoadSpoolFile_Renamed()

        Dim DataList As New List(Of SpoolRow)
        Me.BO_SAVE.Enabled = False

        Dim SOFLNN As String
        Dim SOPLIN As String
        Dim SOPAGN As String
        Dim SORAREA As String
        Dim SOPLNN As String
        Dim SOGOTL As String
        Dim SOALIN As String
        Dim SOSKIP As String
        Dim cvLine1 As Integer
        Dim cvLine2 As Integer
        Dim p As Integer = 0
        Dim MyItem As System.Windows.Forms.ListViewItem

        Dim mdataGridViewColumn As DataGridViewColumn

        Dim spoolFilePath As String = MainForm.Param.TempFolder & "\I4ISOP"
        If Not Files_Renamed.FileExist(spoolFilePath) Then
            Exit Sub
        End If
        Identify_Renamed.RecordRead(DSGValue)
        Me.SpoolGrid.Enabled = True
        CountSpoolRecord(spoolFilePath)
        p = 0
        System.Windows.Forms.Application.DoEvents()
        ControlVisible(False)
        Me.SpoolGrid.Items.Clear()
        ' MaxColValue restarts at 0 and ends as the length of the longest report text. The ruler
        ' and TabRuler are sized from it.
        MaxColValue = 0
        ' CountSpoolRecord, this read and SaveSpoolFile all use file number 1, so none of them may
        ' run while another holds it open.
        FileOpen(1, spoolFilePath, OpenMode.Input, OpenAccess.Default, OpenShare.Default, -1)
        i = 0
        Dim line As String
        Do While Not EOF(1)
            line = LineInput(1)
            If line.Trim.Length <= 0 OrElse InStr(1, line, "SOPAGN") <> 0 Then Continue Do
            p = p + 1
            ' Val turns each column into a number and ToString turns it back into text, so
            ' '000012' gives '12' and a blank column gives '0'.
            SOPAGN = Val(line.Substring(0, 6)).ToString
            SOPLNN = Val(line.Substring(6, 3)).ToString
            SOFLNN = Val(line.Substring(9, 8)).ToString
            SOGOTL = Val(line.Substring(17, 4)).ToString
            SOSKIP = Val(line.Substring(21, 4)).ToString
            SORAREA = Val(line.Substring(25, 6)).ToString
            SOALIN = Val(line.Substring(31, 3)).ToString
            SOPLIN = line.Substring(34)
            If SOPLIN.Length > MaxColValue Then
                MaxColValue = SOPLIN.Length
            End If

            If SOPAGN.Trim.Length <= 0 Then
                GoTo NextLine
            End If
            MyItem = SpoolGrid.Items.Add(SOPAGN)
            ' A new ListViewItem holds only its text as sub-item 0, so each check inserts the next
            ' sub-item in order.
            If MyItem.SubItems.Count <= 1 Then
                MyItem.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, SOPLNN))
            Else
                MyItem.SubItems(1).Text = SOPLNN
            End If

            If MyItem.SubItems.Count <= 2 Then
                MyItem.SubItems.Insert(2, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, SOFLNN))
            Else
                MyItem.SubItems(2).Text = SOFLNN
            End If

            If MyItem.SubItems.Count <= 3 Then
                MyItem.SubItems.Insert(3, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, SOGOTL))
            Else
                MyItem.SubItems(3).Text = SOGOTL
            End If
            If MyItem.SubItems.Count <= 4 Then
                MyItem.SubItems.Insert(4, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, SOSKIP))
            Else
                MyItem.SubItems(4).Text = SOSKIP
            End If
            ' An area or area line of 0 shows as one space, the same blank the grid operations
            ' write when they clear a row.
            If Convert.ToInt32(SORAREA) > 0 Then
                If MyItem.SubItems.Count <= 5 Then
                    MyItem.SubItems.Insert(5, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, SORAREA))
                Else
                    MyItem.SubItems(5).Text = SORAREA
                End If
            Else
                If MyItem.SubItems.Count <= 5 Then
                    MyItem.SubItems.Insert(5, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, " "))
                Else
                    MyItem.SubItems(5).Text = " "

                End If
            End If
            If Convert.ToInt32(SOALIN) > 0 Then
                If MyItem.SubItems.Count <= 6 Then
                    MyItem.SubItems.Insert(6, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, SOALIN))
                Else
                    MyItem.SubItems(6).Text = SOALIN
                End If
            Else
                If MyItem.SubItems.Count <= 6 Then
                    MyItem.SubItems.Insert(6, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, " "))
                Else
                    MyItem.SubItems(6).Text = " "

                End If
            End If
            If MyItem.SubItems.Count <= 7 Then
                MyItem.SubItems.Insert(7, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, SOPLIN))
            Else
                MyItem.SubItems(7).Text = SOPLIN
            End If


            ' For each kept line, DataSpool grows to p + 1 elements and every empty slot up to p
            ' gets a SpoolType, so index p - 1 can be filled below.
            If DataSpool Is Nothing Then
                ReDim DataSpool(p)
            Else
                Array.Resize(DataSpool, p + 1)
            End If
            Dim j As Integer
            For j = 0 To p
                If (DataSpool(j) Is Nothing) Then
                    DataSpool(j) = New SpoolType()
                End If
            Next

            ' DataList feeds the visible grid, while DataSpool is what SaveSpoolFile writes. Grid
            ' changes are therefore copied into DataSpool through UpdateTab, DeleteTab and
            ' RenumberTab.
            Dim datum As New SpoolRow
            datum.Page = SOPAGN
            datum.Line1 = SOPLNN
            datum.Area = SORAREA
            datum.Line2 = SOALIN
            datum.Report = SOPLIN
            DataList.Add(datum)

            DataSpool(p - 1).SOPAGN = SOPAGN
            DataSpool(p - 1).SOPLNN = SOPLNN
            DataSpool(p - 1).SOFLNN = SOFLNN
            DataSpool(p - 1).SOGOTL = SOGOTL
            DataSpool(p - 1).SOSKIP = SOSKIP
            DataSpool(p - 1).SORAREA = SORAREA
            DataSpool(p - 1).SOALIN = SOALIN
            DataSpool(p - 1).SOPLIN = SOPLIN

            cvLine1 = Convert.ToInt32(SOPAGN)
            cvLine2 = Convert.ToInt32(SOFLNN)
NextLine:
        Loop
        FileClose(1)
        SetGrid(2)

        i = 1
        While i <= SpoolGrid.Items.Count
            If (i Mod 2) = 0 Then
            Else
            End If
            i += 1
        End While

        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Application.DoEvents()

        ControlVisible(True)
        Dim lastc As DataGridViewColumn = Nothing
        ' Binding creates dataGridView1's columns and raises ColumnAdded for each one. Headers
        ' come from SpoolRow's member names, so Line1 and Line2 are both renamed Line.
        dataGridView1.DataSource = DataList
        For Each mdataGridViewColumn In dataGridView1.Columns
            mdataGridViewColumn.Frozen = False
            If mdataGridViewColumn.HeaderText = "Line1" Then
                mdataGridViewColumn.HeaderText = "Line"
            ElseIf mdataGridViewColumn.HeaderText = "Line2" Then
                mdataGridViewColumn.HeaderText = "Line"
            End If
            lastc = mdataGridViewColumn
        Next
        If Not lastc Is Nothing Then
            ' The last column, which holds the report text by the indexes used elsewhere, takes
            ' the remaining width.
            lastc.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End If

        ' Array.Resize on Nothing makes a fresh array of MaxColValue + 1 empty slots, so no field
        ' mapping survives a reload.
        TabRuler = Nothing
        Array.Resize(TabRuler, MaxColValue + 1)
    End Sub


    ''' <summary>
    ''' Returns an estimate of the number of lines. Only the first 51 lines are examined for the
    ''' longest one, since Count reaches 51 before the Count &lt;= 50 test fails.
    ''' </summary>
    Private Function CountSpoolRecord(ByVal File As String) As Integer
        Dim Line As String
        Dim maxLineLength As Integer
        Dim fileLength As Long
        Dim Count As Integer

        maxLineLength = 0
        fileLength = 0
        Count = 0
        fileLength = Files_Renamed.FileLength(File)

        FileOpen(1, File, OpenMode.Input, OpenAccess.Default, OpenShare.Default, -1)
        Do While Not EOF(1) AndAlso Count <= 50
            Line = LineInput(1)
            Count += 1
            If Line.Length <= maxLineLength Then
                Continue Do
            End If

            maxLineLength = Line.Length
        Loop
        FileClose(1)

        ' The result is file length over the longest line, ignoring line breaks. For example,
        ' 10,000 bytes with a 250-character line gives 40. An empty file gives 0.
        If maxLineLength = 0 Then Return 0
        Return fileLength \ maxLineLength
    End Function

    ''' <summary>
    ''' Writes DataSpool to the file and reloads it, so the views, MaxColValue and TabRuler come
    ''' from what was written and Save is disabled again.
    ''' </summary>
    Private Sub BO_SAVE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BO_SAVE.Click
        SaveSpoolFile()
        LoadSpoolFile_Renamed()
    End Sub

    ''' <summary>
    ''' Writes each DataSpool record as one fixed-width line in the column order the load reads.
    ''' FixedLengthString pads a value with spaces or cuts it to its width, so page '12' becomes
    ''' '12' plus four spaces, and Val gives 12 again when it is read back. Report text beyond 225
    ''' characters is cut. After writing, the file is copied to I4ISOP.old in the same folder.
    ''' </summary>
    Private Sub SaveSpoolFile()
        Dim v_SOPAGN As New Compatibility.VB6.FixedLengthString(6)
        Dim v_SOPLNN As New Compatibility.VB6.FixedLengthString(3)
        Dim v_SOFLNN As New Compatibility.VB6.FixedLengthString(8)
        Dim v_SOGOTL As New Compatibility.VB6.FixedLengthString(4)
        Dim v_SOSKIP As New Compatibility.VB6.FixedLengthString(4)
        Dim v_SORAREA As New Compatibility.VB6.FixedLengthString(6)
        Dim v_SOALIN As New Compatibility.VB6.FixedLengthString(3)
        Dim v_SOPLIN As New Compatibility.VB6.FixedLengthString(225)
        Dim outputLine As String

        Dim File As String = MainForm.Param.TempFolder & "\I4ISOP"
        CountSpoolRecord(File)
        System.Windows.Forms.Application.DoEvents()

        File = MainForm.Param.TempFolder & "\I4ISOP"
        FileOpen(1, File, OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1)

        For i = 0 To DataSpool.Length - 1

            v_SOPAGN.Value = DataSpool(i).SOPAGN
            v_SOPLNN.Value = DataSpool(i).SOPLNN
            v_SOFLNN.Value = DataSpool(i).SOFLNN
            v_SOGOTL.Value = DataSpool(i).SOGOTL
            v_SOSKIP.Value = DataSpool(i).SOSKIP
            v_SORAREA.Value = DataSpool(i).SORAREA
            v_SOALIN.Value = DataSpool(i).SOALIN
            v_SOPLIN.Value = DataSpool(i).SOPLIN
            outputLine = v_SOPAGN.Value & v_SOPLNN.Value & v_SOFLNN.Value & v_SOGOTL.Value & v_SOSKIP.Value & v_SORAREA.Value & v_SOALIN.Value & v_SOPLIN.Value
            PrintLine(1, outputLine)
        Next
        FileClose(1)

        FileCopy(MainForm.Param.TempFolder & "\I4ISOP", MainForm.Param.TempFolder & "\I4ISOP.old")
    End Sub

    ''' <summary>
    ''' Attached in Load after the first fill, and skipped while LoadComboDesign refills. Choosing a
    ''' design sets the main window's combo to the same index, enables the four buttons, makes the
    ''' design current in DSGValue and GloDSGValue, clears area and field, and reloads the spool
    ''' file. Clearing the choice disables the buttons. A change echoed back from the main combo
    ''' sets the same index, which raises no new change event.
    ''' </summary>
    Private Sub CmbDesign_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If FillingDesigns Then Exit Sub
        If Me.CmbDesign.SelectedIndex <> -1 Then
            MainForm.cmbDesign.SelectedIndex = CmbDesign.SelectedIndex
            Me.BO_LOAD.Enabled = True
            Me.BO_SAVE.Enabled = True
            Me.BO_PROP.Enabled = True
            Me.BO_DESIGN.Enabled = True
            Design_Renamed.RecordRead(CmbDesign.SelectedValue)
            DSGValue = Design_Renamed.Id
            GloDSGValue = Design_Renamed.Id
            ARValue = 0
            FIValue = 0
            Me.BO_LOAD_Click(Me.BO_LOAD, Nothing)
        Else
            Me.BO_LOAD.Enabled = False
            Me.BO_SAVE.Enabled = False
            Me.BO_PROP.Enabled = False
            Me.BO_DESIGN.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The data objects are created before InitializeForm, whose LoadComboDesign reads designs
    ''' through Design_Renamed. The first load runs only if a design was re-selected. Both combo
    ''' handlers are attached last, so the fills and selections made here trigger no reload.
    ''' </summary>
    Private Sub LoadSpoolFile_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.ValidateString = New CLS.StringManipulation()
        Me.Files_Renamed = New CLS.Files()
        Me.areaDefObj = New CLS.AreaDef()
        Me.DesignerAreasFields_Renamed = New CLS.DesignerAreasFields()
        Me.Identify_Renamed = New CLS.Identify()
        Me.identifyFieldsObj = New CLS.IdentifyFields()
        Me.IdentifyParent_Renamed = New CLS.IdentifyParent()
        Me.OutputDesign_Renamed = New CLS.OutputDesign()
        Me.Design_Renamed = New CLS.Design()
        Me.InitializeForm()
        BO_LOAD_Click(BO_LOAD, Nothing)

        AdjustLowerPanel(False)

        LoadSpoolFile_Activated(Nothing, Nothing)


        LoadCombo()
        AddHandler CmbDesign.SelectedIndexChanged, AddressOf Me.CmbDesign_SelectedIndexChanged
        AddHandler Me.MainForm.cmbDesign.ToolValueChanged, AddressOf Me.cmbDesign_ToolValueChanged

    End Sub

    ''' <summary>
    ''' Copies the main window's design choice into CmbDesign, whose handler then reloads.
    ''' LoadComboDesign fills both lists from the same rows in the same order, so equal indexes mean
    ''' the same design.
    ''' </summary>
    Private Sub cmbDesign_ToolValueChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolEventArgs)
        Me.CmbDesign.SelectedIndex = MainForm.cmbDesign.SelectedIndex
    End Sub

#Region "Load ComboBox Values"
    ''' <summary>
    ''' Fills the type list in the order PopulateFieldDescription and AutoSave rely on, then builds
    ''' the format list with nothing selected.
    ''' </summary>
    Private Sub LoadCombo()

        CmbType.Items.Clear()

        CmbType.Items.Add(MainForm.RegionalSettings.StringOutput(1, 0, "Alpha", "Alpha"))
        CmbType.Items.Add(MainForm.RegionalSettings.StringOutput(1, 0, "Numeric", "Numeric"))
        CmbType.Items.Add(MainForm.RegionalSettings.StringOutput(1, 0, "Date", "Date"))

        LoadComboFormat(Nothing)

    End Sub

    ''' <summary>
    ''' Rebuilds the format list from MainForm.InputConfigSection with an empty first entry, keeping
    ''' keys that end with the current language code. An entry's value is its key without the last
    ''' two characters, so 'FMT1EN' with language 'EN' gives 'FMT1'. inputFormatKey selects the
    ''' matching entry, or nothing when none matches. A Hashtable has no fixed order, so the entries
    ''' after the first may come in any order.
    ''' </summary>
    Private Sub LoadComboFormat(ByVal inputFormatKey As String)
        ' Clearing DataSource first lets DisplayMember and ValueMember be set before the new list
        ' is bound.
        CmdFormatField.DataSource = Nothing
        CmdFormatField.DisplayMember = "DisplayMember"
        CmdFormatField.ValueMember = "ValueMember"
        Dim arrayOutputFields As New ArrayList()
        Dim Lang As String = MainForm.Param.Language_TMP
        Dim fieldClassElement As New InputFormatFieldClass()
        arrayOutputFields.Add(fieldClassElement)
        Dim configSection As Hashtable = MainForm.InputConfigSection
        Dim elementToSelect As InputFormatFieldClass = Nothing

        For Each Element As DictionaryEntry In configSection
            If Not Element.Key.ToString.EndsWith(Lang) Then
                Continue For
            End If
            Dim fieldClassElementTmp As New InputFormatFieldClass()
            fieldClassElementTmp.DisplayMember = Element.Value.ToString()
            fieldClassElementTmp.ValueMember = Element.Key.ToString().Substring(0, Element.Key.ToString().Length - 2)
            arrayOutputFields.Add(fieldClassElementTmp)
            If Not (inputFormatKey = fieldClassElementTmp.ValueMember) Then
                Continue For
            End If
            elementToSelect = fieldClassElementTmp
        Next
        CmdFormatField.DataSource = arrayOutputFields
        If (elementToSelect IsNot Nothing) Then
            CmdFormatField.SelectedItem = elementToSelect
        Else
            CmdFormatField.SelectedIndex = -1
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Fills CmbDesign and the main window's design combo from one recordset, taking field 0 as the
    ''' name and field 1 as the id and skipping blank names. It then selects the design whose id
    ''' equals DSGValue, or none. FillingDesigns suppresses CmbDesign_SelectedIndexChanged during
    ''' the fill. An exception ends the fill silently and leaves the lists as far as they got.
    ''' </summary>
    Public Sub LoadComboDesign()

        Try
            Dim myList As New List(Of GUI.ComboBoxValue)
            Dim rowId = -1, selectedRow = -1
            FillingDesigns = True
            CmbDesign.DataSource = Nothing
            MainForm.cmbDesign.ValueList.ValueListItems.Clear()
            Record = Design_Renamed.RecordReadForCombo()
            If Not Record.BOF AndAlso Not Record.EOF Then
                Record.MoveFirst()
                Do While Not Record.EOF
                    If Trim(Record.Fields(0).Value).Length > 0 Then
                        Dim designValue As New GUI.ComboBoxValue()
                        designValue.DisplayValue = Record.Fields(0).Value
                        designValue.DataValue = Convert.ToInt32(Record.Fields(1).Value)
                        myList.Add(designValue)
                        Dim newItem As New Infragistics.Win.ValueListItem()
                        newItem.DataValue = Convert.ToInt32(Record.Fields(1).Value)
                        newItem.DisplayText = Record.Fields(0).Value
                        MainForm.cmbDesign.ValueList.ValueListItems.Add(newItem)
                        ' rowId counts only the kept rows, so it is the index the design has in
                        ' both lists.
                        rowId += 1
                        If (DSGValue > 0) AndAlso (DSGValue = designValue.DataValue) Then
                            selectedRow = rowId
                        End If
                    End If
                    Record.MoveNext()
                Loop
            End If
            CmbDesign.DisplayMember = "DisplayValue"
            CmbDesign.ValueMember = "DataValue"
            CmbDesign.DataSource = myList
            CmbDesign.SelectedIndex = selectedRow
            MainForm.cmbDesign.SelectedIndex = selectedRow
            If CmbDesign.SelectedIndex > -1 Then
                Me.BO_LOAD.Enabled = True
                Me.BO_SAVE.Enabled = False
                Me.BO_PROP.Enabled = True
                Me.BO_DESIGN.Enabled = True
            End If

        Catch
        End Try
        ' Reset after the Try, so a failed fill cannot leave design changes ignored.
        FillingDesigns = False

    End Sub

    ''' <summary>
    ''' Refills the design lists after FrmDesignOnly closes so a design it added shows up. DSGValue
    ''' decides which one is selected.
    ''' </summary>
    Private Sub BO_PROP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BO_PROP.Click

        Dim dialog As New FrmDesignOnly
        dialog.ShowDialog(Me)
        LoadComboDesign()

    End Sub

    ''' <summary>
    ''' Makes the combo's design current in DSGValue before FrmDesign opens.
    ''' </summary>
    Private Sub BO_DESIGN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BO_DESIGN.Click
        Design_Renamed.RecordRead(CmbDesign.SelectedValue)
        DSGValue = Design_Renamed.Id
        Dim dialog As New GUI.FrmDesign
        dialog.ShowDialog(Me)

    End Sub

    ''' <summary>
    ''' Loading needs a chosen design; with none, the click does nothing.
    ''' </summary>
    Private Sub BO_LOAD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BO_LOAD.Click
        If (Me.CmbDesign.SelectedIndex <> -1) Then
            LoadSpoolFile_Renamed()
        End If
    End Sub

    ''' <summary>
    ''' Creates a field from the ruler selection. SetGlobalsDueToRuler sets the column range, then
    ''' the row's area, page, area line and report text are set and FrmField opens in New mode.
    ''' After OK, dataGridView1_CellClick redraws the ruler when Check1 is on, and CurrLine then
    ''' goes back to the page line.
    ''' </summary>
    Private Sub OPCNEWFR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPCNEWFR.Click
        If dataGridView1.SelectedRows.Count = 0 Then Exit Sub
        SetGlobalsDueToRuler()
        DSGValue = Design_Renamed.RecordReadFromCombo(CmbDesign.Text)
        Dim selRow As DataGridViewRow = dataGridView1.SelectedRows(0)
        ARValue = ConvertToInt32(selRow.Cells(2).Value)
        CurrPage = ConvertToInt32(selRow.Cells(0).Value)
        CurrLine = ConvertToInt32(selRow.Cells(3).Value)
        LineContent = selRow.Cells(4).Value.ToString
        FIValue = 0
        GloStatusField = "New"
        Dim fr As New FrmField
        If fr.ShowDialog(Me) = DialogResult.OK Then
            dataGridView1_CellClick(Nothing, Nothing)
        End If
        If dataGridView1.SelectedRows.Count = 0 Then Exit Sub
        selRow = dataGridView1.SelectedRows(0)
        CurrPage = ConvertToInt32(selRow.Cells(0).Value)
        CurrLine = ConvertToInt32(selRow.Cells(1).Value)
        ARValue = ConvertToInt32(selRow.Cells(2).Value)

    End Sub

    ''' <summary>
    ''' Edits the field under the first selected ruler cell. A column whose TabRuler slot holds no
    ''' Integer gives n = 0, and then nothing happens. LineContent is rebuilt by joining the ruler
    ''' cells; since the unused cells hold empty strings, this gives the shown line's text.
    ''' </summary>
    Private Sub OPCEDITFR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPCEDITFR.Click
        If Ruler.SelectedCells.Count = 0 Then Exit Sub
        SetGlobalsDueToRuler()
        Dim ColIndex As Integer = Ruler.SelectedCells(0).ColumnIndex
        Dim n As Integer = If(TypeOf TabRuler(ColIndex) Is Integer, DirectCast(TabRuler(ColIndex), Integer), 0)
        If n <= 0 Then Exit Sub
        LineContent = ""
        For i = 0 To MaxColValue - 1
            LineContent &= Ruler(i, 0).Value
        Next
        FIValue = n
        GloStatusField = "Edit"
        Dim fr As New FrmField
        ' As after a new field, the ruler and the panel then show what was saved.
        If fr.ShowDialog(Me) = DialogResult.OK Then
            dataGridView1_CellClick(Nothing, Nothing)
            PopulateFieldDescription()
        End If
    End Sub

    ''' <summary>
    ''' After confirmation, deletes the field under the first selected ruler cell from both field
    ''' tables for the current design and area, then rereads the design's fields.
    ''' </summary>
    Private Sub OPCDELFR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPCDELFR.Click
        If dataGridView1.SelectedRows.Count = 0 Then Exit Sub
        SetGlobalsDueToRuler()
        Dim ColIndex As Integer = Ruler.SelectedCells(0).ColumnIndex
        Dim n As Integer = If(TypeOf TabRuler(ColIndex) Is Integer, DirectCast(TabRuler(ColIndex), Integer), 0)
        If n <= 0 Then Exit Sub

        FIValue = n
        If FIValue <= 0 Then Exit Sub

        If Not MainForm.Messages.Confirmation(MainForm, MainForm.RegionalSettings.StringOutput(2, 13, "", "")) Then Exit Sub
        identifyFieldsObj.RecordDeleteAllForField(DSGValue, ARValue, FIValue)
        DesignerAreasFields_Renamed.RecordDeleteFromField(DSGValue, ARValue, FIValue)
        identifyFieldsObj.RecordRead(DSGValue)
        ' The ruler is redrawn from the database so the deleted field's colors disappear, and the
        ' panel then shows what the ruler holds under the selection.
        SetFieldsDescription()
        PopulateFieldDescription()
    End Sub

    ''' <summary>
    ''' ColStart is the lowest selected column index, and ColEnd is one more than the highest,
    ''' whatever order SelectedCells lists them in: columns 4 to 7 give ColStart 4 and ColEnd 8.
    ''' With no selection the globals keep their previous values.
    ''' </summary>
    Private Sub SetGlobalsDueToRuler()
        If Ruler.SelectedCells.Count = 0 Then Exit Sub
        Dim columns = Ruler.SelectedCells.Cast(Of DataGridViewCell)().Select(Function(cell) cell.ColumnIndex)
        Dim endColumn As Integer = columns.Max() + 1
        Dim startColumn As Integer = columns.Min()
        CurrCol = startColumn
        ColStart = startColumn
        ColEnd = endColumn
    End Sub

    ''' <summary>
    ''' Screen point of the last ruler mouse click, where the ruler menu opens.
    ''' </summary>
    Private pnt As System.Drawing.Point
    Private Sub Ruler_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Ruler.MouseClick
        pnt = Ruler.PointToScreen(e.Location)
    End Sub

    ''' <summary>
    ''' This handler and the next three copy each button's enabled state to the matching toolbar
    ''' tool of the main window, so setting Enabled here keeps both in step.
    ''' </summary>
    Private Sub BO_LOAD_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BO_LOAD.EnabledChanged
        DirectCast(MainForm.LoadButton, ToolBase).SharedProps.Enabled = BO_LOAD.Enabled
    End Sub

    Private Sub BO_SAVE_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BO_SAVE.EnabledChanged
        DirectCast(MainForm.SaveButton, ToolBase).SharedProps.Enabled = BO_SAVE.Enabled
    End Sub

    Private Sub BO_PROP_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BO_PROP.EnabledChanged
        DirectCast(MainForm.PropertiesButton, ToolBase).SharedProps.Enabled = BO_PROP.Enabled
    End Sub

    Private Sub BO_DESIGN_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BO_DESIGN.EnabledChanged
        DirectCast(MainForm.DesignButton, ToolBase).SharedProps.Enabled = BO_DESIGN.Enabled
    End Sub

    Private Sub BoExit_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoExit.EnabledChanged

    End Sub

    Private Sub CmbDesign_QueryContinueDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.QueryContinueDragEventArgs) Handles CmbDesign.QueryContinueDrag
    End Sub

    Private Sub Ruler_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Ruler.KeyPress

    End Sub

    ''' <summary>
    ''' With chkAutoSave on and a field shown, the panel is first saved to the field FieldIdIndex
    ''' still points at, before the clicked cell's field replaces it. A right click then opens
    ''' RulerMenuStrip at pnt.
    ''' </summary>
    Private Sub Ruler_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles Ruler.CellMouseClick
        Console.WriteLine("Click")
        If (chkAutoSave.Checked AndAlso Not txtField.Text.Trim() = "") Then
            AutoSave()
        End If

        If (e.RowIndex < 0 OrElse e.ColumnIndex < 0) Then
            Return
        End If

        SetGlobalsDueToRuler()
        PopulateFieldDescription()

        If Not e.Button = Windows.Forms.MouseButtons.Right Then
            Return
        Else
            RulerMenuStrip.Show(pnt)
        End If
    End Sub

    ''' <summary>
    ''' Entering a cell by keyboard or mouse does the same save and panel refresh as a click.
    ''' </summary>
    Private Sub Ruler_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Ruler.CellEnter
        Console.WriteLine("Click")


        If (chkAutoSave.Checked AndAlso Not txtField.Text.Trim() = "") Then
            AutoSave()
        End If

        If (e.RowIndex < 0 OrElse e.ColumnIndex < 0) Then
            Return
        End If

        SetGlobalsDueToRuler()
        PopulateFieldDescription()

    End Sub

    ''' <summary>
    ''' Clears the field panel for the newly entered row, then reads the row and redraws the ruler
    ''' through dataGridView1_CellClick. The ruler range is taken from any ruler cells still
    ''' selected.
    ''' </summary>
    Private Sub dataGridView1_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dataGridView1.CellEnter
        txtField.Text = ""
        txtArea.Text = ""
        NumFraction.Text = ""
        PosEnd.Text = ""
        CmbType.SelectedIndex = -1
        LoadComboFormat(Nothing)
        dataGridView1_CellClick(Nothing, Nothing)
        SetGlobalsDueToRuler()
    End Sub


    Private Sub CmbDesign_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbDesign.SelectedIndexChanged

    End Sub

    Private Sub txtArea_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtArea.TextChanged

    End Sub

    Private Sub LoadSpoolFileControl_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter

    End Sub

    Private Sub LoadSpoolFileControl_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged

    End Sub

    Private Sub dataGridView1_ColumnToolTipTextChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dataGridView1.ColumnToolTipTextChanged

    End Sub

    ''' <summary>
    ''' Shows a tooltip only over area cells in column 2: the area's name, then one line per
    ''' criterion record with scan, format, page range, line range and position, placed at the
    ''' cell's lower right. Other columns and blank cells show an empty tip, replacing the previous
    ''' one. The event's own text is not used; toolTip1 is shown directly.
    ''' </summary>
    Private Sub dataGridView1_CellToolTipTextNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellToolTipTextNeededEventArgs) Handles dataGridView1.CellToolTipTextNeeded
        Dim rect As Rectangle = dataGridView1.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, False)

        If e.ColumnIndex <> 2 Then
            toolTip1.Show("", Me, dataGridView1.Location.X + rect.X + rect.Size.Width, dataGridView1.Location.Y + rect.Y + rect.Size.Height)
            Return
        End If

        If (e.RowIndex <= -1 OrElse dataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString().Trim() = "") Then
            toolTip1.Show("", Me, dataGridView1.Location.X + rect.X + rect.Size.Width, dataGridView1.Location.Y + rect.Y + rect.Size.Height)
            Return
        End If

        areaDefObj.RecordCriteria(DSGValue, Integer.Parse(dataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString()))
        areaDefObj.AreaIndex = 1

        If areaDefObj Is Nothing Then
            toolTip1.Show("", Me, dataGridView1.Location.X + rect.X + rect.Size.Width, dataGridView1.Location.Y + rect.Y + rect.Size.Height)
            Return
        End If

        Dim content As String = ""
        While (areaDefObj.AreaIndex <= areaDefObj.AreaCount)

            If (content = "") Then
                content = areaDefObj.Name & System.Environment.NewLine
            End If
            content = content & areaDefObj.[CriteriaNumber].ToString() & " [" & areaDefObj.AreaScan & "] [" & areaDefObj.IDFFMT & "] Page " & areaDefObj.PageFrom.ToString() & " - " & areaDefObj.PageTo.ToString() & " Line " & areaDefObj.LineFrom.ToString() & " - " & areaDefObj.LineTo.ToString() & " Pos " & areaDefObj.LineOfPos.ToString()
            content = content & System.Environment.NewLine
            areaDefObj.AreaIndex += 1
        End While

        toolTip1.Show(content, Me, dataGridView1.Location.X + rect.X + rect.Size.Width, dataGridView1.Location.Y + rect.Y + rect.Size.Height)
    End Sub

    Private Sub toolStrip1_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)

    End Sub

    Private Sub Label7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.Click

    End Sub

    Private Sub CmdFormatField_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdFormatField.SelectedIndexChanged
    End Sub




    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' Stores the panel into the field identifyFieldsObj points at.
        AutoSave()
        ' Toggling Check1 redraws the ruler with the saved values. It reads the area's fields
        ' again, so FieldIdIndex is put back on the field the panel shows, for the next Save.
        Dim shownField As Integer = identifyFieldsObj.FieldIdIndex
        If (Check1.Checked) Then
            Check1.Checked = False
            Check1.Checked = True
        End If
        identifyFieldsObj.FieldIdIndex = shownField

    End Sub

    ''' <summary>
    ''' Copies the panel into the current field of identifyFieldsObj and saves it. NewFieldId is
    ''' given FieldId and PosStart is left untouched, while Length follows the new end, so start 5
    ''' and end 12 give 8. Val reads an empty end or fraction box as 0. A type position outside 0 to
    ''' 2 stores a space, and no chosen format stores an empty string.
    ''' </summary>
    Protected Sub AutoSave()

        identifyFieldsObj.DesignId = DSGValue
        identifyFieldsObj.AreaNumber = ARValue
        identifyFieldsObj.NewFieldId = identifyFieldsObj.FieldId
        identifyFieldsObj.PosEnd = CInt(Fix(Val(PosEnd.Text)))
        identifyFieldsObj.Length = identifyFieldsObj.PosEnd - identifyFieldsObj.PosStart + 1
        identifyFieldsObj.NumFraction = CInt(Fix(Val(NumFraction.Text)))

        Select Case CmbType.SelectedIndex

            Case 0
                identifyFieldsObj.TypeField = "A"

            Case 1
                identifyFieldsObj.TypeField = "N"

            Case 2
                identifyFieldsObj.TypeField = "D"

            Case Else
                identifyFieldsObj.TypeField = " "

        End Select
        If (CmdFormatField.SelectedIndex = -1 OrElse CmdFormatField.SelectedValue Is Nothing) Then
            identifyFieldsObj.FormatField = ""
        Else
            identifyFieldsObj.FormatField = CmdFormatField.SelectedValue.ToString()
        End If

        identifyFieldsObj.RecordUpdate()

    End Sub

    ''' <summary>
    ''' Refuses when FieldIdIndex is above 1 after RecordReadForArea. Otherwise it splits the
    ''' selected line into fields and, when Check1 is checked, redraws the ruler by turning Check1
    ''' off and on.
    ''' </summary>
    Private Sub btnAutoGenerateFields_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAutoGenerateFields.Click
        identifyFieldsObj.RecordReadForArea(DSGValue, ARValue)
        If (identifyFieldsObj.FieldIdIndex > 1) Then
            MessageBox.Show("Fields are already presents")
            Return
        End If
        AutoGenerateFields()
        MessageBox.Show("Fields has been created successfully")
        If (Check1.Checked = False) Then
            Return
        End If
        Check1.Checked = False
        Check1.Checked = True
    End Sub
End Class
