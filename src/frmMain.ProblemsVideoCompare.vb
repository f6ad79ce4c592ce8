Option Compare Text

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

#End Region
    Private Sub mnuProb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProb.Click
        ' When leaving the "person" page, doperson runs before dowhat is overwritten below.
        If dowhat = "person" Then
            doperson()
        End If
        an = "<TABLE CELLSPACING=0 WIDTH=100% ALIGN=CENTER STYLE='border:2 solid GreenYellow;font-size:18;background-color:CornSilk;padding:2'><TR ALIGN=CENTER STYLE='background-color:GreenYellow;font-size:24'><TD><U>Printing Problem</u></td></tr>"
        ' The picture path is built from the application folder, so printback.gif must sit beside
        ' the executable.
        an = an & "<tr><td><image src='" & My.Application.Info.DirectoryPath & "\printback.gif' align=right>Diet by Colours uses Internet Explorer to display the text and graphics, so settings you make in that program may interfere with the workings of this program. One of the main settings that may make a difference to your use of this program is the use of background colours for display.<br><br>"
        an &= "If you want to print from Diet by Colours, these background colours will not appear unless you change the settings in Internet Explorer as shown in the picture."
        an &= "</td></tr></table>"
        ' The marker and markup are set before Navigate, which returns before the page has loaded.
        dowhat = "problem"
        mnuFifoods.Visible = False
        WebBrowser1.Navigate(My.Application.Info.DirectoryPath & "\dcolour.htm")
    End Sub

    Private Sub mnuVid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuVid.Click
        Try
            ' Passing True makes Shell wait until video.exe exits, so the form stops responding
            ' meanwhile; a missing file lands in the Catch.
            Shell(My.Application.Info.DirectoryPath & "\video.exe", AppWinStyle.NormalFocus, True)
        Catch ex As Exception
            MsgBox("Problem accessing video.")
        End Try
    End Sub

    Private Sub mnuSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSearch.Click
        ' Two 360-wide search columns with a 160 gap fill 880 of the 900 width; found1 and found2
        ' receive each side's results.
        an = "<table align=center width=900 CELLSPACING=0 style='border:2 solid GreenYellow;background-color:CornSilk'>"
        an &= "<tr><td width=360>Search all foods for: <input type='text' id='srch1'></td><td width=160></td><td width=360>Search all foods for: <input type='text' id='srch2'></td></tr>"
        an &= "<tr height=440><td id='found1'></td><td></td><td id='found2'></td></tr>"
        an &= "<tr><td id='comp' colspan=3 style='font-size:18'></td></tr>"
        an &= "</table>"
        an &= "<span id='use' style='visibility:hidden'></span>"

        ' Clears search text left from any earlier comparison before the page is rebuilt.
        partword = ""
        partword2 = ""
        partword3 = ""
        dowhat = "compare"
        mnuFifoods.Visible = False
        WebBrowser1.Navigate(My.Application.Info.DirectoryPath & "\dcolour.htm")
    End Sub
End Class
