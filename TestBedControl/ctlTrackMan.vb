' The TrackMan link panel that Form2 holds.
Public Class ctlTrackMan
    Inherits UserControl
End Class
