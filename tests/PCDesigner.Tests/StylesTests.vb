''' <summary>The styles (I4IOFP) of an output design in GUI.FrmStyles.</summary>
Public Class StylesTests
    <Fact>
    Public Sub StyleIsAddedChangedAndDeleted()
        Dim design = ImportHostDesign()
        ' This counts I4IOFP rows across all designs, so a refused save that wrote anywhere would
        ' change the count.
        Dim all = Function() OutputDesignTests.DbRows("select count(*) from I4IOFP")(0)
        ' Each matching row becomes one "name|desc|font|size|type" string. OFTDSG = 1 matches the
        ' FrmDesignODesignId set below, so an empty list means the style is gone.
        Dim styles = Function() OutputDesignTests.DbRows("select OFNAME || '|' || OFDESC || '|' || OFFONT || '|' || OFSIZE || '|' || OFTYPE from I4IOFP where OFDSGN = " & design & " and OFTDSG = 1 and OFNAME = 'T10STYLE'")
        Dim listed = OnUi(Function()
                              Using form As New PC_Designer.GUI.FrmStyles With {.FrmDesignID = design.ToString(), .FrmDesignODesignId = "1"}
                                  form.Show()
                                  Dim grid = Field(Of ListView)(form, "StyleGrid")
                                  ' The names are captured right after the form loads, before
                                  ' anything is added; "NORMAL" is expected among them.
                                  Dim names = grid.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToList()
                                  Dim type = Sub(box As String, text As String) Field(Of TextBox)(form, box).Text = text

                                  CallPrivate(form, "BO_NEW_Click", form, EventArgs.Empty)
                                  type("OStyleName", "T10STYLE") : type("OStyleDesc", "Styles test") : type("OFontName", "Arial") : type("OFontSize", "12") : type("OFontType", "B")
                                  CallPrivate(form, "BO_SAVE1_Click", form, EventArgs.Empty)
                                  Assert.Equal({"T10STYLE|Styles test|Arial|12|B"}, styles())

                                  ' The name keys the style: one already listed, in any case, or none is refused.
                                  Dim count = all()
                                  ' Messages is emptied so only the two refusals below are
                                  ' compared, in order.
                                  TakeMessages()
                                  ' "t10style" repeats the saved name in another case and " " is
                                  ' blank. Each must be refused with its own message and leave the
                                  ' row count unchanged.
                                  For Each name In {"t10style", " "}
                                      CallPrivate(form, "BO_NEW_Click", form, EventArgs.Empty)
                                      type("OStyleName", name) : type("OStyleDesc", "Refused")
                                      CallPrivate(form, "BO_SAVE1_Click", form, EventArgs.Empty)
                                  Next
                                  Assert.Equal({Caption("FrmStyles", "NameExists"), Caption("FrmStyles", "NameEmpty")}, TakeMessages())
                                  Assert.Equal(count, all())

                                  ' Selecting the row loads it into the boxes, so the save updates
                                  ' it; the assert shows font and type kept while description and
                                  ' size change.
                                  grid.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "T10STYLE").Selected = True
                                  type("OStyleDesc", "Styles changed") : type("OFontSize", "14")
                                  CallPrivate(form, "BO_SAVE1_Click", form, EventArgs.Empty)
                                  Assert.Equal({"T10STYLE|Styles changed|Arial|14|B"}, styles())

                                  grid.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "T10STYLE").Selected = True
                                  ' The delete asks for confirmation. Yes is queued before the
                                  ' click so the watcher answers that box with it.
                                  Answers.Enqueue(DialogResult.Yes)
                                  CallPrivate(form, "BO_DEL_Click", form, EventArgs.Empty)
                                  Return names
                              End Using
                          End Function)

        Assert.Contains("NORMAL", listed)
        Assert.Empty(styles())
    End Sub
End Class
