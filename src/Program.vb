Imports PC_Designer.CLS
Module Program

    '''<summary>
    '''The entry point for the application
    '''</summary>
    <STAThread()> _
    Sub Main()
        ' Both settings must be applied before the first form is created, so they come before Run.
        Call Application.EnableVisualStyles()
        Call Application.SetCompatibleTextRenderingDefault(False)

        ' Start the application.
        Call Application.Run(GlobalVar.GetGlobalVar.MainFormDisplay)
    End Sub
 
End Module
