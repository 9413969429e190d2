''' <summary>
''' Form1 drives two timeline controls and a profile view. On load it stretches itself across the
''' primary screen, initialises both timelines with the same data folder and hole, and feeds the
''' profile view a CSV read from disk. It then opens Form2. Buttons add sample timeline entries,
''' reset both timelines to defaults, or splice each timeline's GenXML output into a track template
''' and write the result to a new file. Other buttons open profile view dialogs, start the joystick,
''' time 500 profile refreshes, or turn the window into a borderless rounded frame around the
''' profile view.
''' </summary>
Public Class Form1

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click


        ' Each call pairs a numeric key with a string of three comma-separated numbers, and
        ' Refresh redraws the control once the batch is added.
        MyTimeLine1.AddTimeLineEntry(0, "829,380,8")
        MyTimeLine1.AddTimeLineEntry(0.5, "969,762,90")
        MyTimeLine1.AddTimeLineEntry(1.0, "708,741,12")
        MyTimeLine1.Refresh()

        MyTimeLine2.AddTimeLineEntry(0, "826,645,40")
        MyTimeLine2.AddTimeLineEntry(0.5, "826,645,40")
        MyTimeLine2.AddTimeLineEntry(0.6, "636,736,12")
        MyTimeLine2.Refresh()

    End Sub

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Me.Left = 20
        ' Setting Left to 20 and the width to the working area minus 40 leaves a 20-pixel margin
        ' on each side; a 1920-wide working area gives a width of 1880, spanning x = 20 to 1900.
        Me.Width = Screen.PrimaryScreen.WorkingArea.Width - 40
        MyTimeLine1.myInit(1, "D:\my LorroTec Projects\IDE_World")
        MyTimeLine2.myInit(2, "D:\my LorroTec Projects\IDE_World")

        MyTimeLine1.SetCurrentHole("Hole 1")
        MyTimeLine2.SetCurrentHole("Hole 1")

        MyProfileView.myInit("D:\my LorroTec Projects\IDE_World\data")
        Dim str As String = System.IO.File.ReadAllText("D:\my LorroTec Projects\IDE_World\RAWDATA\LiveData\putts\Hole 10\SAMPLEPLAYER(1).csv")
        ' Replacing each Environment.NewLine with "|" collapses the file to one line before myLoad
        ' gets it; other line-ending styles pass through unchanged.
        str = str.Replace(Environment.NewLine, "|")
        MyProfileView.myLoad(str)
        MyProfileView.SetDebug(True)
        Form2.Show()
    End Sub

    Private Sub MyTimeLine1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyTimeLine1.Load

    End Sub

    Private Sub MyTimeLine2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyTimeLine2.Load

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim str As String = pelritoUtils.ReadCompleteFile("D:\my LorroTec Projects\Beta1\Resources\FlyThrough.track")
        ' The first timeline's XML fills {FLYCAMARRAY} and the second's fills {FLYCAMFOCUSARRAY};
        ' if the template lacks a placeholder, that text is written unchanged.
        str = str.Replace("{FLYCAMARRAY}", MyTimeLine1.GenXML)
        str = str.Replace("{FLYCAMFOCUSARRAY}", MyTimeLine2.GenXML)
        pelritoUtils.WriteCompleteFile("e:\rubbish\DynamicFlyThrough.track", str)


    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        MyTimeLine1.GenerateDefaults()
        MyTimeLine2.GenerateDefaults()
    End Sub

    Private Sub MyProfileView_eFlyThrouhOptionsSaved() Handles MyProfileView.eFlyThrouhOptionsSaved
        MsgBox("fly through refresh")
    End Sub

    Private Sub MyProfileView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyProfileView.Load

    End Sub

    Private Sub MyProfileView_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        MyProfileView.ShowSettings()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        myJoystick.myInit(True)
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        MyProfileView.ShowPuttFlythroughOptions()
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' Shows the elapsed seconds, to six decimals, for 500 calls of myRefresh with arguments 1
        ' through 500.
        Dim t As DateTime = Now

        For i As Integer = 1 To 500
            MyProfileView.myRefresh(i)
        Next
        Dim t2 As DateTime = Now
        Dim TotalTime As Double = t2.Subtract(t).TotalSeconds
        MsgBox(TotalTime.ToString("0.000000"))
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ' With no border, the form is sized to exactly the view's 1400 by 256 and the view is
        ' placed at 0,0, so the view covers the whole form.
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        MyProfileView.Anchor = AnchorStyles.None
        MyProfileView.Height = 256
        MyProfileView.Width = 1400

        Me.Height = MyProfileView.Height
        Me.Width = MyProfileView.Width
        MyProfileView.Top = 0
        MyProfileView.Left = 0

        MyProfileView.BringToFront()

        ' The outline runs clockwise from the top-left corner, with four 28-pixel quarter arcs
        ' joined by straight edges; for a 1400-wide form the top edge runs from x = 28 to 1372.
        Dim path As System.Drawing.Drawing2D.GraphicsPath = New System.Drawing.Drawing2D.GraphicsPath()
        path.StartFigure()
        Dim cornerDiameter As Integer = 28
        path.AddArc(New Rectangle(0, 0, cornerDiameter, cornerDiameter), 180, 90)
        path.AddLine(cornerDiameter, 0, Me.Width - cornerDiameter, 0)
        path.AddArc(New Rectangle(Me.Width - cornerDiameter, 0, cornerDiameter, cornerDiameter), -90, 90)
        path.AddLine(Me.Width, cornerDiameter, Me.Width, Me.Height - cornerDiameter)
        path.AddArc(New Rectangle(Me.Width - cornerDiameter, Me.Height - cornerDiameter, cornerDiameter, cornerDiameter), 0, 90)
        path.AddLine(Me.Width - cornerDiameter, Me.Height, cornerDiameter, Me.Height)
        path.AddArc(New Rectangle(0, Me.Height - cornerDiameter, cornerDiameter, cornerDiameter), 90, 90)
        path.CloseFigure()
        ' The previous region is disposed only after the new one is assigned, and the path is
        ' released once the Region has been built from it.
        Dim oldRegion As Region = Me.Region
        Me.Region = New Region(path)
        If oldRegion IsNot Nothing Then oldRegion.Dispose()
        path.Dispose()

        Me.BackColor = Color.Red
    End Sub
End Class
