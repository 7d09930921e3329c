Imports PC_Designer.CLS

''' <summary>
''' The database as the CLS classes use it: the Jet SQL the given statements rely on, a failing
''' statement, and the compaction that the main window starts after ten imports.
''' </summary>
Public Class DatabaseTests
    <Fact>
    Public Sub RelationsAreReadInNumericPriorityOrder()
        MainWindow()
        Dim priorities = OnUi(Function()
                                  Dim relations As New IdentifyParent
                                  ' The priorities are inserted out of order for design 901, so
                                  ' reading them back in order proves the sort.
                                  For Each priority In {20, 9, 100}
                                      relations.RecordInsertOne(901, 1, 2, priority)
                                  Next
                                  relations.RecordRead(901, 2, 0)
                                  Dim read As New List(Of Integer)
                                  For index = 1 To relations.ParentCount
                                      relations.ParentIndex = index
                                      read.Add(relations.Priority)
                                  Next
                                  Return read
                              End Function)

        ' A text sort would give 100, 20, 9; ascending 9, 20, 100 shows that priority is compared
        ' as a number.
        Assert.Equal({9, 20, 100}, priorities)
    End Sub

    <Fact>
    Public Sub AreaUpdateWithQualifiedColumnRenumbersTheArea()
        MainWindow()
        Dim area = OnUi(Function()
                            Dim areas As New AreaDef
                            ' Count and index are set before the assignments that follow, which
                            ' fill area slot 1.
                            areas.AreaCount = 1
                            areas.AreaIndex = 1
                            areas.Id = 902 : areas.Number = 10 : areas.Name = "BEFORE" : areas.Parent = 0 : areas.Lines = 1
                            areas.RecordInsert()
                            areas.Name = "AFTER"
                            ' Moves area number 10 of design 902 to 30 while also writing the
                            ' changed name.
                            areas.RecordUpdateOne(902, 10, 30)
                            ' A separate DataLayer reads the row back, so the result comes from
                            ' the database and not from the AreaDef object.
                            Dim check As New DataLayer
                            check.Connect()
                            Dim rows = check.Exec("select IHARNR, IHAREA from I4IIHP where IHDSGN = 902")
                            Return rows.Fields(0).Value & " " & rows.Fields(1).Value
                        End Function)

        ' The number went from 10 to 30 and the name from BEFORE to AFTER in the same row.
        Assert.Equal("30 AFTER", area)
    End Sub

    <Fact>
    Public Sub UpdatesWriteTheLastReadRowAndANewStyleName()
        MainWindow()
        Dim rows = OnUi(Function()
                            Dim data As New DataLayer
                            data.Connect()
                            For Each criterion In {1, 2}
                                ' Criterion 1 goes to area 10 and criterion 2 to area 20, both
                                ' with content OLD, so ordering by IDARNR gives the rows in
                                ' criterion order.
                                data.Exec("INSERT INTO I4IIDP (IDDSGN,IDARNR,IDCRNR,IDCRIX) VALUES (904," & criterion * 10 & "," & criterion & ",'OLD')")
                            Next
                            Dim criteria As New Identify
                            criteria.RecordRead(904)
                            ' Index 2 picks the second row read, so only criterion 2 may change.
                            criteria.IdentifyIndex = 2
                            criteria.Content = "NEW"
                            criteria.RecordUpdate()

                            data.Exec("INSERT INTO I4IOFP (OFDSGN,OFTDSG,OFNAME) VALUES (904,1,'FIRST')")
                            Dim styles As New DesignIO
                            styles.DesignCount = 1
                            styles.DesignIndex = 1
                            styles.InputDesign = 904 : styles.OutputDesign = 1 : styles.StyleDesc = "Second" : styles.FontName = "Arial" : styles.FontType = "B"
                            ' There is one existing row named FIRST; the expected result keeps
                            ' FIRST and adds a row named SECOND.
                            styles.RecordUpdate(904, 1, "SECOND")
                            Return OutputDesignTests.DbRows("select IDCRIX from I4IIDP where IDDSGN = 904 order by IDARNR") _
                                .Concat(OutputDesignTests.DbRows("select OFNAME from I4IOFP where OFDSGN = 904 order by OFNAME")).ToList()
                        End Function)

        ' Criterion 1 keeps OLD while criterion 2 becomes NEW, and the style table holds FIRST and
        ' SECOND, ordered by name.
        Assert.Equal({"OLD", "NEW", "FIRST", "SECOND"}, rows)
    End Sub

    ''' <summary>A read that finds fewer rows than the one before it, then the export of what it read.</summary>
    <Fact>
    Public Sub ExportAfterAShorterReadWritesOnlyTheRowsRead()
        Dim form = MainWindow()
        Dim lines = OnUi(Function()
                             Dim data As New DataLayer
                             data.Connect()
                             ' Design 905 gets one I4IIFP row and two I4IDFP rows for output
                             ' design 1.
                             data.Exec("INSERT INTO I4IIFP (IFDSGN,IFARNR,IFLINE,IFFLDI,IFNAME) VALUES (905,10,1,10,'KEPT')")
                             For Each fieldId In {10, 20}
                                 data.Exec("INSERT INTO I4IDFP (DFDSGN,DFTDSG,DFARNR,DFFLDI,DFIGNR,DFBRKL,DFRPPR,DFSTYL,DFOUTF) VALUES (905,1,10," & fieldId & ",'','','','','')")
                             Next
                             Dim fields As New IdentifyFields
                             fields.RecordRead(905)
                             ' Design 906 has no rows, so this second read finds fewer rows than
                             ' the read of 905 before it.
                             fields.RecordRead(906)
                             fields.ExportText()
                             Dim outputFields As New DesignerAreasFields
                             outputFields.RecordReadForDesign(905, 1)
                             outputFields.ExportText()
                             Return {"I4IIFP", "I4IDFP"}.Select(Function(name)
                                                                     ' Each export file is named after its table in the
                                                                     ' temp folder and is deleted after counting, so no
                                                                     ' later test reads it.
                                                                     Dim file = Path.Combine(form.Param.TempFolder, name)
                                                                     Dim count = IO.File.ReadAllLines(file).Length
                                                                     IO.File.Delete(file)
                                                                     Return count
                                                                 End Function).ToList()
                         End Function)

        ' Zero I4IIFP lines match the empty second read; the I4IDFP export holds a single line.
        Assert.Equal({0, 1}, lines)
    End Sub

    ''' <summary>Export, then import into the design the import is given, as Get Data From Host does.</summary>
    <Fact>
    Public Sub ImportReplacesTheGivenDesignWithTheExportedRows()
        MainWindow()
        ' The global design is saved here and restored in Finally because the test sets it to 908.
        Dim chosen = Globals.DSGValue
        Try
            Dim rows = OnUi(Function()
                                Dim data As New DataLayer
                                data.Connect()
                                data.Exec("INSERT INTO I4IXSP (XSID,XSDESC,XSTYPE,XSDSGN,XSXMID,XSPRTID) VALUES (1,'','',907,1,0)")
                                Dim structures As New CLS_XMLStructure
                                ' Exports the structure row of design 907 and imports it back into
                                ' the same design.
                                structures.Export(907)
                                structures.ImportText(907)

                                data.Exec("INSERT INTO I4IIHP (IHDSGN,IHARNR,IHAREA,IHPRNT,IHFIXL) VALUES (907,10,'EXPORTED',0,0)")
                                data.Exec("INSERT INTO I4IIHP (IHDSGN,IHARNR,IHAREA,IHPRNT,IHFIXL) VALUES (908,10,'OTHER',0,0)")
                                Dim areas As New AreaDef
                                areas.RecordRead(907)
                                areas.ExportText()
                                ' The row is changed after the export, so reading EXPORTED at the
                                ' end shows that the import restored it from the file.
                                data.Exec("UPDATE I4IIHP SET IHAREA = 'CHANGED' WHERE IHDSGN = 907 AND IHARNR = 10")
                                ' Setting the global to another design shows that the import
                                ' writes to the design it is given: 907 gets EXPORTED back and 908
                                ' keeps OTHER.
                                Globals.DSGValue = 908
                                areas.ImportText(907)
                                Return OutputDesignTests.DbRows("select XSDSGN || XSTYPE || XSDESC from I4IXSP where XSDSGN = 907") _
                                    .Concat(OutputDesignTests.DbRows("select IHAREA from I4IIHP where IHDSGN in (907, 908) and IHARNR = 10 order by IHDSGN")).ToList()
                            End Function)

            Assert.Equal({"907 ", "EXPORTED", "OTHER"}, rows)
        Finally
            Globals.DSGValue = chosen
        End Try
    End Sub

    <Fact>
    Public Sub FailingStatementGivesNothing()
        Dim data As New DataLayer
        data.Connect()

        ' Exec returns Nothing for a statement that fails instead of throwing.
        Assert.Null(data.Exec("select NOSUCHCOLUMN from I4IDSP"))
    End Sub

    <Fact>
    Public Sub TenthImportCompactsTheDatabaseKeepingItsRows()
        Dim form = MainWindow()
        Dim data As New DataLayer
        data.Connect()
        ' Inserts 500 relation rows and then deletes all but priority 1, leaving free space in the
        ' file for compaction to reclaim.
        For relation = 1 To 500
            data.Exec("INSERT INTO I4II2P (I2DSGN,I2ARPA,I2PRIO,I2ARCH) VALUES (903,1," & relation & ",2)")
        Next
        data.Exec("DELETE FROM I4II2P where I2DSGN = 903 and I2PRIO > 1")
        Dim database = Path.Combine(AppDir, "Database.mdb")
        Dim sizeBefore = New FileInfo(database).Length

        OnUi(Sub()
                 ' An import count of 10 makes activation start the compaction; the count is
                 ' expected to be back at 0 afterwards.
                 form.Param.ImportTimes = 10
                 CallPrivate(form, "MainForm_Activated", Nothing, EventArgs.Empty)
             End Sub)

        ' The file shrank, the one remaining row of design 903 survived, and the import counter
        ' was reset.
        Assert.True(New FileInfo(database).Length < sizeBefore)
        Assert.Equal(1, CInt(data.Exec("select count(*) from I4II2P where I2DSGN = 903").Fields(0).Value))
        Assert.Equal(0, form.Param.ImportTimes)
    End Sub
End Class
