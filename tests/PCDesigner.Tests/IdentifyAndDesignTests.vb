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
        Dim form = MainWindow()
        ImportHostDesign()
        File.Copy(Path.Combine(RepoDir, "tests", "data", "host", "i4isop"), Path.Combine(form.Param.TempFolder, "I4ISOP"), True)
        Return OnUi(Function()
                        RibbonControls(form).OfType(Of Button).First(Function(b) TypeOf b.Tag Is RibbonTab AndAlso DirectCast(b.Tag, RibbonTab).Key = "Identify and Design").PerformClick()
                        ' Get Data From Host refreshes the design lists after its import.
                        form.spoolFileControl.LoadComboDesign()
                        Dim list = DirectCast(RibbonControl(form, "Design Template"), ComboBox)
                        list.SelectedIndex = list.Items.IndexOf("Invoice test design")
                        CallPrivate(list, "OnSelectionChangeCommitted", EventArgs.Empty)
                        DirectCast(RibbonControl(form, "Load Design"), Button).PerformClick()
                        Return form.spoolFileControl
                    End Function)
    End Function

    Private Shared Function Grid(ByVal control As LoadSpoolFileControl) As DataGridView
        Return Field(Of DataGridView)(control, "_dataGridView1")
    End Function

    ''' <summary>Each grid row as "page|line|area|area line|text".</summary>
    Private Shared Function GridRows(ByVal control As LoadSpoolFileControl) As List(Of String)
        Return OnUi(Function() Grid(control).Rows.Cast(Of DataGridViewRow) _
                        .Select(Function(row) String.Join("|", row.Cells.Cast(Of DataGridViewCell).Select(Function(cell) CStr(cell.Value)))).ToList())
    End Function

    <Fact>
    Public Sub LoadDesignShowsPageLineAreaAreaLineAndText()
        Dim rows = GridRows(OpenDesign())

        Assert.Equal(18, rows.Count)
        Assert.Equal("1|1|10|1|INVOICE NO. 000123           DATE 15.01.2024", rows(0))
        Assert.Equal("3|4|20|1|ITM-001   BOLTS M8                5        6.25", rows(16))
    End Sub
End Class
