' Loads a fixed-width spool file from the temp folder for the design chosen in CmbDesign and shows
' its lines in a list view and in dataGridView1. The user can then mark runs of consecutive lines
' as numbered lines of an area and place fields on them. Each line is parsed into a SpoolType in
' DataSpool and a SpoolRow bound to the grid. Area actions relabel grid cells and call UpdateTab
' or DeleteTab so that DataSpool stays in step for the page in CurrPage; saving writes DataSpool
' back in the same layout and reloads. The Ruler grid shows the selected line one character per
' column, paints the positions of the area's fields and maps each column to a field id through
' TabRuler. Handlers and dialogs share values such as DSGValue, ARValue, ARLine, FIValue, CurrPage
' and LineContent, so each handler sets them from the selected row before opening a dialog and
' reads them back afterwards.
Imports System.ComponentModel
Imports PC_Designer.CLS

Public Partial Class LoadSpoolFile
	Inherits Form

#Region "Declaration"
    ''' <summary>
    ''' Supplies the regional strings, messages and parameters (including the temp folder path) used
    ''' across the form; it is taken from the global holder when the form is built.
    ''' </summary>
    Private ReadOnly MainForm As GUI.MainForm
    ''' <summary>
    ''' These helper objects are created in LoadSpoolFile_Load, so no handler may use them before
    ''' the form has loaded.
    ''' </summary>
    Private AreaDef_Renamed As CLS.AreaDef
    ''' <summary>
    ''' Distinct from the shared CurrPage and CurrLine, which are the values that UpdateTab,
    ''' DeleteTab and RowOnCurrPage compare against.
    ''' </summary>
    Private CurrentLine As Integer
    Private CurrentPage As Integer
    ''' <summary>
    ''' One SpoolType per loaded line, in file order: line n sits at index n - 1, and the array
    ''' holds one element more than the lines read. SaveSpoolFile writes the file from it element by
    ''' element.
    ''' </summary>
    Private DataSpool() As SpoolType
    Private Design_Renamed As CLS.Design
    Private DesignerAreasFields_Renamed As CLS.DesignerAreasFields
    Private Files_Renamed As CLS.Files
    ''' <summary>
    ''' Class-level counter used by SetFieldsDescription, UpdateTab, DeleteTab and SaveSpoolFile. A
    ''' loop that calls UpdateTab or DeleteTab must use its own local counter, because those calls
    ''' reset and advance this one.
    ''' </summary>
    Private i As Integer
    Private Identify_Renamed As CLS.Identify
    Private IdentifyFields_Renamed As CLS.IdentifyFields
    Private IdentifyParent_Renamed As CLS.IdentifyParent
    Public LINEA As String
    Private OutputDesign_Renamed As CLS.OutputDesign
    Private Record As ADODB.Recordset
    Private RulerTitle As String
    Private SinColSel As Boolean
    ''' <summary>
    ''' Indexed by 0-based ruler column, it holds the boxed id of the field painted on that column,
    ''' or Nothing. It is resized to MaxColValue + 1 elements at the end of each load, and readers
    ''' treat anything that is not an Integer as field 0.
    ''' </summary>
    Private TabRuler As Object()
    Private ValidateString As CLS.StringManipulation
    Private pnt As Point

#End Region

#Region "Function"

#Region "Definition"
    ''' <summary>
    ''' One parsed spool line, kept as text in file order. The field widths are 6, 3, 8, 4, 4, 6 and
    ''' 3 characters, followed by the report text. SOPAGN is compared with CurrPage and SOPLNN with
    ''' the grid's line number; SORAREA and SOALIN hold the area id and the line within the area,
    ''' both "0" when the line has no area.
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
    End Class
#End Region

