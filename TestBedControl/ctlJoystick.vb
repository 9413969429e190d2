' Shows a joystick read through DirectInput: a box with a dot at the stick's X and Y, and the
' buttons held down.
Public Class ctlJoystick
    Inherits UserControl

    ''' <summary>
    ''' The scale of myState.X and Y, so a reading of 65535 lands on the box's right or bottom edge.
    ''' </summary>
    Private Const AXIS_MAX As Integer = 65535 ' DirectInput's default axis range is 0 to 65535
    Private Const DOT_SIZE As Integer = 8
    Private Const POLL_INTERVAL As Integer = 50 ' milliseconds

    Private myDevice As Device
    Private WithEvents myTimer As New Timer
    ''' <summary>
    ''' The last polled state, kept for painting and Friend so code outside the control can read the
    ''' stick's position.
    ''' </summary>
    Friend myState As JoystickState

    ' Finds and acquires the first attached game controller; bStart polls it on a timer.
    Public Sub myInit(ByVal bStart As Boolean)
        ' Only the first attached controller is taken; with none, myDevice stays Nothing, no timer
        ' runs and Paint shows "No joystick".
        For Each instance As DeviceInstance In Manager.GetDevices(DeviceClass.GameControl, EnumDevicesFlags.AttachedOnly)
            myDevice = New Device(instance.InstanceGuid)
            Exit For
        Next
        If myDevice Is Nothing Then Exit Sub
        myDevice.SetDataFormat(DeviceDataFormat.Joystick)
        myDevice.SetCooperativeLevel(Me.ParentForm, CooperativeLevelFlags.Background Or CooperativeLevelFlags.NonExclusive)
        myDevice.Acquire()
        myTimer.Interval = POLL_INTERVAL
        ' The device is acquired either way, and the single poll below fills myState so the dot is
        ' placed even when bStart leaves the timer off.
        myTimer.Enabled = bStart
        PollStick()
    End Sub

    Private Sub PollStick()
        myDevice.Poll()
        myState = myDevice.CurrentJoystickState
        Me.Invalidate()
    End Sub

    Private Sub myTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles myTimer.Tick
        PollStick()
    End Sub

    Private Sub ctlJoystick_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
        Dim box As New Rectangle(0, 0, Me.ClientSize.Width - 1, Me.ClientSize.Height - 1)
        e.Graphics.DrawRectangle(Pens.Black, box)
        If myDevice Is Nothing Then
            e.Graphics.DrawString("No joystick", Me.Font, Brushes.Black, 2, 2)
            Exit Sub
        End If
        ' CLng keeps the product out of Integer overflow; for X 32768 in a box 199 wide,
        ' 32768*199\65535 gives 99, near the middle.
        Dim x As Integer = CInt(CLng(myState.X) * box.Width \ AXIS_MAX)
        Dim y As Integer = CInt(CLng(myState.Y) * box.Height \ AXIS_MAX)
        e.Graphics.FillEllipse(Brushes.Red, x - DOT_SIZE \ 2, y - DOT_SIZE \ 2, DOT_SIZE, DOT_SIZE)
        Dim held As String = ""
        Dim buttons() As Byte = myState.GetButtons()
        For i As Integer = 0 To buttons.Length - 1
            ' Buttons are numbered from 1, so with bytes 0 and 2 set the text reads "Buttons: 1
            ' 3".
            If buttons(i) <> 0 Then held &= " " & (i + 1)
        Next
        e.Graphics.DrawString("Buttons:" & held, Me.Font, Brushes.Black, 2, 2)
    End Sub
End Class
