' A timeline of keys from time 0 to 1, each an "x,y,z" position (z is height): index 1 holds
' the camera's location, index 2 its focal point.
Public Class ctlTimeLine
    Inherits UserControl

    Private Const AXIS_MARGIN As Integer = 40
    Private Const CAMERA_TEE_HEIGHT As Integer = 10 ' above the tee at the start
    Private Const CAMERA_MID_HEIGHT As Integer = 80 ' over the middle of the hole
    Private Const CAMERA_PIN_HEIGHT As Integer = 12 ' near the pin at the end
    Private Const CAMERA_END_FRACTION As Double = 0.9 ' the camera stops short of the pin
    Private Const FOCUS_START_FRACTION As Double = 0.25 ' the focal point looks ahead along the hole
    Private Const FOCUS_MID_FRACTION As Double = 0.75

    Private myIndex As Integer
    Private myWorldFolder As String
    Private myCurrentHole As String
    Friend myKeys As New SortedList(Of Double, String)

    Public Sub myInit(ByVal index As Integer, ByVal worldFolder As String)
        myIndex = index
        myWorldFolder = worldFolder
    End Sub

    Public Sub SetCurrentHole(ByVal holeName As String)
        myCurrentHole = holeName
        Me.Invalidate()
    End Sub

    ' A key at a time that is already held replaces it.
    Public Sub AddTimeLineEntry(ByVal time As Double, ByVal position As String)
        myKeys(time) = position
    End Sub

    ' The keys in time order, an element a key, for the track template.
    Public Function GenXML() As String
        Dim xml As New Text.StringBuilder
        For Each key As KeyValuePair(Of Double, String) In myKeys
            Dim p() As String = key.Value.Split(","c)
            xml.AppendLine(String.Format(Globalization.CultureInfo.InvariantCulture, "<key time=""{0}"" x=""{1}"" y=""{2}"" z=""{3}"" />", key.Key, p(0), p(1), p(2)))
        Next
        Return xml.ToString()
    End Function

    ' Replaces the keys with defaults from the current hole's tee and pin, read from the world
    ' folder's Holes.csv (name,tee x,tee y,tee z,pin x,pin y,pin z).
    Public Sub GenerateDefaults()
        For Each line As String In IO.File.ReadAllLines(myWorldFolder & "\Holes.csv")
            Dim f() As String = line.Split(","c)
            If f(0) <> myCurrentHole Then Continue For
            Dim tee() As Double = {Val(f(1)), Val(f(2)), Val(f(3))}
            Dim pin() As Double = {Val(f(4)), Val(f(5)), Val(f(6))}
            myKeys.Clear()
            If myIndex = 1 Then
                myKeys(0) = Along(tee, pin, 0, CAMERA_TEE_HEIGHT)
                myKeys(0.5) = Along(tee, pin, 0.5, CAMERA_MID_HEIGHT)
                myKeys(1) = Along(tee, pin, CAMERA_END_FRACTION, CAMERA_PIN_HEIGHT)
            Else
                myKeys(0) = Along(tee, pin, FOCUS_START_FRACTION, 0)
                myKeys(0.5) = Along(tee, pin, FOCUS_MID_FRACTION, 0)
                myKeys(1) = Along(tee, pin, 1, 0)
            End If
            Me.Invalidate()
        Next
    End Sub

    ' The point a fraction of the way from tee to pin, raised by height, as "x,y,z".
    Private Function Along(ByVal tee() As Double, ByVal pin() As Double, ByVal fraction As Double, ByVal height As Integer) As String
        Dim p(2) As Integer
        For i As Integer = 0 To 2
            p(i) = CInt(tee(i) + (pin(i) - tee(i)) * fraction)
        Next
        Return p(0) & "," & p(1) & "," & (p(2) + height)
    End Function

    ' A time axis from 0 at the left to 1 at the right, a marker for each key labelled with its
    ' position, and the current hole's name.
    Private Sub ctlTimeLine_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
        Dim axisY As Integer = Me.ClientSize.Height \ 2
        Dim axisWidth As Integer = Me.ClientSize.Width - 2 * AXIS_MARGIN
        e.Graphics.DrawString(myCurrentHole, Me.Font, Brushes.Black, 2, 2)
        e.Graphics.DrawLine(Pens.Black, AXIS_MARGIN, axisY, AXIS_MARGIN + axisWidth, axisY)
        For Each key As KeyValuePair(Of Double, String) In myKeys
            Dim x As Single = AXIS_MARGIN + CSng(key.Key) * axisWidth
            e.Graphics.FillRectangle(Brushes.Red, x - 3, axisY - 6, 6, 12)
            e.Graphics.DrawString(key.Value, Me.Font, Brushes.Black, x - 30, axisY + 8)
        Next
    End Sub
End Class
