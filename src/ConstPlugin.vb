''' <summary>
''' Holds three public string constants naming plugin configuration data and the left and right
''' trays.
''' </summary>
Public Module ConstPlugin
    Public Const PLUGIN_CONFIGURATION_DATA As String = "ConfigurationData"
    Public Const PLUGIN_LEFT_TRAY As String = "LeftTray"
    Public Const PLUGIN_RIGHT_TRAY As String = "RightTray"
End Module
