Imports PC_Designer.CLS

''' <summary>Design properties (FrmDesignOnly) and output designs (GUI.FrmDesign).</summary>
Public Class OutputDesignTests
    ''' <summary>The first column of every row the query returns, as text.</summary>
    Public Shared Function DbRows(ByVal sql As String) As List(Of String)
        ' Each call opens its own DataLayer connection and closes it after reading, so rows the
        ' forms have saved are read back apart from the forms.
        Dim layer As New DataLayer
        layer.Connect()
        Dim rs = layer.Exec(sql)
        Dim found As New List(Of String)
        ' The loop reads the recordset until EOF, so an empty result gives an empty list, which
        ' callers either index or pass to Assert.Empty.
        Do Until rs.EOF
            found.Add(rs.Fields(0).Value.ToString())
            rs.MoveNext()
        Loop
        layer.DisConnect()
        Return found
    End Function

    ''' <summary>Opens FrmDesignOnly for DSGValue, types both fields and saves; returns its Id.</summary>
    Private Shared Function SaveProperties(ByVal shortName As String, ByVal description As String) As String
        Return OnUi(Function()
                        Dim form As New PC_Designer.FrmDesignOnly
                        form.Show()
                        Field(Of TextBox)(form, "_ShortName").Text = shortName
                        Field(Of TextBox)(form, "_Description").Text = description
                        ' The test relies on leaving the description field to enable the save
                        ' button, and the next assert checks that before saving.
                        CallPrivate(form, "Description_Leave", form, EventArgs.Empty)
                        Assert.True(Field(Of Button)(form, "_BO_SAVE").Enabled)
                        ' The Id is read before the save so that the caller can compare it with
                        ' the key written to I4IDSP.
                        Dim id = Field(Of TextBox)(form, "_Id").Text
                        CallPrivate(form, "BO_SAVE_Click", form, EventArgs.Empty)
                        Return id
                    End Function)
    End Function

    <Fact>
    Public Sub PropertiesCreateADesignWhenNoneIsChosenThenSaveChanges()
        MainWindow()
        ' DSGValue is shared state, so the Finally block restores the chosen design whatever
        ' fails.
        Dim chosen = Globals.DSGValue
        Try
            Globals.DSGValue = 0
            ' The expected Id follows the coalesce rule. With no rows it is 0 + 10 = 10, and with
            ' a highest DSDSGN of 30 it is 40.
            Dim nextId = DbRows("select coalesce(max(DSDSGN), 0) + 10 from I4IDSP")(0)
            Dim id = SaveProperties("T9PROP", "Properties test")
            Assert.Equal(nextId, id)
            Assert.Equal({"T9PROP|Properties test"}, DbRows("select DSSHRT || '|' || DSDESC from I4IDSP where DSDSGN = " & id))
            ' This confirms that the DSGValue of 0 was never written as a design key.
            Assert.Empty(DbRows("select DSSHRT from I4IDSP where DSDSGN = 0"))

            ' Choosing the new design makes the second save act on it: the Id stays the same while
            ' the text changes.
            Globals.DSGValue = CInt(id)
            Assert.Equal(id, SaveProperties("T9PROP2", "Properties changed"))
            Assert.Equal({"T9PROP2|Properties changed"}, DbRows("select DSSHRT || '|' || DSDESC from I4IDSP where DSDSGN = " & id))
        Finally
            Globals.DSGValue = chosen
        End Try
    End Sub

    ''' <summary>Opens FrmDesign for the imported design, clicks New, types and saves.</summary>
    Private Shared Function SaveNewOutput(ByVal shortName As String, ByVal description As String) As (Id As String, Grid As List(Of String))
        ' DSGValue is set to the imported design before the form is built inside OnUi.
        Globals.DSGValue = ImportHostDesign()
        Return OnUi(Function()
                        Using form As New PC_Designer.GUI.FrmDesign
                            form.Show()
                            CallPrivate(form, "BO_NEW_Click", form, EventArgs.Empty)
                            ' The Id shown after New is read before saving, so the saved row can
                            ' be found by ODTDSG.
                            Dim id = Field(Of TextBox)(form, "ODesignId").Text
                            Field(Of TextBox)(form, "ODescrSh").Text = shortName
                            Field(Of TextBox)(form, "ODescr").Text = description
                            CallPrivate(form, "BO_SAVE1_Click", form, EventArgs.Empty)
                            ' The grid's item texts are copied into a list before Using disposes
                            ' the form.
                            Return (id, Field(Of ListView)(form, "OutputGrid").Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToList())
                        End Using
                    End Function)
    End Function

    <Fact>
    Public Sub NewOutputDesignIsSaved()
        Dim saved = SaveNewOutput("T9OUT", "Output test")

        Assert.Contains("T9OUT", saved.Grid)
        ' The row is looked up by both the host design (ODDSGN) and the new output Id (ODTDSG).
        Assert.Equal({"T9OUT|Output test"}, DbRows("select ODSHRT || '|' || ODDESC from I4IODP where ODDSGN = " & ImportHostDesign() & " and ODTDSG = " & saved.Id))
    End Sub

    <Fact>
    Public Sub DuplicateOutputShortNameIsRefused()
        ' Earlier messages are drained here so that only those raised by this save are compared.
        TakeMessages()
        ' INVXML is expected to exist already for the imported design. The save must show exactly
        ' one message and write no row under the new Id.
        Dim saved = SaveNewOutput("INVXML", "Duplicate test")

        Assert.Equal({MainWindow().RegionalSettings.StringOutput(2, 25, "", "")}, TakeMessages())
        Assert.Empty(DbRows("select ODSHRT from I4IODP where ODDSGN = " & ImportHostDesign() & " and ODTDSG = " & saved.Id))
    End Sub
End Class
