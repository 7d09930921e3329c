''' <summary>The About dialog the ribbon's "About" tool opens.</summary>
Public Class AboutTests
    <Fact>
    Public Sub RibbonAboutShowsVersionFromConfigurationAndCloses()
        Dim form = MainWindow()
        Dim shown As String = Nothing
        ' The handler is registered before the ribbon click so it is in place when the About
        ' dialog appears; it records Label2's text and then presses the dialog's close button.
        WhenShown(Of PC_Designer.GUI.About)(Sub(dialog)
                                                  shown = Field(Of Label)(dialog, "Label2").Text
                                                  Field(Of Button)(dialog, "BO_CLOSE").PerformClick()
                                              End Sub)
        OnUi(Sub() DirectCast(RibbonControl(form, "About"), Button).PerformClick())

        ' Substring(8) drops the eight characters of "Version=", so a line "Version=X" yields "X".
        Dim version = File.ReadAllLines(Path.Combine(AppDir, "Configuration.ini")).First(Function(line) line.StartsWith("Version=")).Substring(8)
        Assert.Equal(Caption("About", "Label2") & " " & version, shown)
    End Sub
End Class
