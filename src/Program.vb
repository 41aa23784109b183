''' <summary>
''' The start: the program folder and the settings the login reads before consett, then the login form,
''' whose constructor makes MainForm its MDI parent and shows it.
''' </summary>
Module Program
    <STAThread()>
    Sub Main()
        Application.EnableVisualStyles()
        SKCurDir = Application.StartupPath
        compcode = Setting("COMPCODE") : Node_Id = Setting("NODEID")
        DispSet = Screen.PrimaryScreen.Bounds.Width & "*" & Screen.PrimaryScreen.Bounds.Height
        frmSKSUNMAIN.Show()
        Application.Run(MainForm)
    End Sub
End Module