#Region "Initialize"

    ''' <summary>
    ''' Only the global main form is captured here; the helper objects and control captions are set
    ''' up later, from LoadSpoolFile_Load.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        MainForm = GlobalVar.GetGlobalVar().MainFormDisplay
    End Sub

    ''' <summary>
    ''' Sets captions from the regional strings, keeps the load, save, properties and design buttons
    ''' disabled until a design is selected, and fills CmbDesign. It runs before the
    ''' SelectedIndexChanged handler is attached, so the selection made by LoadComboDesign does not
    ''' trigger a load.
    ''' </summary>
    Private Sub InitializeForm()
        SetGrid(1)
        Label6.Text = MainForm.RegionalSettings.StringOutput(1, 0, Name, "Label6")
        Text = MainForm.RegionalSettings.StringOutput(1, 0, "MainMenu", "ITM00011")
        BO_LOAD.Text = MainForm.RegionalSettings.StringOutput(1, 0, "BO_LOAD","BO_LOAD")
        BO_SAVE.Text = MainForm.RegionalSettings.StringOutput(1, 0, "BO_SAVE","BO_SAVE")
        BO_PROP.Text = MainForm.RegionalSettings.StringOutput(1, 0, "BO_PROP","BO_PROP")
        BO_DESIGN.Text = MainForm.RegionalSettings.StringOutput(1, 0, "BO_DESIGN","BO_DESIGN")
        BoExit.Text = MainForm.RegionalSettings.StringOutput(2, 1, "", "")

        OPCNEWA.Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmCheckRuler","OPCNEWA")
        OPCEDITA.Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmCheckRuler","OPCEDITA")
        OPCDELA.Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmCheckRuler","OPCDELA")
        OPCINSA.Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmCheckRuler","OPCINSA")
        OPCCLEA.Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmCheckRuler","OPCCLEA")

        OPCNEWF.Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmCheckRuler","OPCNEWF")
        OPCEDITF.Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmCheckRuler","OPCEDITF")
        OPCDELF.Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmCheckRuler","OPCDELF")
        OPCPARENT.Text = MainForm.RegionalSettings.StringOutput(1, 0, "AreaRel","AreaRel")

        Check1.Text = MainForm.RegionalSettings.StringOutput(1, 0, "DetailFiledI","DetailFiledI")

        OPCNEWF.Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmCheckRuler","OPCNEWF")
        OPCDELF.Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmCheckRuler","OPCDELF")
        OPCEDITF.Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmCheckRuler","OPCEDITF")

        SpoolGrid.Columns(0).Text = MainForm.RegionalSettings.StringOutput(1, 0, "Pag","Pag")
        SpoolGrid.Columns(1).Text = MainForm.RegionalSettings.StringOutput(1, 0, "Line","Line")
        SpoolGrid.Columns(5).Text = MainForm.RegionalSettings.StringOutput(1, 0, "Area","Area")
        SpoolGrid.Columns(6).Text = MainForm.RegionalSettings.StringOutput(1, 0, "Line","Line")
        SpoolGrid.Columns(7).Text = MainForm.RegionalSettings.StringOutput(1, 0, "Report","Report")

        lblFieldDesc.Text = MainForm.RegionalSettings.StringOutput(1, 0, "FieldName","FieldName")
        lblAreaDesc.Text = MainForm.RegionalSettings.StringOutput(1, 0, "Area","Area")
        RulerTitle = ""
        Application.DoEvents()
        i = 0
        ' RulerTitle gets one " |" per column of MaxColValue, so 3 columns give " | | |".
        While i <= MaxColValue - 1
            RulerTitle += " |"
            i += 1
        End While
        Check1.Visible = False
        BO_LOAD.Enabled = False
        BO_SAVE.Enabled = False
        BO_PROP.Enabled = False
        BO_DESIGN.Enabled = False
        LoadComboDesign()

        ' The spool list is usable only while a design id above 0 is current.
        If DSGValue <= 0 Then
            SpoolGrid.Enabled = False
        Else
            SpoolGrid.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Applies captions and widths to SpoolGrid; columns 3 to 5 get width 0 and are hidden. The
    ''' values 1 and 2 do the same thing, and any other value changes nothing. Widths are given in
    ''' twips and converted to pixels.
    ''' </summary>
    Private Sub SetGrid(ByVal x As Integer)
        If x = 1 Then
            SpoolGrid.Columns(1).Text = MainForm.RegionalSettings.StringOutput(1, 0, "Pag","Pag")
            SpoolGrid.Columns(2).Text = MainForm.RegionalSettings.StringOutput(1, 0, "Line","Line")
            SpoolGrid.Columns(6).Text = MainForm.RegionalSettings.StringOutput(1, 0, "Area","Area")
            SpoolGrid.Columns(7).Text = MainForm.RegionalSettings.StringOutput(1, 0, "Line","Line")
            SpoolGrid.Columns(8).Text = MainForm.RegionalSettings.StringOutput(1, 0, "Report","Report")

            SpoolGrid.Columns(1).Width = CInt(Fix(Compatibility.VB6.Support.TwipsToPixelsX(799.93)))
            SpoolGrid.Columns(2).Width = CInt(Fix(Compatibility.VB6.Support.TwipsToPixelsX(899.71)))
            SpoolGrid.Columns(3).Width = 0
            SpoolGrid.Columns(4).Width = 0
            SpoolGrid.Columns(5).Width = 0
            SpoolGrid.Columns(6).Width = CInt(Fix(Compatibility.VB6.Support.TwipsToPixelsX(1200.75)))
            SpoolGrid.Columns(7).Width = CInt(Fix(Compatibility.VB6.Support.TwipsToPixelsX(899.71)))
            SpoolGrid.Columns(8).Width = CInt(Fix(Compatibility.VB6.Support.TwipsToPixelsX(29300.03)))
        End If

        If x = 2 Then
            SpoolGrid.Columns(1).Text = MainForm.RegionalSettings.StringOutput(1, 0, "Pag","Pag")
            SpoolGrid.Columns(2).Text = MainForm.RegionalSettings.StringOutput(1, 0, "Line","Line")
            SpoolGrid.Columns(6).Text = MainForm.RegionalSettings.StringOutput(1, 0, "Area","Area")
            SpoolGrid.Columns(7).Text = MainForm.RegionalSettings.StringOutput(1, 0, "Line","Line")
            SpoolGrid.Columns(8).Text = MainForm.RegionalSettings.StringOutput(1, 0, "Report","Report")

            SpoolGrid.Columns(1).Width = CInt(Fix(Compatibility.VB6.Support.TwipsToPixelsX(799.93)))
            SpoolGrid.Columns(2).Width = CInt(Fix(Compatibility.VB6.Support.TwipsToPixelsX(899.71)))
            SpoolGrid.Columns(3).Width = 0
            SpoolGrid.Columns(4).Width = 0
            SpoolGrid.Columns(5).Width = 0
            SpoolGrid.Columns(6).Width = CInt(Fix(Compatibility.VB6.Support.TwipsToPixelsX(1200.75)))
            SpoolGrid.Columns(7).Width = CInt(Fix(Compatibility.VB6.Support.TwipsToPixelsX(899.71)))
            SpoolGrid.Columns(8).Width = CInt(Fix(Compatibility.VB6.Support.TwipsToPixelsX(29300.03)))
        End If
    End Sub

    ''' <summary>
    ''' Reapplies the same widths as SetGrid each time the form is activated, so the hidden columns
    ''' stay at width 0.
    ''' </summary>
    Private Sub LoadSpoolFile_Activated(ByVal sender As Object, ByVal e As EventArgs)
        SpoolGrid.Columns(1).Width = CInt(Fix(Compatibility.VB6.Support.TwipsToPixelsX(799.93)))
        SpoolGrid.Columns(2).Width = CInt(Fix(Compatibility.VB6.Support.TwipsToPixelsX(899.71)))
        SpoolGrid.Columns(3).Width = 0
        SpoolGrid.Columns(4).Width = 0
        SpoolGrid.Columns(5).Width = 0
        SpoolGrid.Columns(6).Width = CInt(Fix(Compatibility.VB6.Support.TwipsToPixelsX(1200.75)))
        SpoolGrid.Columns(7).Width = CInt(Fix(Compatibility.VB6.Support.TwipsToPixelsX(899.71)))
        SpoolGrid.Columns(8).Width = CInt(Fix(Compatibility.VB6.Support.TwipsToPixelsX(29300.03)))
    End Sub

#End Region

