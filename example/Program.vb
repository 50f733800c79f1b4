''' <summary>
''' The example host: starts the kernel, shows the main form, stops the kernel.
''' </summary>
Public Module Program

    <STAThread>
    Public Sub Main()
        Application.EnableVisualStyles()
        Dim sDir As String = AppDomain.CurrentDomain.BaseDirectory
        If Not OblanorInit(0, Path.Combine(Path.GetTempPath(), "BelriZo.Example.log")) Then Return
        OblanorLoadMessages(Path.Combine(sDir, "messages.txt"))
        OblanorSetIniFile(Path.Combine(Path.GetTempPath(), "BelriZo.Example.ini"))
        Application.Run(New MainForm())
        OblanorExit()
    End Sub

End Module
