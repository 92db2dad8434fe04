Public Class TrackerTests

    <Fact>
    Public Sub StartOpensTheTrackerWindow()
        Using program As New ChildProgram("DokodemoPenTablet.exe")
            Assert.False(program.Process.WaitForExit(3000), String.Join(vbLf, program.Lines(0)))
        End Using
        ' Mono widens the 60x60 client area while the designer sets it (to its minimum window width,
        ' then to its own font), so only the placeholder image keeps that size here.
        Using tracker As New Tracker
            Assert.Equal(FormBorderStyle.None, tracker.FormBorderStyle)
            Assert.True(tracker.TopMost)
            Assert.Equal(New Size(60, 60), tracker.BackgroundImage.Size)
        End Using
    End Sub
End Class
