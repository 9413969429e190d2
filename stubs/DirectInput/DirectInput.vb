' Stand-in for Managed DirectX's Microsoft.DirectX.DirectInput, with only what ctlJoystick calls.
' It is a device stand-in: one attached stick whose X and Y follow the mouse pointer across the
' primary screen over 0 to 65535, with no button held.

Public Enum DeviceClass
    GameControl
End Enum

Public Enum EnumDevicesFlags
    AttachedOnly
End Enum

Public Enum DeviceDataFormat
    Joystick
End Enum

<Flags()> Public Enum CooperativeLevelFlags
    Background = 1
    NonExclusive = 2
End Enum

Public Class DeviceInstance
    Public ReadOnly Property InstanceGuid As Guid = Guid.NewGuid()
End Class

Public Class Manager
    Public Shared Function GetDevices(ByVal deviceType As DeviceClass, ByVal flags As EnumDevicesFlags) As List(Of DeviceInstance)
        Return New List(Of DeviceInstance) From {New DeviceInstance}
    End Function
End Class

Public Structure JoystickState
    Public X As Integer
    Public Y As Integer

    Public Function GetButtons() As Byte()
        Return New Byte(31) {}
    End Function
End Structure

Public Class Device
    Private Const AXIS_MAX As Integer = 65535

    Public Sub New(ByVal instanceGuid As Guid)
    End Sub

    Public Sub SetDataFormat(ByVal format As DeviceDataFormat)
    End Sub

    Public Sub SetCooperativeLevel(ByVal parent As Control, ByVal flags As CooperativeLevelFlags)
    End Sub

    Public Sub Acquire()
    End Sub

    ' Reads the stick: the pointer's place on the primary screen.
    Public Sub Poll()
        Dim screen As Rectangle = Windows.Forms.Screen.PrimaryScreen.Bounds
        _CurrentJoystickState.X = CInt(CLng(Cursor.Position.X - screen.Left) * AXIS_MAX \ (screen.Width - 1))
        _CurrentJoystickState.Y = CInt(CLng(Cursor.Position.Y - screen.Top) * AXIS_MAX \ (screen.Height - 1))
    End Sub

    Public ReadOnly Property CurrentJoystickState As JoystickState
End Class
