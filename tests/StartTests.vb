' Jobs 1 to 4: the start.
<Collection("program")>
Public Class StartTests
    Private ReadOnly P As ProgramFixture

    Public Sub New(fixture As ProgramFixture)
        P = fixture
    End Sub

    <Fact>
    Public Sub PreviousFileShowsItsOwnDayInShadesAndTheWelcomePage()
        Dim today = P.Run(Function() ProgramFixture.Dom(P.Form.WebBrowser2).GetElementById("today"))
        Assert.Equal(96, P.Run(Function() today.options.length))
        Assert.Equal("00:00|Sleeping", P.Run(Function() today.options(0).text))
        Assert.Equal("#F3FFF3", P.Run(Function() today.options(0).style.backgroundColor))
        Assert.Equal("10:00|Running", P.Run(Function() today.options(40).text))
        Assert.Equal("#72FF72", P.Run(Function() today.options(40).style.backgroundColor))
        Assert.Equal("19:30|Swimming slowly", P.Run(Function() today.options(78).text))
        Assert.Contains("Welcome to Diet by Colours", P.Run(Function() ProgramFixture.Text(P.Form.WebBrowser1)))
        Assert.True(P.Run(Function() P.Form.WebBrowser1.Visible))
    End Sub
End Class
