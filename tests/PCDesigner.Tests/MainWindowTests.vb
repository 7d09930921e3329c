Imports Infragistics.Win.UltraWinToolbars

''' <summary>The main window as Program.Main builds it, and its ribbon.</summary>
Public Class MainWindowTests
    <Fact>
    Public Sub RibbonCaptionsComeFromLanguageFile()
        Dim form = MainWindow()
        Dim designCombo = OnUi(Function() RibbonControl(form, "Design Template").Parent.Controls(0).Text)
        Dim ftpServer = OnUi(Function() RibbonControl(form, "FTP Server").Text)

        Assert.Equal(Caption("LoadSpoolFile", "Label6"), designCombo)
        Assert.Equal(Caption("MainMenu", "ITM0012"), ftpServer)
        Assert.NotEqual(designCombo, ftpServer)
    End Sub
End Class
