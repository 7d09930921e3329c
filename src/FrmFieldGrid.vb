' Window that lists the fields of the current area as a ListView, one row per field id, and opens
' the field editor on double-click. Load fills the line selector and then runs the Activated
' handler, which sets localized captions and column widths and calls LoadGrid. LoadGrid reads the
' field records for the design and area held in the shared values DSGValue and ARValue, then fills
' the grid. After an edit, the grid is reloaded so that it shows the changes.
Imports pc_designer.GUI
Imports PC_Designer.CLS
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6.Support
Public Class FrmFieldGrid
    Private ReadOnly MainForm As GUI.MainForm

    Public Sub New()
        InitializeComponent()
        MainForm = GlobalVar.GetGlobalVar.MainFormDisplay
    End Sub

    'Selezione Riga
    Private Sub CurrentLine_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Call LoadGrid()
    End Sub
    'Carica Form Field Properties con double Click
    Private Sub FieldGrid_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
        ' Column 0 holds the field id, and Activated hides it with zero width; the parsed id is
        ' stored in the shared FIValue for the editor to use.
        FIValue = Integer.Parse(FieldGrid.FocusedItem.Text)
        If FIValue > 0 Then
            ' The shared status "Edit" tells FrmField to open an existing field rather than a new
            ' one.
            GloStatusField = "Edit"
            Dim FF As New FrmField()
            FF.ShowDialog(Me)
            FF.Dispose()
            ' Pending messages are processed, and there is a short pause, before the grid is
            ' rebuilt from the stored records.
            Windows.Forms.Application.DoEvents()
            System.Threading.Thread.Sleep(300)
            Call LoadGrid()
        End If
    End Sub
    Private Sub FrmFieldGrid_Activated(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
        Me.Text = MainForm.RegionalSettings.StringOutput(1, 0, Me.Name, "FormTitle")
        Label1.Text = MainForm.RegionalSettings.StringOutput(1, 0, "FrmArea", "Label1")
        Label3.Text = MainForm.RegionalSettings.StringOutput(1, 0, "LoadSpoolFile", "Label4")
        'Imposta Grid
        FieldGrid.Columns.Item(1).Text = MainForm.RegionalSettings.StringOutput(1, 0, "FieldSeq", "FieldSeq")
        FieldGrid.Columns.Item(2).Text = MainForm.RegionalSettings.StringOutput(1, 0, "FieldName", "FieldName")
        FieldGrid.Columns.Item(3).Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmField", "Label2")
        FieldGrid.Columns.Item(4).Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmField", "Label3") 'From Position
        FieldGrid.Columns.Item(5).Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmField", "Label4") 'To Position
        FieldGrid.Columns.Item(6).Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmField", "Label5") 'Lenght
        FieldGrid.Columns.Item(7).Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmField", "Label6") 'Field Type
        FieldGrid.Columns.Item(8).Text = MainForm.RegionalSettings.StringOutput(1, 0, "frmField", "Label7")
        FieldGrid.Columns.Item(0).Width = 0
        ' Widths are written in twips and converted to pixels, so 900.28 twips is about 60 pixels
        ' at 96 dpi.
        FieldGrid.Columns.Item(1).Width = CInt(Fix(VB6.TwipsToPixelsX(900.28)))
        FieldGrid.Columns.Item(2).Width = CInt(Fix(VB6.TwipsToPixelsX(2900.06)))
        FieldGrid.Columns.Item(3).Width = CInt(Fix(VB6.TwipsToPixelsX(900.28)))
        FieldGrid.Columns.Item(4).Width = CInt(Fix(VB6.TwipsToPixelsX(900.28)))
        FieldGrid.Columns.Item(5).Width = CInt(Fix(VB6.TwipsToPixelsX(900.28)))
        FieldGrid.Columns.Item(6).Width = CInt(Fix(VB6.TwipsToPixelsX(900.28)))
        FieldGrid.Columns.Item(7).Width = CInt(Fix(VB6.TwipsToPixelsX(900.28)))
        FieldGrid.Columns.Item(8).Width = CInt(Fix(VB6.TwipsToPixelsX(900.28)))
        Call LoadGrid()
    End Sub

    Private Sub FrmFieldGrid_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
		Dim i As Int32, k As Int32 = 0
		AreaNumber.Text = ARValue.ToString
		For i = 1 To 90
			CurrentLine.Items.Add(i)
			If CurrLine <> i Then Continue For
			k = i
		Next
		CurrentLine.SelectedIndex = k - 1
		currentLineTextBox.Text = CurrLine.ToString
		' Activated is called directly so that captions, column widths and grid rows are set
		' before the first display.
		Call FrmFieldGrid_Activated(Nothing, Nothing)
	End Sub
    Public Sub LoadGrid()
        Dim IDF As New CLS.IdentifyFields
        Dim DAF As New CLS.DesignerAreasFields
        Dim FGItem As ListViewItem
        ' This loads every field identified for the area; FieldIdIndex then walks them one-based
        ' from 1 to FieldIdCount, so an empty area leaves the grid cleared.
        IDF.RecordReadForArea(DSGValue, ARValue)
        FieldGrid.Items.Clear()
        IDF.FieldIdIndex = 1
        Do Until IDF.FieldIdCount < IDF.FieldIdIndex
            FGItem = FieldGrid.Items.Add(IDF.FieldId.ToString)
            DAF.RecordReadOne(DSGValue, DSGOutValue, _
            ARValue, IDF.FieldId)
            DAF.AreasFieldIndex = 1
            ' Zero values are shown as a blank space rather than "0", here and in the line,
            ' position and length columns.
            FGItem.SubItems.Add(If(DAF.SequenceN > 0, DAF.SequenceN.ToString, " "))
            FGItem.SubItems.Add(IDF.FieldName)
            FGItem.SubItems.Add(If(IDF.Line > 0, IDF.Line.ToString, " "))
            FGItem.SubItems.Add(If(IDF.PosStart > 0, IDF.PosStart.ToString, " "))
            FGItem.SubItems.Add(If(IDF.PosEnd > 0, IDF.PosEnd.ToString, " "))
            FGItem.SubItems.Add(If(IDF.Length > 0, IDF.Length.ToString, " "))
            FGItem.SubItems.Add(IDF.TypeField)
            FGItem.SubItems.Add(IDF.FormatField)
            System.Console.WriteLine(IDF.FormatField)
            IDF.FieldIdIndex = IDF.FieldIdIndex + 1
        Loop
        System.Windows.Forms.Application.DoEvents()
    End Sub
End Class