#Region "Ruler Handling"

    ''' <summary>
    ''' Shows or hides the ruler panel and resizes groupBox2 to match: 180 pixels high with the
    ''' panel, 50 without it.
    ''' </summary>
    Private Sub AdjustLowerPanel(ByVal visible As Boolean)
        panel2.Visible = visible
        If visible Then
            groupBox2.Size = New Size(groupBox2.Width, 180)
        Else
            groupBox2.Size = New Size(groupBox2.Width, 50)

        End If
    End Sub

    ''' <summary>
    ''' Called both as an event handler and directly by dataGridView1_CellClick with Nothing
    ''' arguments, which it never reads. Without a selected row nothing changes, not even the panel.
    ''' </summary>
    Private Sub Check1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim flagreadcurrvalue As Boolean = False
        For Each row As DataGridViewRow In dataGridView1.SelectedRows
            CurrentPage = ConvertToInt32(DirectCast(row.Cells(0).Value, String))
            CurrentLine = ConvertToInt32(DirectCast(row.Cells(1).Value, String))
            ARValue = ConvertToInt32(DirectCast(row.Cells(2).Value, String))
            flagreadcurrvalue = True
        Next

        If flagreadcurrvalue Then
            AdjustLowerPanel(Check1.Checked)
            If Check1.Checked Then
                SetFieldsDescription()
            Else
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns 0 instead of throwing. Convert.ToInt32 turns Nothing into 0 itself, while text such
    ''' as " " (the blank written into cleared area cells) or "abc" raises a format error that is
    ''' caught; "12" gives 12.
    ''' </summary>
    Private Function ConvertToInt32(ByVal s As String) As Integer
        Dim retint As Integer = 0
        Try
            retint = Convert.ToInt32(s)
        Catch
        End Try
        Return retint
    End Function

    ''' <summary>
    ''' Rebuilds the ruler for the selected row: one column per character position up to
    ''' MaxColValue, the row's report text one character per cell, and the area's fields painted
    ''' black on the positions they occupy. LinValue takes the row's area line from cell 3, and only
    ''' fields whose Line equals it are painted. The method exits early, leaving the ruler empty,
    ''' when no row is selected, the area has no fields or the text is blank.
    ''' </summary>
    Public Sub SetFieldsDescription()
        Ruler.Columns.Clear()
        Ruler.Rows.Clear()
        Dim m As Integer
        Dim s As String
        Dim lineText As String = ""
        Dim flagreadcurrvalue As Boolean = False
        For Each row As DataGridViewRow In dataGridView1.SelectedRows
            lineText = DirectCast(row.Cells(4).Value, String)
            LinValue = ConvertToInt32(DirectCast(row.Cells(3).Value, String))
            flagreadcurrvalue = True
        Next

        If Not flagreadcurrvalue Then
            Exit Sub
        End If
        ' Loads the fields of area ARValue in design DSGValue, so ARValue must already hold the
        ' selected row's area; every caller sets it first.
        IdentifyFields_Renamed.RecordReadForArea(DSGValue, ARValue)
        If IdentifyFields_Renamed.FieldIdCount < 1 Then
            Exit Sub
        End If

        If lineText.Trim().Length = 0 Then
            Exit Sub
        End If
        For m = 0 To MaxColValue - 1
            Me.Ruler.Columns.Add("", (m + 1).ToString())
            Me.Ruler.Columns(m).Width = 25
            ' Ids of the line shown before are dropped, so only this line's fields are found.
            Me.TabRuler(m) = Nothing
        Next

        Me.Ruler.Rows.Add()
        ' The text is never longer than the column count, because MaxColValue is set to the
        ' longest report text of the load, so each character has a cell.
        For m = 0 To lineText.Length - 1
            s = lineText.Substring(m, 1)
            Me.Ruler.Item(m, 0).Value = s
        Next
        IdentifyFields_Renamed.FieldIdIndex = 1
        ' Steps FieldIdIndex from 1 to FieldIdCount and reads Line, PosStart, PosEnd and FieldId
        ' at each step.
        While IdentifyFields_Renamed.FieldIdIndex <= IdentifyFields_Renamed.FieldIdCount
            If LinValue = IdentifyFields_Renamed.Line Then
                ' Positions are 1-based: a field at positions 5 to 8 paints cells 4 to 7 and
                ' stores its id in TabRuler(4) through TabRuler(7). Only positions 1 to
                ' MaxColValue - 1 are painted.
                For i = IdentifyFields_Renamed.PosStart To IdentifyFields_Renamed.PosEnd
                    If i < MaxColValue AndAlso i > 0 Then
                        Try
                            Me.Ruler.Item(i - 1, 0).Style.BackColor = Color.Black
                            Me.Ruler.Item(i - 1, 0).Style.ForeColor = Color.White
                        Catch
                        End Try
                        Me.TabRuler(i - 1) = IdentifyFields_Renamed.FieldId
                    End If
                Next
            End If
            IdentifyFields_Renamed.FieldIdIndex += 1
        End While
    End Sub

    ''' <summary>
    ''' Reads the page, line and area of the selected row into the shared values, refreshes the
    ''' ruler when Check1 is ticked, and clears FIValue. A design must be selected in CmbDesign;
    ''' otherwise an error message is shown. Other handlers call it with Nothing arguments, which it
    ''' does not read.
    ''' </summary>
    Private Sub dataGridView1_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        Dim flagreadcurrvalue As Boolean
        If CmbDesign.SelectedIndex = -1 Then
            MainForm.Messages.Error_Renamed(MainForm, MainForm.RegionalSettings.StringOutput(2, 15, "", ""))
            Exit Sub
        End If

        flagreadcurrvalue = False
        For Each row As DataGridViewRow In dataGridView1.SelectedRows
            CurrPage = ConvertToInt32(DirectCast(row.Cells(0).Value, String))
            CurrLine = ConvertToInt32(DirectCast(row.Cells(1).Value, String))
            ARValue = ConvertToInt32(DirectCast(row.Cells(2).Value, String))
            flagreadcurrvalue = True
        Next
        If Not flagreadcurrvalue Then
            Exit Sub
        End If

        If Check1.Checked Then
            Check1_CheckedChanged(Nothing, Nothing)
        End If
        FIValue = 0
    End Sub

    Private Sub BoExit_Click(ByVal sender As Object, ByVal e As EventArgs)
        Close()
    End Sub

    ''' <summary>
    ''' Shows the field under the first selected ruler cell, and its area, in txtField and txtArea
    ''' by scanning the area's fields for the id that TabRuler holds for that column. When no field
    ''' matches, both boxes keep their previous text. It relies on SetFieldsDescription having
    ''' loaded IdentifyFields for the current area.
    ''' </summary>
    Private Sub PopulateFieldDescription()
        IdentifyFields_Renamed.FieldIdIndex = 1
        While IdentifyFields_Renamed.FieldIdIndex <= IdentifyFields_Renamed.FieldIdCount
            If Ruler.SelectedCells.Count = 0 Then
                Exit Sub
            End If
            Dim ColumnId As Integer = Ruler.SelectedCells(0).ColumnIndex
            Dim FieldId As Integer = If(TypeOf TabRuler(ColumnId) Is Integer, DirectCast(TabRuler(ColumnId), Integer), 0)

            If IdentifyFields_Renamed.FieldId = FieldId Then
                txtField.Text = CStr(IdentifyFields_Renamed.FieldId) & " - " & IdentifyFields_Renamed.FieldName

                AreaDef_Renamed.RecordReadOneRecord(DSGValue, ARValue)
                txtArea.Text = CStr(AreaDef_Renamed.Id) & " - " & AreaDef_Renamed.Name
                Exit Sub
            Else
                IdentifyFields_Renamed.FieldIdIndex += 1
            End If
        End While
    End Sub

#End Region

