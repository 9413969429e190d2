' The height profile of a putt: its height against the distance travelled over the ground from
' the first sample, with the ball at the current sample.
Public Class ctlProfileView
    Inherits UserControl

    Private Const PLOT_MARGIN As Integer = 10
    Private Const BALL_SIZE As Integer = 8
    Private Const GRID_STEP As Integer = 40 ' pixels between grid lines

    Public Event eFlyThrouhOptionsSaved()

    Private myDataFolder As String
    Private myDebug As Boolean
    Friend mySettings As New ProfileSettings
    Friend myFlyThroughOptions As New PuttFlythroughOptions
    ' A sample a row: time, x, y, z and the distance travelled over the ground.
    Friend mySamples As New List(Of Double())
    Friend myCurrent As Integer

    ' Takes the settings saved in the data folder, where there are any.
    Public Sub myInit(ByVal dataFolder As String)
        myDataFolder = dataFolder
        mySettings = LoadSettings(mySettings, "ProfileSettings.xml")
        myFlyThroughOptions = LoadSettings(myFlyThroughOptions, "PuttFlythroughOptions.xml")
    End Sub

    ' The putt's rows, "time,x,y,z" each, joined by "|".
    Public Sub myLoad(ByVal text As String)
        mySamples.Clear()
        myCurrent = 0
        For Each row As String In text.Split("|"c)
            Dim f() As String = row.Trim().Split(","c)
            If f.Length < 4 Then Continue For
            Dim distance As Double = 0
            If mySamples.Count > 0 Then
                Dim last() As Double = mySamples(mySamples.Count - 1)
                distance = last(4) + Math.Sqrt((Val(f(1)) - last(1)) ^ 2 + (Val(f(2)) - last(2)) ^ 2)
            End If
            mySamples.Add(New Double() {Val(f(0)), Val(f(1)), Val(f(2)), Val(f(3)), distance})
        Next
        Me.Invalidate()
    End Sub

    ' Debug drawing writes the current sample's number and values on the view.
    Public Sub SetDebug(ByVal debug As Boolean)
        myDebug = debug
        Me.Invalidate()
    End Sub

    ' Puts the ball at sample i, the last sample once i is past the end, and redraws at once.
    Public Sub myRefresh(ByVal i As Integer)
        myCurrent = Math.Min(i, mySamples.Count - 1)
        Me.Refresh()
    End Sub

    Public Sub ShowSettings()
        Dim settings As ProfileSettings = EditSettings(mySettings, "ProfileSettings.xml", "Profile Settings")
        If settings Is Nothing Then Exit Sub
        mySettings = settings
        Me.Refresh()
    End Sub

    Public Sub ShowPuttFlythroughOptions()
        Dim options As PuttFlythroughOptions = EditSettings(myFlyThroughOptions, "PuttFlythroughOptions.xml", "Putt Fly-through Options")
        If options Is Nothing Then Exit Sub
        myFlyThroughOptions = options
        RaiseEvent eFlyThrouhOptionsSaved()
    End Sub

    ' The settings saved in the data folder, or the given ones when none are saved.
    Private Function LoadSettings(Of T)(ByVal settings As T, ByVal fileName As String) As T
        Try
            Using reader As New IO.StreamReader(myDataFolder & "\" & fileName)
                Return CType(New Xml.Serialization.XmlSerializer(GetType(T)).Deserialize(reader), T)
            End Using
        Catch ex As IO.FileNotFoundException
            Return settings
        End Try
    End Function

    ' Shows the settings dialog on a copy of settings; OK saves the copy to the data folder and
    ' returns it, Cancel returns Nothing.
    Private Function EditSettings(Of T)(ByVal settings As T, ByVal fileName As String, ByVal title As String) As T
        Dim serializer As New Xml.Serialization.XmlSerializer(GetType(T))
        Dim copy As New IO.StringWriter
        serializer.Serialize(copy, settings)
        Dim edited As T = CType(serializer.Deserialize(New IO.StringReader(copy.ToString())), T)
        Using dlg As New dlgSettings
            dlg.Text = title
            dlg.PropertyGrid1.SelectedObject = edited
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Return Nothing
        End Using
        Using writer As New IO.StreamWriter(myDataFolder & "\" & fileName)
            serializer.Serialize(writer, edited)
        End Using
        Return edited
    End Function

    Private Sub ctlProfileView_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
        If mySettings.ShowGrid Then
            For x As Integer = 0 To Me.ClientSize.Width Step GRID_STEP
                e.Graphics.DrawLine(Pens.LightGray, x, 0, x, Me.ClientSize.Height)
            Next
            For y As Integer = Me.ClientSize.Height To 0 Step -GRID_STEP
                e.Graphics.DrawLine(Pens.LightGray, 0, y, Me.ClientSize.Width, y)
            Next
        End If
        If mySamples.Count = 0 Then Exit Sub
        ' The distance fills the width; heights are above the lowest sample, exaggerated.
        Dim scale As Double = (Me.ClientSize.Width - 2 * PLOT_MARGIN) / mySamples(mySamples.Count - 1)(4)
        Dim lowest As Double = mySamples.Min(Function(s) s(3))
        Dim points(mySamples.Count - 1) As PointF
        For i As Integer = 0 To mySamples.Count - 1
            points(i) = New PointF(CSng(PLOT_MARGIN + mySamples(i)(4) * scale), CSng(Me.ClientSize.Height - PLOT_MARGIN - (mySamples(i)(3) - lowest) * scale * mySettings.VerticalExaggeration))
        Next
        e.Graphics.DrawLines(Pens.DarkGreen, points)
        Dim ball As PointF = points(myCurrent)
        e.Graphics.FillEllipse(Brushes.Red, ball.X - BALL_SIZE \ 2, ball.Y - BALL_SIZE, BALL_SIZE, BALL_SIZE)
        If myDebug Then
            Dim s() As Double = mySamples(myCurrent)
            e.Graphics.DrawString(String.Format("sample {0}: t={1} x={2} y={3} z={4}", myCurrent, s(0), s(1), s(2), s(3)), Me.Font, Brushes.Black, PLOT_MARGIN, PLOT_MARGIN)
        End If
    End Sub
End Class
