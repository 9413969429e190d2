' Form1's jobs and the rules of its controls, run from stubs/ as the README starts the program.
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' The data folder handed to ctlProfileView.myInit, where both settings files are saved.
    ''' </summary>
    Private Const DATA_FOLDER As String = "D:\my LorroTec Projects\IDE_World\data"
    Private Const DATA_FILES As String = "D:/my LorroTec Projects/IDE_World/data/" ' for the test's own file calls
    Private ReadOnly myForm As Form1

    Public Sub New()
        ' Relative paths resolve from the stubs folder four levels above the build output, and
        ' deleting both settings files first means no test starts with settings another test
        ' saved.
        Environment.CurrentDirectory = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs")
        IO.File.Delete(DATA_FILES & "ProfileSettings.xml")
        IO.File.Delete(DATA_FILES & "PuttFlythroughOptions.xml")
        myForm = New Form1
        myForm.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        myForm.Dispose()
    End Sub

    ' Runs action and answers each modal window it opens: in the settings dialog it sets the
    ' property name to value and presses OK or Cancel; a message box it closes. Returns how many
    ' windows it answered.
    Private Function RunAnswering(ByVal action As Action, ByVal name As String, ByVal value As Double, ByVal ok As Boolean) As Integer
        ' Ticks run on the UI thread while action waits in a modal message loop, so the timer
        ' reaches the dialog that blocks action; answered stops a closing window from being
        ' answered again on a later tick.
        Dim answered As New List(Of Form)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               Dim f As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(o) o.Modal AndAlso o.Visible AndAlso Not answered.Contains(o))
                               If f Is Nothing Then Exit Sub
                               answered.Add(f)
                               Dim dlg As dlgSettings = TryCast(f, dlgSettings)
                               If dlg Is Nothing Then
                                   f.Close()
                               Else
                                   ' The property is set on the dialog's edited copy, so OK saves
                                   ' value and Cancel throws it away.
                                   CallByName(dlg.PropertyGrid1.SelectedObject, name, CallType.Let, value)
                                   If ok Then dlg.AcceptButton.PerformClick() Else dlg.CancelButton.PerformClick()
                               End If
                           End Sub
        t.Start()
        action()
        t.Dispose()
        Return answered.Count
    End Function

    <Fact> Public Sub Start_LoadsSamplePuttAndOpensTopmostTrackManWindow()
        Assert.True(Application.OpenForms.OfType(Of Form2).Single().TopMost)
        Assert.Equal(36, myForm.MyProfileView.mySamples.Count)
    End Sub

    <Fact> Public Sub Load_PutsKeysInTimeOrderWithInvariantTimes()
        ' Under German culture 0.5 would print as 0,5, so keys matching "0.5" show that GenXML
        ' formats times invariantly.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        myForm.Button1.PerformClick()
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
        Dim n As String = Environment.NewLine
        Assert.Equal("<key time=""0"" x=""829"" y=""380"" z=""8"" />" & n & "<key time=""0.5"" x=""969"" y=""762"" z=""90"" />" & n & "<key time=""1"" x=""708"" y=""741"" z=""12"" />" & n, myForm.MyTimeLine1.GenXML)
        Assert.Equal("<key time=""0"" x=""826"" y=""645"" z=""40"" />" & n & "<key time=""0.5"" x=""826"" y=""645"" z=""40"" />" & n & "<key time=""0.6"" x=""636"" y=""736"" z=""12"" />" & n, myForm.MyTimeLine2.GenXML)
    End Sub

    <Fact> Public Sub Save_WritesBothArraysIntoTemplate()
        IO.File.Delete("e:/rubbish/DynamicFlyThrough.track")
        myForm.Button1.PerformClick()
        myForm.Button2.PerformClick()
        Dim track As String = IO.File.ReadAllText("e:\rubbish\DynamicFlyThrough.track")
        Assert.Contains("<camera>" & vbLf & myForm.MyTimeLine1.GenXML, track)
        Assert.Contains("<focus>" & vbLf & myForm.MyTimeLine2.GenXML, track)
        ' Both arrays follow their tags, and no text starting "{FLYCAM" is left in the track.
        Assert.DoesNotContain("{FLYCAM", track)
    End Sub

    <Fact> Public Sub Gen_TakesDefaultsFromHolesCsvAndLeavesMissingHole()
        myForm.Button3.PerformClick()
        ' With a tee at 826,400,2 and a pin at 636,736,2, the camera's middle key is 731,568
        ' raised 80 to 82, and the focus start x of 778.5 rounds to the even 778 under CInt.
        Assert.Equal({"826,400,12", "731,568,82", "655,702,14"}, myForm.MyTimeLine1.myKeys.Values)
        Assert.Equal({"778,484,2", "684,652,2", "636,736,2"}, myForm.MyTimeLine2.myKeys.Values)
        myForm.MyTimeLine1.SetCurrentHole("Hole 9")
        myForm.MyTimeLine1.AddTimeLineEntry(0.3, "1,2,3")
        ' Hole 9 matches no line, so nothing is cleared and the 0.3 key joins the three defaults.
        myForm.MyTimeLine1.GenerateDefaults()
        Assert.Equal(4, myForm.MyTimeLine1.myKeys.Count)
    End Sub

    <Fact> Public Sub ProfileView_MeasuresGroundDistance_EmptyTextLoadsNoPutt()
        Dim view As ctlProfileView = myForm.MyProfileView
        ' Trim drops each row's CR and the empty last row is skipped; ground distance adds 5 from
        ' 0,0 to 3,4 and 5 more to 6,8, ignoring z, giving 10.
        view.myLoad("0,0,0,1" & vbCr & "|1,3,4,1.5" & vbCr & "|2,6,8,1" & vbCr & "|")
        Assert.Equal(10.0, view.mySamples(2)(4))
        view.myLoad("")
        ' With no samples myCurrent becomes Min(5, -1) = -1, and Paint exits before indexing it.
        view.myRefresh(5)
        Assert.Empty(view.mySamples)
    End Sub

    <Fact> Public Sub StopWatch_RedrawsToLastSampleAndShowsTime()
        ' Button7 opens one window, which RunAnswering closes; 35 is the last index of the
        ' 36-sample putt.
        Assert.Equal(1, RunAnswering(AddressOf myForm.Button7.PerformClick, Nothing, 0, False))
        Assert.Equal(35, myForm.MyProfileView.myCurrent)
    End Sub

    <Fact> Public Sub ProfileSettings_OkSavesAndApplies_CancelChangesNothing()
        RunAnswering(AddressOf myForm.Button4.PerformClick, "VerticalExaggeration", 3, True)
        RunAnswering(AddressOf myForm.Button4.PerformClick, "VerticalExaggeration", 7, False)
        Assert.Equal(3.0, myForm.MyProfileView.mySettings.VerticalExaggeration)
        Dim fresh As New ctlProfileView
        fresh.myInit(DATA_FOLDER)
        ' A new view reads the saved file, showing that OK wrote 3 and Cancel wrote nothing over
        ' it.
        Assert.Equal(3.0, fresh.mySettings.VerticalExaggeration)
    End Sub

    <Fact> Public Sub FlightSettings_OkSavesAndRaises_CancelSavesNothing()
        Assert.Equal(1, RunAnswering(AddressOf myForm.Button6.PerformClick, "CameraHeight", 7, False))
        ' Cancel returns before EditSettings reaches its StreamWriter, so the file is never
        ' created.
        Assert.False(IO.File.Exists(DATA_FILES & "PuttFlythroughOptions.xml"))
        ' OK: the dialog, then Form1's "fly through refresh" message.
        Assert.Equal(2, RunAnswering(AddressOf myForm.Button6.PerformClick, "CameraHeight", 7, True))
        Dim fresh As New ctlProfileView
        fresh.myInit(DATA_FOLDER)
        Assert.Equal(7.0, fresh.myFlyThroughOptions.CameraHeight)
    End Sub

    <Fact> Public Sub InitJoystick_PollsStickThatFollowsPointer()
        myForm.Button5.PerformClick()
        Dim screen As Rectangle = Windows.Forms.Screen.PrimaryScreen.Bounds
        For Each corner As Integer In {0, 65535}
            ' Poll scales the pointer's offset by the screen size minus 1, so the top-left pixel
            ' gives 0 and the bottom-right pixel exactly 65535 on both axes.
            Cursor.Position = If(corner = 0, screen.Location, New Point(screen.Right - 1, screen.Bottom - 1))
            Dim until As Date = Now.AddMilliseconds(300)
            ' Pumping messages for 300 ms lets the joystick's 50 ms poll timer tick several times
            ' before the check.
            Do While Now < until
                Application.DoEvents()
            Loop
            Assert.Equal(corner, myForm.myJoystick.myState.X)
            Assert.Equal(corner, myForm.myJoystick.myState.Y)
        Next
    End Sub

    <Fact> Public Sub Gen8_MakesFormBorderlessRedWithRoundedCorners()
        myForm.Button8.PerformClick()
        Assert.Equal(FormBorderStyle.None, myForm.FormBorderStyle)
        Assert.Equal(Color.Red, myForm.BackColor)
        ' The rounded corner cuts pixel 1,1 out of the region, while 700,128 stays inside.
        Assert.False(myForm.Region.IsVisible(1, 1))
        Assert.True(myForm.Region.IsVisible(700, 128))
    End Sub
End Class
