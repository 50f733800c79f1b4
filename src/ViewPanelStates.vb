''' <summary>
''' Four states valued 0 to 3; ALWAYS (3) equals ONLYDRAW Or ONLYMACHINING (1 Or 2).
''' </summary>
Public Enum ViewPanelStates
    NEVER = 0
    ONLYDRAW = 1
    ONLYMACHINING = 2
    ALWAYS = 3
End Enum
