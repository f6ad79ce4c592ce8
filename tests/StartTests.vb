' The start and File > Exit: the ones that end the program run the built dcolour.exe as a
' child process under the same display, answered with xdotool.
Imports System.IO

''' <summary>
''' Belongs to the "program" collection, so it shares the single ProgramFixture instance and its
''' already-open frmMain with the other test classes in that collection.
''' </summary>
<Collection("program")>
Public Class StartTests
    Private ReadOnly P As ProgramFixture

    Public Sub New(fixture As ProgramFixture)
        P = fixture
    End Sub

    <Fact>
    Public Sub PreviousFileShowsItsOwnDayInShadesAndTheWelcomePage()
        Assert.Equal(96, P.StartDay.Length)
        ' MET 0.9: 255 - Int(0.9 * 255 / 18) = 243 = F3; Running, MET 10: 255 - 141 = 114 = 72;
        ' Swimming slowly, MET 6: 255 - 85 = 170 = AA.
        Assert.Equal("00:00|Sleeping #F3FFF3", P.StartDay(0))
        ' Index i is the quarter hour starting at i * 15 minutes: 40 * 15 = 600 min = 10:00, and
        ' 78 * 15 = 1170 min = 19:30.
        Assert.Equal("10:00|Running #72FF72", P.StartDay(40))
        Assert.Equal("19:30|Swimming slowly #AAFFAA", P.StartDay(78))
        Assert.Contains("Welcome to Diet by Colours", P.StartPage)
    End Sub

    <Fact>
    Public Sub NewFileIsACopyOfTheTemplateWithTheExtensionReplaced()
        ' Windows already titled WinDiets… are recorded before the child starts, so the child's
        ' main window is the one not in this list.
        Dim others As String() = Windows("^WinDiets")
        Using child As New Child("Yes")
            ' The name is given as .txt, but the file checked afterwards is new.dcd.
            Answer("Create New Database", Path.Combine(P.Folder, "new.txt"))
            ProgramFixture.WaitFor(Function() Windows("^WinDiets").Except(others).Any())
            ' The new file must be a byte-for-byte copy of the template dcolour.mdb beside the
            ' tests.
            Assert.Equal(File.ReadAllBytes(Path.Combine(ProgramFixture.Bin, "dcolour.mdb")), File.ReadAllBytes(Path.Combine(P.Folder, "new.dcd")))
        End Using
    End Sub

    <Fact>
    Public Sub CancelEndsTheProgram()
        Using child As New Child("Cancel")
            ' WaitForExit returns False after 20 s, so a program that stays open fails the assert
            ' rather than hanging the run.
            Assert.True(child.Process.WaitForExit(20000))
        End Using
    End Sub

    <Fact>
    Public Sub AFileThatIsNotADatabaseGivesTheMessageThenEnds()
        Dim notes As String = Path.Combine(P.Folder, "notes.dcd")
        File.WriteAllText(notes, "not a database")
        Using child As New Child("No")
            Answer("Open Previous Database", notes)
            Press("OK")
            Assert.True(child.Process.WaitForExit(20000))
        End Using
    End Sub

    <Fact>
    Public Sub FileExitEndsTheProgram()
        Dim others As String() = Windows("^WinDiets")
        Using child As New Child("Yes")
            Answer("Create New Database", Path.Combine(P.Folder, "exit.dcd"))
            ' SingleOrDefault gives Nothing until the new window appears, so WaitFor keeps
            ' polling; more than one new window throws.
            Dim main As String = ProgramFixture.WaitFor(Function() Windows("^WinDiets").Except(others).SingleOrDefault())
            ' File is the menu bar's first item, Exit the third item of its menu.
            Xdo("mousemove --window " & main & " 15 10 click 1")
            ' Gives the File menu time to open before the second click.
            Threading.Thread.Sleep(500)
            ' The coordinates are relative to the main window.
            Xdo("mousemove --window " & main & " 27 68 click 1")
            Assert.True(child.Process.WaitForExit(20000))
        End Using
    End Sub

    <Fact>
    Public Sub OnANarrowScreenTheWarningPageComesBeforeTheFileIsOpened()
        Dim notes As String = Path.Combine(P.Folder, "narrow.dcd")
        File.WriteAllText(notes, "not a database")
        ' With -displayfd 1, Xvfb writes its display number to standard output, so reading that
        ' line also waits until the 800x600 display is up.
        Using narrow As Process = Process.Start(New ProcessStartInfo("Xvfb", "-displayfd 1 -screen 0 800x600x24") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Screen = ":" & narrow.StandardOutput.ReadLine()
            Try
                Using child As New Child("No")
                    Answer("Open Previous Database", notes)
                    ' 1024 or wider, the file would be opened: "The file can not be used" and the end.
                    Threading.Thread.Sleep(3000)
                    ' No window is titled exactly OK, so the unusable file has not been opened
                    ' yet.
                    Assert.Empty(Windows("^OK$"))
                    Assert.False(child.Process.HasExited)
                End Using
            Finally
                ' Screen is reset before Xvfb is killed, so later children and xdotool calls go
                ' back to the tests' own display.
                Screen = Nothing
                narrow.Kill()
            End Try
        End Using
    End Sub

    ''' <summary>The display of the child and of xdotool; Nothing for the tests' own.</summary>
    Private Shared Screen As String

    ''' <summary>The built program, started and its first message box answered; ended if still running.</summary>
    Private Class Child
        Implements IDisposable
        Public ReadOnly Process As Process

        Public Sub New(button As String)
            ' env puts DISPLAY in front of mono only when Screen is set. The working directory is
            ' the tests' folder, where dcolour.exe is built.
            Process = Process.Start(New ProcessStartInfo("env", If(Screen Is Nothing, "", "DISPLAY=" & Screen) & " mono dcolour.exe") With {.WorkingDirectory = ProgramFixture.Bin, .UseShellExecute = False})
            Press(button)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' The child is killed only if it is still running.
            If Not Process.HasExited Then Process.Kill()
            Process.Dispose()
        End Sub
    End Class

    Private Shared Sub Press(button As String)
        ' Single throws while no window or several match, and WaitFor retries until one window is
        ' named exactly as the button; it is clicked 5 px inside its corner.
        Xdo("mousemove --window " & ProgramFixture.WaitFor(Function() Windows("^" & button & "$").Single()) & " 5 5 click 1")
    End Sub

    Private Shared Sub Answer(dialog As String, name As String)
        ProgramFixture.WaitFor(Function() Windows("^" & dialog & "$").Length = 1)
        ' The keys go to whichever window has focus, which Answer takes to be the dialog just
        ' found.
        Xdo("type --delay 10 " & name)
        Xdo("key Return")
    End Sub

    Private Shared Function Windows(name As String) As String()
        ' xdotool prints one window id per line; no match gives an empty array.
        Return Xdo("search --onlyvisible --name """ & name & """").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    Private Shared Function Xdo(arguments As String) As String
        Return ProgramFixture.Shell("env", If(Screen Is Nothing, "", "DISPLAY=" & Screen) & " xdotool " & arguments)
    End Function
End Class
