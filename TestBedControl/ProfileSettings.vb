' The profile view's drawing settings, saved as ProfileSettings.xml in the data folder.
Public Class ProfileSettings
    Public Property VerticalExaggeration As Double = 10
    Public Property ShowGrid As Boolean = True
End Class

' The putt fly-through's options, saved as PuttFlythroughOptions.xml in the data folder.
Public Class PuttFlythroughOptions
    Public Property CameraHeight As Double = 2
    Public Property CameraDistance As Double = 3
    Public Property FlightTime As Double = 4
End Class
