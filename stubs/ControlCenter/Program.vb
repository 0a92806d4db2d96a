' STAND-IN for the RMM host program's start-up: reads its settings, loads the plug-in and shows the console.
Public Module Program
    <STAThread>
    Public Sub Main(args As String())
        Application.EnableVisualStyles()
        Dim host = ControlCenter.Host.FromConfig()
        Application.Run(New MainForm(host, Plugins.Load(ControlCenter.Host.Settings().AppSettings.Settings("PluginPath").Value)))
    End Sub
End Module
