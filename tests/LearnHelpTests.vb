' The Learn pages, Portions, the video, Help, and the day saved at closing.
Imports System.ComponentModel
Imports System.IO

<Collection("program")>
Public Class LearnHelpTests
    Private ReadOnly P As ProgramFixture

    Public Sub New(fixture As ProgramFixture)
        P = fixture
    End Sub

    <Fact>
    Public Sub LearnMenuShowsEachTopicsPage()
        ' Each Learn menu item is paired with the heading its page must contain. The test waits
        ' for that heading after each click before checking visibility. The headings all differ,
        ' so the page left from the previous click can never satisfy the wait.
        Dim pages As New Dictionary(Of MenuItem, String) From {
            {P.Form.mnuDieting, "<h1>Dieting"}, {P.Form.bookperson, "<h1>Personal Data"}, {P.Form.mnuLearnAct, "<h1>Activity"},
            {P.Form.mnuComposition, "<h1>Food Composition"}, {P.Form.mnuLearnEnough, "<h1>Enough?"}, {P.Form.mnuHealthy, "<h1>Healthy Eating"}}
        For Each page In pages
            P.Click(page.Key)
            ProgramFixture.WaitFor(Function() P.Run(Function() ProgramFixture.Text(P.Form.WebBrowser1).Contains(page.Value)))
            Assert.True(P.Run(Function() P.Form.WebBrowser1.Visible))
        Next
    End Sub

    <Fact>
    Public Sub PortionsShowsThePicturesAndHidesPrint()
        P.Click(P.Form.mnuPics)
        Dim page As String = P.Run(Function() ProgramFixture.Text(P.Form.WebBrowser1))
        Assert.Contains("Food Pictures", page)
        ' The expected path joins Bin and the file name with a backslash, so this asserts the
        ' literal markup the program writes. The next line separately checks, through
        ' Path.Combine, that the picture is really there.
        Assert.Contains("<img src='" & ProgramFixture.Bin & "\portions.jpg'>", page)
        Assert.True(File.Exists(Path.Combine(ProgramFixture.Bin, "portions.jpg")))
        ' The Portions page hides Print, and the assertion after the Help click shows that a later
        ' page brings it back.
        Assert.False(P.Run(Function() P.Form.mnuPrint.Visible))
        P.Click(P.Form.mnuHelp)
        Assert.True(P.Run(Function() P.Form.mnuPrint.Visible))
    End Sub

    <Fact>
    Public Sub VideoRunsAndTheProgramWaitsForIt()
        ' BeginInvoke queues the click without waiting for it, so the test thread stays free to
        ' look for the video window. IsCompleted then tells whether the click handler has returned
        ' yet.
        Dim clicked As IAsyncResult = P.Form.BeginInvoke(Sub() P.Form.mnuVid.PerformClick())
        ProgramFixture.WaitFor(Function() ProgramFixture.Shell("xdotool", "search --name ""^Video of Program$""") <> "")
        ' While the video window exists, the click has not returned, so the program is still
        ' waiting for the video process.
        Assert.False(clicked.IsCompleted)
        ProgramFixture.WaitFor(Function() clicked.IsCompleted)
        Assert.Equal("", ProgramFixture.Shell("xdotool", "search --name ""^Video of Program$"""))
    End Sub

    <Fact>
    Public Sub WithoutTheVideoTheProgramSaysSo()
        Dim video As String = Path.Combine(ProgramFixture.Bin, "video.exe")
        ' The Finally block moves the file back even if the assertion fails, so later tests in the
        ' shared collection still find video.exe.
        File.Move(video, video & ".away")
        Try
            P.Form.BeginInvoke(Sub() P.Form.mnuVid.PerformClick())
            Assert.Equal("Problem accessing video.", P.Answer("OK"))
        Finally
            File.Move(video & ".away", video)
        End Try
    End Sub

    <Fact>
    Public Sub HelpShowsTheHelpPage()
        P.Click(P.Form.mnuHelp)
        Dim page As String = P.Run(Function() ProgramFixture.Text(P.Form.WebBrowser1))
        Assert.Contains("<u>Help</u>", page)
        Assert.Contains("<li>Enter your details from the Personal menu</li>", page)
    End Sub

    <Fact>
    Public Sub ClosingWritesTheActivityDayIntoTheFile()
        Dim day As String = "select activity from mets, metdiet where mets.id = metdiet.met and type = 4 order by mins"
        ProgramFixture.Sql(P.File, "update metdiet set met = 22 where type = 4") ' Sprinting, in no day of the page's
        ' Closing the window raises Closing, as here, before the program ends.
        P.Run(Sub() GetType(Form).GetMethod("OnClosing", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(P.Form, {New CancelEventArgs()}))
        Dim shown As String = P.Run(Function() String.Join(vbLf, Enumerable.Range(0, 96).Select(Function(i) CStr(ProgramFixture.Dom(P.Form.WebBrowser2).GetElementById("metactdo").options(i).text))))
        Assert.Equal(shown, ProgramFixture.Sql(P.File, day))
        ' The rows were set to met 22 beforehand, so the absence of Sprinting shows that closing
        ' overwrote every type 4 row with the page's day.
        Assert.DoesNotContain("Sprinting", shown)
    End Sub
End Class