#Region "Field Handling"

    ''' <summary>
    ''' Opens FrmField with FIValue cleared. If FIValue is above 0 afterwards, that field is deleted
    ''' after confirmation, with all its records for this design and area, and the design's field
    ''' list is reloaded. The method then re-reads the selected row and repaints the ruler when
    ''' Check1 is ticked.
    ''' </summary>
    Private Sub OPCDELF_Click(ByVal sender As Object, ByVal e As EventArgs)
        FIValue = 0
        Dim resdialog As DialogResult = (New FrmField).ShowDialog(Me)
        If resdialog <> DialogResult.OK Then
        Else
            SetFieldsDescription()
        End If
        If FIValue > 0 Then
            If MainForm.Messages.Confirmation(MainForm, MainForm.RegionalSettings.StringOutput(2, 13, "", "")) Then
                IdentifyFields_Renamed.RecordDeleteAllForField(DSGValue, ARValue, FIValue)
                IdentifyFields_Renamed.RecordRead(DSGValue)
            End If
        End If
        ' Re-reads page, line and area from the selected row before the redraw, so the ruler uses
        ' the row's values whatever the dialog left in the shared values.
        For Each row As DataGridViewRow In dataGridView1.SelectedRows
            CurrPage = ConvertToInt32(DirectCast(row.Cells(0).Value, String))
            CurrLine = ConvertToInt32(DirectCast(row.Cells(1).Value, String))
            ARValue = ConvertToInt32(DirectCast(row.Cells(2).Value, String))
        Next
        If Check1.Checked Then
            SetFieldsDescription()
        Else
        End If
        FIValue = 0
    End Sub

    ''' <summary>
    ''' Works like OPCDELF_Click but opens FrmFieldGrid, after loading LineContent with the row's
    ''' report text from cell 4. Nothing happens without a selected row.
    ''' </summary>
    Private Sub OPCEDITF_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim flagreadcurrvalue As Boolean = False
        For Each row As DataGridViewRow In dataGridView1.SelectedRows
            CurrPage = ConvertToInt32(DirectCast(row.Cells(0).Value, String))
            CurrLine = ConvertToInt32(DirectCast(row.Cells(1).Value, String))
            ARValue = ConvertToInt32(DirectCast(row.Cells(2).Value, String))
            LineContent = row.Cells(4).Value.ToString()
            flagreadcurrvalue = True
        Next

        If Not flagreadcurrvalue Then
            Exit Sub
        End If

        FIValue = 0
        Dim resdialog As DialogResult = (New FrmFieldGrid).ShowDialog(Me)
        If resdialog <> DialogResult.OK Then
        Else
            SetFieldsDescription()
        End If
        For Each row As DataGridViewRow In dataGridView1.SelectedRows
            CurrPage = ConvertToInt32(DirectCast(row.Cells(0).Value, String))
            CurrLine = ConvertToInt32(DirectCast(row.Cells(1).Value, String))
            ARValue = ConvertToInt32(DirectCast(row.Cells(2).Value, String))
        Next
        If Check1.Checked Then
            SetFieldsDescription()
        Else
        End If
        FIValue = 0
    End Sub

    ''' <summary>
    ''' Adds a field to the first selected row's area. It sets the design from the combo text, takes
    ''' the row's page, line, area and report text, sets FIValue to 0 and GloStatusField to "New",
    ''' then opens FrmField. Exit For limits the read to the first selected row.
    ''' </summary>
    Private Sub OPCNEWF_Click(ByVal sender As Object, ByVal e As EventArgs)
        DSGValue = Design_Renamed.RecordReadFromCombo(CmbDesign.Text)
        Dim selectedRows As DataGridViewSelectedRowCollection = dataGridView1.SelectedRows
        For Each row As DataGridViewRow In selectedRows
            CurrPage = ConvertToInt32(DirectCast(row.Cells(0).Value, String))
            CurrLine = ConvertToInt32(DirectCast(row.Cells(1).Value, String))
            ARValue = ConvertToInt32(DirectCast(row.Cells(2).Value, String))
            LineContent = row.Cells(4).Value.ToString()
            Exit For
        Next
        FIValue = 0
        GloStatusField = "New"
        Dim resdialog As DialogResult = (New FrmField).ShowDialog(Me)
        If resdialog <> DialogResult.OK Then
        Else
            SetFieldsDescription()
        End If
        For Each row As DataGridViewRow In selectedRows
            CurrPage = ConvertToInt32(DirectCast(row.Cells(0).Value, String))
            CurrLine = ConvertToInt32(DirectCast(row.Cells(1).Value, String))
            ARValue = ConvertToInt32(DirectCast(row.Cells(2).Value, String))
            Exit For
        Next
        If Check1.Checked Then
            SetFieldsDescription()
        Else
        End If
        FIValue = 0
    End Sub

#End Region

#Region "Area Handling"

    Public Sub OPCNEWA_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
        Dim gr As DataGridViewSelectedRowCollection = dataGridView1.SelectedRows
        If gr.Count = 0 Then
            Exit Sub
        End If
        Dim currrow As DataGridViewRow = gr(0)

        DSGValue = Design_Renamed.RecordReadFromCombo(CmbDesign.Text)
        FIValue = 0
        CurrPage = ConvertToInt32(DirectCast(currrow.Cells(0).Value, String))
        CurrLine = ConvertToInt32(DirectCast(currrow.Cells(1).Value, String))
        ARValue = ConvertToInt32(DirectCast(currrow.Cells(2).Value, String))
        LineContent = currrow.Cells(4).Value.ToString()

        ARValue = 0
        Call New GUI.FrmArea().ShowDialog(Me)
        If ARValue > 0 AndAlso ARLine > 0 Then
            Dim start As Integer = currrow.Index

            ' The loop counter is local, because UpdateTab resets and advances the class field i.
            For i As Integer = 1 To ARLine
                ' Stops at the last grid row or at the end of the page, as UpdateTab marks only CurrPage.
                If Not RowOnCurrPage(start) Then Exit For
                dataGridView1.Rows(start).Cells(2).Value = ARValue.ToString()
                dataGridView1.Rows(start).Cells(3).Value = i.ToString()

                dataGridView1.Rows(start).Cells(2).Style.ForeColor = Color.Red
                dataGridView1.Rows(start).Cells(3).Style.ForeColor = Color.Red
                UpdateTab(Convert.ToInt32(dataGridView1.Rows(start).Cells(1).Value), Convert.ToInt32(dataGridView1.Rows(start).Cells(2).Value), Convert.ToInt32(dataGridView1.Rows(start).Cells(3).Value))
                start += 1
            Next
            BO_SAVE.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Works like OPCNEWA_Click but uses FrmAreaGridLines and does not first read the row into the
    ''' shared values. CurrPage, which RowOnCurrPage and UpdateTab compare with, is therefore the
    ''' one left by the last row click or context menu.
    ''' </summary>
    Public Sub OPCINSA_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
        Dim gr As DataGridViewSelectedRowCollection = dataGridView1.SelectedRows
        If gr.Count = 0 Then
            Exit Sub
        End If
        Dim currrow As DataGridViewRow = gr(0)


        ARValue = 0
        Call New FrmAreaGridLines().ShowDialog(Me)
        If ARValue <= 0 Then
            Exit Sub
        End If
        Dim start As Integer = currrow.Index
        Dim max As Integer = ARLine
        For i As Integer = 1 To max
            ' Rows past the end of the grid or of the page are skipped, so an area longer than the
            ' remaining rows is cut short.
            If RowOnCurrPage(start) Then
                dataGridView1.Rows(start).Cells(2).Value = ARValue.ToString()
                dataGridView1.Rows(start).Cells(3).Value = i.ToString()

                dataGridView1.Rows(start).Cells(2).Style.ForeColor = Color.Red
                dataGridView1.Rows(start).Cells(3).Style.ForeColor = Color.Red
                UpdateTab(Convert.ToInt32(dataGridView1.Rows(start).Cells(1).Value), Convert.ToInt32(dataGridView1.Rows(start).Cells(2).Value), Convert.ToInt32(dataGridView1.Rows(start).Cells(3).Value))
            End If
            start += 1
        Next
        BO_SAVE.Enabled = True

    End Sub

    Public Sub OPCCLEA_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
        Dim gr As DataGridViewSelectedRowCollection = dataGridView1.SelectedRows
        If gr.Count = 0 Then
            Exit Sub
        End If
        Dim currrow As DataGridViewRow = gr(0)


        If ARValue <= 0 Then
            Exit Sub
        End If

        Dim start As Integer = currrow.Index
        Dim index As Integer = Convert.ToInt32(currrow.Cells(3).Value.ToString())

        Dim key As Integer
        key = ConvertToInt32(DirectCast(currrow.Cells(2).Value, String))

        If index > 1 Then
            While index >= 2
                start -= 1
                index = CInt(Fix(Val(dataGridView1.Rows(start).Cells(3).Value)))
            End While
        End If

        While start < dataGridView1.Rows.Count AndAlso key = ConvertToInt32(DirectCast(dataGridView1.Rows(start).Cells(2).Value, String))
            DeleteTab(ConvertToInt32(DirectCast(dataGridView1.Rows(start).Cells(1).Value, String)), ConvertToInt32(DirectCast(dataGridView1.Rows(start).Cells(2).Value, String)), ConvertToInt32(DirectCast(dataGridView1.Rows(start).Cells(3).Value, String)))
            dataGridView1.Rows(start).Cells(2).Value = " "
            dataGridView1.Rows(start).Cells(3).Value = " "
            start += 1
        End While
        BO_SAVE.Enabled = True
    End Sub

    Private Sub OPCCOPYA_Click(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    Private Sub dataGridView1_CellContextMenuStripNeeded(ByVal sender As Object, ByVal e As DataGridViewCellContextMenuStripNeededEventArgs)
    End Sub

    ''' <summary>
    ''' Right-clicking a row selects it, loads its page, line and area into the shared values, and
    ''' enables the context menu items that fit that row.
    ''' </summary>
    Private Sub dataGridView1_RowContextMenuStripNeeded(ByVal sender As Object, ByVal e As DataGridViewRowContextMenuStripNeededEventArgs)
        dataGridView1.Rows(e.RowIndex).Selected = True
        Dim row As DataGridViewRow = dataGridView1.Rows(e.RowIndex)
        CurrPage = ConvertToInt32(DirectCast(row.Cells(0).Value, String))
        CurrLine = ConvertToInt32(DirectCast(row.Cells(1).Value, String))
        ARValue = ConvertToInt32(DirectCast(row.Cells(2).Value, String))
        SetContextMenu()
    End Sub

    ''' <summary>
    ''' Makes every item visible, then enables items by ARValue. Above 0, the field actions and the
    ''' edit, clear, relate and copy area actions are enabled, but insert is not. At 0, only new and
    ''' insert area are enabled. A row whose area cell is " " or "0" gives 0.
    ''' </summary>
    Private Sub SetContextMenu()
        For Each men As ToolStripItem In contextMenuStrip1.Items
            men.Visible = True
        Next
        If ARValue > 0 Then
            OPCNEWF.Visible = True
            OPCEDITF.Visible = True
            OPCDELF.Visible = True
            OPCNEWF.Enabled = True
            OPCEDITF.Enabled = True
            OPCDELF.Enabled = True
            OPCCLEA.Enabled = True
            OPCINSA.Enabled = False
            OPCNEWA.Enabled = True
            OPCEDITA.Enabled = True
            OPCDELA.Enabled = True
            OPCPARENT.Enabled = True
            OPCCOPYA.Enabled = True
        Else
            OPCNEWF.Enabled = False
            OPCEDITF.Enabled = False
            OPCDELF.Enabled = False
            OPCCLEA.Enabled = False
            OPCINSA.Enabled = True
            OPCNEWA.Enabled = True
            OPCEDITA.Enabled = False
            OPCDELA.Enabled = False
            OPCPARENT.Enabled = False
            OPCCOPYA.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Forwards to the cell click handler, which reads only the current selection.
    ''' </summary>
    Private Sub dataGridView1_CellMouseClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs)
        dataGridView1_CellClick(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Sets the visibility of all menu items, but the three field items stay visible either way.
    ''' </summary>
    Private Sub AdjustContextMenu(ByVal visible As Boolean)
        For Each men As ToolStripItem In contextMenuStrip1.Items
            men.Visible = visible
        Next
        OPCDELF.Visible = True
        OPCEDITF.Visible = True
        OPCNEWF.Visible = True
    End Sub

    ''' <summary>
    ''' Clicks on the header row (index -1) are ignored.
    ''' </summary>
    Private Sub dataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        If e.RowIndex = -1 Then Exit Sub
        dataGridView1.Rows(e.RowIndex).Selected = True
        Dim row As DataGridViewRow = dataGridView1.Rows(e.RowIndex)
        CurrPage = ConvertToInt32(DirectCast(row.Cells(0).Value, String))
        CurrLine = ConvertToInt32(DirectCast(row.Cells(1).Value, String))
        ARValue = ConvertToInt32(DirectCast(row.Cells(2).Value, String))
    End Sub

    Private Sub dataGridView1_DoubleClick(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    ''' <summary>
    ''' Opens the row context menu at the pointer, with items enabled according to ARValue as last
    ''' set by a row click.
    ''' </summary>
    Private Sub dataGridView1_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim pnt = dataGridView1.PointToScreen(e.Location)
        SetContextMenu()

        contextMenuStrip1.Show(pnt)
    End Sub

    ''' <summary>
    ''' Every added column, including those generated by binding, gets a minimum width of 100, so
    ''' the width of 70 set in LoadSpoolFile_Renamed becomes 100.
    ''' </summary>
    Private Sub dataGridView1_ColumnAdded(ByVal sender As Object, ByVal e As DataGridViewColumnEventArgs)
        e.Column.MinimumWidth = 100
    End Sub

    Private Sub groupBox2_Enter(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    ''' <summary>
    ''' Resets area and area line to 0 on records of page CurrPage matching spool line, area and
    ''' area line.
    ''' </summary>
    Private Sub DeleteTab(ByVal LineNumber As Integer, ByVal Area As Integer, ByVal Line As Integer)
        ' The loop bound leaves out the last element of DataSpool, which is not filled from this
        ' load's lines.
        i = 0
        While i <= DataSpool.Length - 1 - 1
            If Val(DataSpool(i).SOPLNN) = LineNumber AndAlso Double.Parse(DataSpool(i).SORAREA) = Area _
            AndAlso Double.Parse(DataSpool(i).SOALIN) = Line AndAlso CurrPage = Val(DataSpool(i).SOPAGN) Then
                DataSpool(i).SORAREA = 0.ToString()
                DataSpool(i).SOALIN = 0.ToString()
            End If
            i += 1
        End While

    End Sub

    ''' <summary>
    ''' True when the grid has this row and it lies on CurrPage, the page UpdateTab marks. An area's
    ''' relabel loops stop at the first row for which it is False.
    ''' </summary>
    Private Function RowOnCurrPage(ByVal rowIndex As Integer) As Boolean
        Return rowIndex < dataGridView1.Rows.Count AndAlso ConvertToInt32(DirectCast(dataGridView1.Rows(rowIndex).Cells(0).Value, String)) = CurrPage
    End Function

    Private Sub UpdateTab(ByVal LineNumber As Integer, ByVal Area As Integer, ByVal Line As Integer)
        i = 0
        While i <= DataSpool.Length - 1
            If Val(DataSpool(i).SOPLNN) = LineNumber AndAlso CurrPage = Val(DataSpool(i).SOPAGN) Then
                DataSpool(i).SORAREA = Area.ToString()
                DataSpool(i).SOALIN = Line.ToString()
            End If
            i += 1
        End While
    End Sub

    Public Sub OPCPARENT_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
        Call New FrmOutDesign().ShowDialog()
    End Sub

    ''' <summary>
    ''' Relabels an existing area copy once FrmArea closes with OK; the selected row must belong to
    ''' an area. CancelForm and FIValue are cleared first, ARValue is taken from the row and
    ''' DSGValue from the combo text. The old copy is then cleared and written again with the
    ''' ARValue and ARLine the dialog leaves, so a change of length takes effect: a four-line area
    ''' edited to two lines clears four rows and labels two.
    ''' </summary>
    Public Sub OPCEDITA_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
        ' The counter is local, because DeleteTab and UpdateTab reset and advance the class field
        ' i.
        Dim i As Integer
        Dim KeepArea As Integer
        Dim start As Integer
        Dim index As Integer

        CancelForm = False
        FIValue = 0

        Dim gr As DataGridViewSelectedRowCollection = dataGridView1.SelectedRows
        If gr.Count = 0 Then
            Exit Sub
        End If
        Dim currrow As DataGridViewRow = gr(0)
        ARValue = ConvertToInt32(DirectCast(currrow.Cells(2).Value, String))
        DSGValue = Design_Renamed.RecordReadFromCombo(CmbDesign.Text)
        LineContent = currrow.Cells(4).Value.ToString()

        FIValue = 0
        If Not (ARValue > 0) Then
            Exit Sub
        End If
        Dim dr = (New GUI.FrmArea).ShowDialog(Me)
        If dr <> DialogResult.OK Then
            Exit Sub
        End If

        start = currrow.Index
        index = Convert.ToInt32(currrow.Cells(3).Value.ToString())
        KeepArea = ConvertToInt32(DirectCast(currrow.Cells(2).Value, String))
        If index > 1 Then
            While index >= 2
                start -= 1
                index = CInt(Fix(Val(dataGridView1.Rows(start).Cells(3).Value)))
            End While
        End If

        ' Clears this copy of the area from its first row, up to the next row whose area line is 1,
        ' then writes the edited area again from that first row, up to the last row of the page.
        Dim firstRow As Integer = start
        While start < dataGridView1.Rows.Count AndAlso KeepArea = CInt(Fix(Val(dataGridView1.Rows(start).Cells(2).Value))) AndAlso (start = firstRow OrElse Val(dataGridView1.Rows(start).Cells(3).Value) <> 1)
            DeleteTab(ConvertToInt32(DirectCast(dataGridView1.Rows(start).Cells(1).Value, String)), ConvertToInt32(DirectCast(dataGridView1.Rows(start).Cells(2).Value, String)), ConvertToInt32(DirectCast(dataGridView1.Rows(start).Cells(3).Value, String)))
            dataGridView1.Rows(start).Cells(2).Value = " "
            dataGridView1.Rows(start).Cells(3).Value = " "
            start += 1
        End While
        start = firstRow
        For i = 1 To ARLine
            If Not RowOnCurrPage(start) Then Exit For
            dataGridView1.Rows(start).Cells(2).Value = ARValue.ToString()
            dataGridView1.Rows(start).Cells(3).Value = i.ToString()
            dataGridView1.Rows(start).Cells(2).Style.ForeColor = Color.Red
            dataGridView1.Rows(start).Cells(3).Style.ForeColor = Color.Red
            UpdateTab(Convert.ToInt32(dataGridView1.Rows(start).Cells(1).Value), Convert.ToInt32(dataGridView1.Rows(start).Cells(2).Value), Convert.ToInt32(dataGridView1.Rows(start).Cells(3).Value))
            start += 1
        Next
        BO_SAVE.Enabled = True
    End Sub

    Public Sub OPCDELA_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
        MessageBox.Show("Not implemented yet")
    End Sub

#End Region

#Region "LoadSpoolFile_Renamed"

    ''' <summary>
    ''' Reads the temp folder's I4ISOP file into SpoolGrid, DataSpool and the grid, resets
    ''' MaxColValue to the longest report text and resizes TabRuler. Nothing happens when the file
    ''' is missing. The save button stays disabled until an area is changed.
    ''' </summary>
    Private Sub LoadSpoolFile_Renamed()
        Dim spoolRows As List(Of SpoolRow) = New List(Of SpoolRow)()
        BO_SAVE.Enabled = False
        Dim file As String = MainForm.Param.TempFolder & "\I4ISOP"
        If Not Files_Renamed.FileExist(file) Then
            Exit Sub
        End If

        Identify_Renamed.RecordRead(DSGValue)

        SpoolGrid.Enabled = True

        ' Opens and closes file number 1, and must finish before FileOpen below reuses that
        ' number.
        CountSpoolRecord(file)

        Dim Count As Integer = 0
        Application.DoEvents()

        Check1.Visible = False

        SpoolGrid.Items.Clear()
        MaxColValue = 0

        FileOpen(1, file, OpenMode.Input)

        i = 0
        Dim curitem As ListViewItem
        While Not EOF(1)

            Dim line As String = LineInput(1)
            ' Blank lines and header lines containing the text SOPAGN are skipped and not counted.
            If line.Trim().Length <= 0 OrElse InStr(1, line, "SOPAGN") <> 0 Then
                Continue While
            End If

            Count += 1
            ' Fixed 0-based columns: 0-5 page, 6-8 line, 9-16, 17-20, 21-24, 25-30 area, 31-33
            ' area line, and the text from 34 on. Val strips padding and leading zeros, so
            ' "000002" becomes "2" and a blank area becomes "0".
            Dim SOPAGN As String = Val(line.Substring(0, 6)).ToString()
            Dim SOPLNN As String = Val(line.Substring(6, 3)).ToString()
            Dim SOFLNN As String = Val(line.Substring(9, 8)).ToString()
            Dim SOGOTL As String = Val(line.Substring(17, 4)).ToString()
            Dim SOSKIP As String = Val(line.Substring(21, 4)).ToString()
            Dim SORAREA As String = Val(line.Substring(25, 6)).ToString()
            Dim SOALIN As String = Val(line.Substring(31, 3)).ToString()
            Dim SOPLIN As String = line.Substring(34)
            ' MaxColValue ends as the length of the longest report text, which sets the ruler's
            ' column count.
            If SOPLIN.Length > MaxColValue Then
                MaxColValue = SOPLIN.Length
            End If


            If SOPAGN.Trim().Length <= 0 Then
                Continue While
            End If

            curitem = SpoolGrid.Items.Add(SOPAGN)

            ' Each subitem is inserted at its index when absent and overwritten when present, so
            ' the columns stay lined up.
            If curitem.SubItems.Count > 1 Then
                curitem.SubItems(1).Text = SOPLNN
            Else
                curitem.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, SOPLNN))
            End If

            If curitem.SubItems.Count > 2 Then
                curitem.SubItems(2).Text = SOFLNN
            Else
                curitem.SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, SOFLNN))
            End If

            If curitem.SubItems.Count > 3 Then
                curitem.SubItems(3).Text = SOGOTL
            Else
                curitem.SubItems.Insert(3, New ListViewItem.ListViewSubItem(Nothing, SOGOTL))
            End If

            If curitem.SubItems.Count > 4 Then
                curitem.SubItems(4).Text = SOSKIP
            Else
                curitem.SubItems.Insert(4, New ListViewItem.ListViewSubItem(Nothing, SOSKIP))
            End If

            ' An area or area line of 0 is shown as a blank in the list view, while DataSpool and
            ' the grid keep "0".
            If Convert.ToInt32(SORAREA) > 0 Then
                If curitem.SubItems.Count > 5 Then
                    curitem.SubItems(5).Text = SORAREA
                Else
                    curitem.SubItems.Insert(5, New ListViewItem.ListViewSubItem(Nothing, SORAREA))
                End If
            Else
                If curitem.SubItems.Count > 5 Then
                    curitem.SubItems(5).Text = " "
                Else
                    curitem.SubItems.Insert(5, New ListViewItem.ListViewSubItem(Nothing, " "))
                End If
            End If

            If Convert.ToInt32(SOALIN) > 0 Then
                If curitem.SubItems.Count > 6 Then
                    curitem.SubItems(6).Text = SOALIN
                Else
                    curitem.SubItems.Insert(6, New ListViewItem.ListViewSubItem(Nothing, SOALIN))
                End If
            Else
                If curitem.SubItems.Count > 6 Then
                    curitem.SubItems(6).Text = " "
                Else
                    curitem.SubItems.Insert(6, New ListViewItem.ListViewSubItem(Nothing, " "))
                End If
            End If

            If curitem.SubItems.Count > 7 Then
                curitem.SubItems(7).Text = SOPLIN
            Else
                curitem.SubItems.Insert(7, New ListViewItem.ListViewSubItem(Nothing, SOPLIN))
            End If

            ' The array grows by one element per line and ends one element past the last line
            ' read. The loop below fills any empty slot with a new SpoolType, so no element is
            ' Nothing.
            If DataSpool Is Nothing Then
                ReDim DataSpool(Count)
            Else
                Array.Resize(DataSpool, Count + 1)
            End If

            For k As Integer = 0 To Count
                If DataSpool(k) Is Nothing Then
                    DataSpool(k) = New SpoolType()
                End If
            Next


            Dim row As SpoolRow = New SpoolRow()
            row.Page = SOPAGN
            row.Line1 = SOPLNN
            row.Area = SORAREA
            row.Line2 = SOALIN
            row.Report = SOPLIN
            spoolRows.Add(row)


            ' Line number Count is stored at index Count - 1.
            DataSpool(Count - 1).SOPAGN = SOPAGN
            DataSpool(Count - 1).SOPLNN = SOPLNN
            DataSpool(Count - 1).SOFLNN = SOFLNN
            DataSpool(Count - 1).SOGOTL = SOGOTL
            DataSpool(Count - 1).SOSKIP = SOSKIP
            DataSpool(Count - 1).SORAREA = SORAREA
            DataSpool(Count - 1).SOALIN = SOALIN
            DataSpool(Count - 1).SOPLIN = SOPLIN

            Dim SOPAGNn As Integer = Convert.ToInt32(SOPAGN)
            Dim SOPLNNn As Integer = Convert.ToInt32(SOFLNN)
        End While
        FileClose(1)

        SetGrid(2)

        Application.DoEvents()
        Application.DoEvents()
        Application.DoEvents()
        Check1.Visible = True

        Dim maxwidthColumn As DataGridViewColumn = Nothing
        ' Columns are generated from the SpoolRow properties. Other handlers read cell 0 as page, 1
        ' as spool line, 2 as area id, 3 as area line and 4 as report text. The header renames
        ' below are for display only.
        Me.dataGridView1.DataSource = spoolRows
        For Each column As DataGridViewColumn In Me.dataGridView1.Columns
            column.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            ' Not below the MinimumWidth that ColumnAdded sets, which Mono's grid refuses.
            column.Width = Math.Max(70, column.MinimumWidth)

            If column.HeaderText = "Line1" Then
                column.HeaderText = "Line"
            ElseIf column.HeaderText = "Line2" Then
                column.HeaderText = "Line"
            End If
            maxwidthColumn = column
        Next
        If maxwidthColumn IsNot Nothing Then
            maxwidthColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End If
        ' Recreated empty with MaxColValue + 1 elements, one per ruler column, so field ids from
        ' the previous file are gone.
        TabRuler = Nothing
        ReDim Preserve TabRuler(MaxColValue)
    End Sub

    ''' <summary>
    ''' Reads at most 51 lines, as record runs from 0 to 50 before each read. It uses file number 1
    ''' and closes it, so callers must not hold that number open.
    ''' </summary>
    Private Function CountSpoolRecord(ByVal File As String) As Integer
        Dim maxlen As Integer = 0
        Dim filesize As Long = 0
        Dim record As Integer = 0
        filesize = Files_Renamed.FileLength(File)

        FileOpen(1, File, OpenMode.Input)

        While Not EOF(1) AndAlso record <= 50
            Dim line As String = LineInput(1)
            record += 1
            If line.Length > maxlen Then
                maxlen = line.Length
            End If
        End While
        FileClose(1)

        ' This is an estimate: file size divided by the longest of the first 51 lines. For
        ' example, 100000 bytes with a longest line of 250 gives 400. An empty file gives 0.
        If maxlen = 0 Then Return 0
        Return CInt(filesize \ maxlen)
    End Function


    ''' <summary>
    ''' Writes DataSpool to the file, then reloads it. The reload rebuilds DataSpool and the grid
    ''' from what was written and disables the save button again.
    ''' </summary>
    Private Sub BO_SAVE_Click(ByVal sender As Object, ByVal e As EventArgs)
        SaveSpoolFile()
        LoadSpoolFile_Renamed()
    End Sub

    ''' <summary>
    ''' Writes each DataSpool element as one line in the layout LoadSpoolFile_Renamed parses. Each
    ''' field is padded with spaces or cut to its width (6, 3, 8, 4, 4, 6, 3, then 225 for the
    ''' text). For example, page "2" becomes "2" followed by five spaces, which Val reads back as 2.
    ''' Report text longer than 225 characters is cut. Afterwards the written file is copied to
    ''' I4ISOP.old.
    ''' </summary>
    Private Sub SaveSpoolFile()

        Dim SOPAGN As New Compatibility.VB6.FixedLengthString(6)
        Dim SOPLNN As New Compatibility.VB6.FixedLengthString(3)
        Dim SOFLNN As New Compatibility.VB6.FixedLengthString(8)
        Dim SOGOTL As New Compatibility.VB6.FixedLengthString(4)
        Dim SOSKIP As New Compatibility.VB6.FixedLengthString(4)
        Dim SORAREA As New Compatibility.VB6.FixedLengthString(6)
        Dim SOALIN As New Compatibility.VB6.FixedLengthString(3)
        Dim SOPLIN As New Compatibility.VB6.FixedLengthString(225)

        Dim file As String = MainForm.Param.TempFolder & "\I4ISOP"

        CountSpoolRecord(file)

        Application.DoEvents()

        file = MainForm.Param.TempFolder & "\I4ISOP"
        ' OpenMode.Output replaces the file's previous content.
        FileOpen(1, file, OpenMode.Output)
        i = 0
        While i <= DataSpool.Length - 1
            SOPAGN.Value = DataSpool(i).SOPAGN
            SOPLNN.Value = DataSpool(i).SOPLNN
            SOFLNN.Value = DataSpool(i).SOFLNN
            SOGOTL.Value = DataSpool(i).SOGOTL
            SOSKIP.Value = DataSpool(i).SOSKIP
            SORAREA.Value = DataSpool(i).SORAREA
            SOALIN.Value = DataSpool(i).SOALIN
            SOPLIN.Value = DataSpool(i).SOPLIN

            Dim tempString As String = SOPAGN.Value
            tempString += SOPLNN.Value
            tempString += SOFLNN.Value
            tempString += SOGOTL.Value
            tempString += SOSKIP.Value
            tempString += SORAREA.Value
            tempString += SOALIN.Value
            tempString += SOPLIN.Value

            PrintLine(1, tempString)
            i += 1
        End While
        FileClose(1)

        FileCopy(MainForm.Param.TempFolder & "\I4ISOP", MainForm.Param.TempFolder & "\I4ISOP.old")
    End Sub

    ''' <summary>
    ''' Enables the four buttons only while a design is selected, makes that design current in
    ''' DSGValue and GloDSGValue, clears the area and field, and reloads the spool file. With no
    ''' selection, SelectedValue is Nothing, which DirectCast to Integer turns into 0.
    ''' </summary>
    Private Sub CmbDesign_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        If CmbDesign.SelectedIndex <> -1 Then
            BO_LOAD.Enabled = True
            BO_SAVE.Enabled = True
            BO_PROP.Enabled = True
            BO_DESIGN.Enabled = True
        Else
            BO_LOAD.Enabled = False
            BO_SAVE.Enabled = False
            BO_PROP.Enabled = False
            BO_DESIGN.Enabled = False
        End If

        Design_Renamed.RecordRead(DirectCast(CmbDesign.SelectedValue, Integer))
        DSGValue = Design_Renamed.Id
        GloDSGValue = Design_Renamed.Id
        ARValue = 0
        FIValue = 0
        BO_LOAD_Click(BO_LOAD, Nothing)
    End Sub

    ''' <summary>
    ''' Creates the helper objects first, because LoadComboDesign, called from InitializeForm, uses
    ''' Design_Renamed. The selection handler is attached only afterwards, so the single explicit
    ''' BO_LOAD_Click loads the file once for the preselected design.
    ''' </summary>
    Private Sub LoadSpoolFile_Load(ByVal sender As Object, ByVal e As EventArgs)
        ValidateString = New CLS.StringManipulation()
        Files_Renamed = New CLS.Files()
        AreaDef_Renamed = New CLS.AreaDef()
        DesignerAreasFields_Renamed = New CLS.DesignerAreasFields()
        Identify_Renamed = New CLS.Identify()
        IdentifyFields_Renamed = New CLS.IdentifyFields()
        IdentifyParent_Renamed = New CLS.IdentifyParent()
        OutputDesign_Renamed = New CLS.OutputDesign()
        Design_Renamed = New CLS.Design()
        InitializeForm()
        AddHandler Me.CmbDesign.SelectedIndexChanged, AddressOf Me.CmbDesign_SelectedIndexChanged
        BO_LOAD_Click(BO_LOAD, Nothing)
        AdjustLowerPanel(False)
    End Sub

    ''' <summary>
    ''' Fills CmbDesign from the design recordset, using field 0 as display text and field 1 as id
    ''' and skipping blank names. It then selects the entry whose id is DSGValue, or none (-1). For
    ''' example, names A (5), blank (7) and B (9) with DSGValue 9 give two entries and select index
    ''' 1. Any error is swallowed, leaving the combo as far as it got.
    ''' </summary>
    Private Sub LoadComboDesign()
        Dim RetPosition As Integer = -1
        Dim i As Integer = -1
        Dim listaComboBoxValue = New List(Of GUI.ComboBoxValue)()
        Try
            Me.CmbDesign.Items.Clear()
            Me.Record = Design_Renamed.RecordReadForCombo()
            If Not Me.Record.BOF AndAlso Not Me.Record.EOF Then
                Me.Record.MoveFirst()
                Do While Not Me.Record.EOF
                    If Trim(DirectCast(Me.Record.Fields(0).Value, String)).Length > 0 Then
                        Dim v = New GUI.ComboBoxValue()
                        v.DisplayValue = DirectCast(Me.Record.Fields(0).Value, String)
                        v.DataValue = Convert.ToInt32(Me.Record.Fields(1).Value)
                        listaComboBoxValue.Add(v)
                        i += 1
                        If DSGValue > 0 AndAlso DSGValue = v.DataValue Then
                            RetPosition = i
                        End If
                    End If
                    Me.Record.MoveNext()
                Loop
            End If
            If CmbDesign.SelectedIndex > -1 Then
                BO_LOAD.Enabled = True
                BO_SAVE.Enabled = False
                BO_PROP.Enabled = True
                BO_DESIGN.Enabled = True
            End If
            CmbDesign.DisplayMember = "DisplayValue"
            CmbDesign.ValueMember = "DataValue"
            CmbDesign.DataSource = listaComboBoxValue
            CmbDesign.SelectedIndex = RetPosition
        Catch
        End Try
    End Sub


    Private Sub BO_PROP_Click(ByVal sender As Object, ByVal e As EventArgs)
        Call New FrmDesignOnly().ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Makes the combo's design current before FrmDesign opens.
    ''' </summary>
    Private Sub BO_DESIGN_Click(ByVal sender As Object, ByVal e As EventArgs)
        Design_Renamed.RecordRead(DirectCast(CmbDesign.SelectedValue, Integer))
        DSGValue = Design_Renamed.Id
        Call New GUI.FrmDesign().ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Loads only when a design is selected.
    ''' </summary>
    Private Sub BO_LOAD_Click(ByVal sender As Object, ByVal e As EventArgs)
        If CmbDesign.SelectedIndex <> -1 Then
            LoadSpoolFile_Renamed()
        End If
    End Sub

    Private Sub CmbDesign_SelectedIndexChanged_1(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    ''' <summary>
    ''' Adds a field from the ruler menu. It records the selected ruler columns, the design, and the
    ''' row's area, page and report text, then opens FrmField as new. CurrLine comes from cell 3,
    ''' the area line, unlike the row handlers, which use cell 1. After OK, the cell click handler
    ''' refreshes the shared values and the ruler.
    ''' </summary>
    Private Sub OPCNEWFR_Click(ByVal sender As Object, ByVal e As EventArgs)
        If dataGridView1.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        SetGlobalsDueToRuler()
        DSGValue = Design_Renamed.RecordReadFromCombo(CmbDesign.Text)
        Dim currrow As DataGridViewRow = dataGridView1.SelectedRows(0)
        ARValue = ConvertToInt32(DirectCast(currrow.Cells(2).Value, String))
        CurrPage = ConvertToInt32(DirectCast(currrow.Cells(0).Value, String))
        CurrLine = ConvertToInt32(DirectCast(currrow.Cells(3).Value, String))
        LineContent = currrow.Cells(4).Value.ToString()
        FIValue = 0
        GloStatusField = "New"
        Dim resdialog As DialogResult = (New FrmField).ShowDialog(Me)
        If resdialog <> DialogResult.OK Then
        Else
            dataGridView1_CellClick(Nothing, Nothing)
        End If
        If dataGridView1.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        currrow = dataGridView1.SelectedRows(0)
        CurrentPage = ConvertToInt32(DirectCast(currrow.Cells(0).Value, String))
        CurrentLine = ConvertToInt32(DirectCast(currrow.Cells(1).Value, String))
        ARValue = ConvertToInt32(DirectCast(currrow.Cells(2).Value, String))
    End Sub

    ''' <summary>
    ''' Edits the field under the first selected ruler cell: LineContent is rebuilt from the ruler
    ''' cells, FIValue gets the field id and GloStatusField gets "Edit". Cells past the end of the
    ''' text add nothing to LineContent. A column without a field does nothing.
    ''' </summary>
    Private Sub OPCEDITFR_Click(ByVal sender As Object, ByVal e As EventArgs)
        If Ruler.SelectedCells.Count = 0 Then
            Exit Sub
        End If
        Dim id As Integer
        SetGlobalsDueToRuler()
        Dim ColumnId As Integer = Ruler.SelectedCells(0).ColumnIndex
        Dim FieldId As Integer = If(TypeOf TabRuler(ColumnId) Is Integer, DirectCast(TabRuler(ColumnId), Integer), 0)
        If FieldId <= 0 Then
            Exit Sub
        End If
        LineContent = ""

        For id = 0 To MaxColValue - 1
            LineContent &= Ruler(id, 0).Value
        Next

        FIValue = FieldId

        GloStatusField = "Edit"

        Call New FrmField().ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' After confirmation, deletes all records of the field under the first selected ruler cell for
    ''' this design and area, reloads the design's fields and repaints the ruler. A grid row must be
    ''' selected, and a column without a field does nothing.
    ''' </summary>
    Private Sub OPCDELFR_Click(ByVal sender As Object, ByVal e As EventArgs)
        If dataGridView1.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        SetGlobalsDueToRuler()
        Dim ColumnId As Integer = Ruler.SelectedCells(0).ColumnIndex
        Dim FieldId As Integer = If(TypeOf TabRuler(ColumnId) Is Integer, DirectCast(TabRuler(ColumnId), Integer), 0)

        If FieldId <= 0 Then
            Exit Sub
        End If
        FIValue = FieldId


        If FIValue > 0 Then
            If MainForm.Messages.Confirmation(MainForm, MainForm.RegionalSettings.StringOutput(2, 13, "", "")) Then
                IdentifyFields_Renamed.RecordDeleteAllForField(DSGValue, ARValue, FIValue)
                IdentifyFields_Renamed.RecordRead(DSGValue)
                SetFieldsDescription()
            End If
        End If
    End Sub

    Private Sub SetGlobalsDueToRuler()
        If Ruler.SelectedCells.Count = 0 Then
            Exit Sub
        End If
        ' ColStart and CurrCol are the lowest selected column and ColEnd one more than the highest,
        ' whatever order SelectedCells lists them in: columns 4 to 7 give ColStart 4 and ColEnd 8.
        Dim columns = Ruler.SelectedCells.Cast(Of DataGridViewCell)().Select(Function(cell) cell.ColumnIndex)
        Dim endColumn As Integer = columns.Max() + 1
        Dim startColumn As Integer = columns.Min()
        CurrCol = startColumn
        ColStart = startColumn
        ColEnd = endColumn
    End Sub


    ''' <summary>
    ''' Header clicks (index -1) are ignored. Any other click records the selected columns and shows
    ''' the field and area under them; a right click also opens the ruler menu.
    ''' </summary>
    Private Sub Ruler_CellMouseClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs)
        System.Console.WriteLine("Click")
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then
            Exit Sub
        End If
        SetGlobalsDueToRuler()

        PopulateFieldDescription()
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            Dim clickPoint As Point = Ruler.PointToScreen(e.Location)
            RulerMenuStrip.Show(clickPoint)
        End If
    End Sub

    Private Sub Ruler_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs)
        pnt = Ruler.PointToScreen(e.Location)
    End Sub
#End Region

#End Region

Private Sub contextMenuStrip1_Opening(sender As Object, e As CancelEventArgs)

End Sub
End Class
