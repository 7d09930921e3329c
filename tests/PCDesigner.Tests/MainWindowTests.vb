''' <summary>The main window as Program.Main builds it, and its ribbon.</summary>
Public Class MainWindowTests
    <Fact>
    Public Sub RibbonTabsSwapTheSpoolAndPicturePanels()
        Dim form = MainWindow()
        ' Both panels' Visible flags are joined into one string such as "False True", so each
        ' tab's state is read inside the same UI call that clicked the tab.
        Dim shown = Function() Field(Of GroupBox)(form, "groupBox1").Visible & " " & Field(Of GroupBox)(form, "groupBox2").Visible

        Dim onDesignTab = OnUi(Function()
                                   DirectCast(RibbonControl(form, "Identify and Design"), Button).PerformClick()
                                   Return shown()
                               End Function)
        Dim onGeneralTab = OnUi(Function()
                                    DirectCast(RibbonControl(form, "General"), Button).PerformClick()
                                    Return shown()
                                End Function)

        ' The design tab must hide groupBox1 and show groupBox2, and the General tab must swap
        ' them back.
        Assert.Equal("False True", onDesignTab)
        Assert.Equal("True False", onGeneralTab)
    End Sub
End Class
