' The shared program for the tests: the real frmMain, started once per test run on its own thread
' and answered as a user does; and the built dcolour.exe as a child process for the jobs that end
' the program.
Imports System.IO
Imports System.Linq
Imports System.Threading

<CollectionDefinition("program")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of ProgramFixture)
End Class

Public Class ProgramFixture
    Public Shared ReadOnly Bin As String = Path.GetDirectoryName(GetType(ProgramFixture).Assembly.Location)
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "dcolour-" & Guid.NewGuid.ToString("N"))
    Public ReadOnly File As String = Path.Combine(Folder, "previous.dcd")
    Friend ReadOnly Form As frmMain
    ''' <summary>The activity page's quarter hours as the start left them: text and shade.</summary>
    Public ReadOnly StartDay As String()
    Public ReadOnly StartPage As String

    ''' <summary>Opens a previous file, saved with its own person and day: No, then its name.</summary>
    Public Sub New()
        Directory.CreateDirectory(Folder)
        IO.File.Copy(Path.Combine(Bin, "dcolour.mdb"), File)
        Sql(File, "update person set age=52, wt=95, ht=1.75; update metdiet set met=19 where type=4 and mins between 40 and 43")
        Dim main As New Thread(AddressOf frmMain.Main)
        main.SetApartmentState(ApartmentState.STA)
        main.IsBackground = True
        main.Start()
        Answer("No")
        Dialog("Open Previous Database", File)
        Form = WaitFor(Function() Application.OpenForms.OfType(Of frmMain)().FirstOrDefault(Function(f) f.Visible))
        StartPage = WaitFor(Function() Run(Function() If(Form.WebBrowser1.Visible, Text(Form.WebBrowser1), Nothing)))
        StartDay = Run(Function() Enumerable.Range(0, 96).Select(Function(i) CStr(Dom(Form.WebBrowser2).GetElementById("today").options(i).text & " " & Dom(Form.WebBrowser2).GetElementById("today").options(i).style.backgroundColor)).ToArray())
    End Sub

    ''' <summary>Runs a step on the program's thread.</summary>
    Public Function Run(Of T)(f As Func(Of T)) As T
        Return CType(If(Form, Application.OpenForms(0)).Invoke(f), T)
    End Function

    Public Sub Run(f As Action)
        Run(Function()
                f()
                Return True
            End Function)
    End Sub

    Public Sub Click(item As MenuItem)
        Run(Sub() item.PerformClick())
    End Sub

    Public Shared Function WaitFor(Of T)(f As Func(Of T), Optional seconds As Integer = 20) As T
        Dim until As Date = Now.AddSeconds(seconds)
        Do
            Try
                Dim value As T = f()
                If value IsNot Nothing AndAlso Not value.Equals(False) Then Return value
            Catch ex As Exception When Now < until
            End Try
            If Now > until Then Throw New TimeoutException("waited " & seconds & " s")
            Thread.Sleep(100)
        Loop
    End Function

    ''' <summary>The page of a browser, late-bound as the program reads it.</summary>
    Public Shared Function Dom(browser As Object) As Object
        Return browser.Document.DomDocument
    End Function

    Public Shared Function Text(browser As Object) As String
        Return browser.Document.DomDocument.Body.InnerHtml
    End Function

    ''' <summary>Waits for a modal window (a message box or a dialog) of the program's.</summary>
    Public Function Modal(Optional title As String = Nothing) As Form
        Return WaitFor(Function() Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) Not TypeOf f Is frmMain AndAlso f.Visible AndAlso (title Is Nothing OrElse f.Text = title)))
    End Function

    ''' <summary>Clicks a button of the open message box and gives the box's text.</summary>
    Public Function Answer(button As String) As String
        Dim box As Form = Modal()
        Dim message As String = CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(box))
        box.Invoke(Sub() Controls(box).OfType(Of Button)().First(Function(b) b.Text = button).PerformClick())
        WaitFor(Function() Not box.Visible)
        Return message
    End Function

    ''' <summary>Types a file name into the file dialog with that title and clicks its button.</summary>
    Public Sub Dialog(title As String, name As String)
        Dim box As Form = Modal(title)
        box.Invoke(Sub()
                       Controls(box).OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = name
                       Controls(box).OfType(Of Button)().First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
                   End Sub)
        WaitFor(Function() Not box.Visible)
    End Sub

    Private Shared Iterator Function Controls(parent As Control) As IEnumerable(Of Control)
        For Each child As Control In parent.Controls
            Yield child
            For Each grandchild In Controls(child)
                Yield grandchild
            Next
        Next
    End Function

    Public Shared Function Sql(file As String, statements As String) As String
        Return Shell("sqlite3", """" & file & """ """ & statements & """")
    End Function

    Public Shared Function Shell(program As String, arguments As String) As String
        Using p As Process = Process.Start(New ProcessStartInfo(program, arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim output As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return output.Trim()
        End Using
    End Function
End Class
