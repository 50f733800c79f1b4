Public Interface IPluginControl
    ''' <summary>
    ''' Lato in cui verrà agganciato il plugin.
    ''' </summary>
    ReadOnly Property DockSide As DockStyle
    Event UpdateUI()
    ''' <summary>
    ''' Subscribers receive the project name as the event argument.
    ''' </summary>
    Event UpdateProjectName(ByVal ProjectName As String)
End Interface

Public Interface IPluginConfigData
    ReadOnly Property ControlList As List(Of IPluginControl)
End Interface
