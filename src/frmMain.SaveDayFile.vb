Option Compare Text
Partial Friend Class frmMain
#Region " Windows Form Designer generated code "


#End Region
#Region " Save file "
    ''' <summary>
    ''' Class-level counter reused by every loop in savefile_Click.
    ''' </summary>
    Private i As Integer
Private Sub savefile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles savefile.Click
  SaveFileDialog1.FileName = ""
  SaveFileDialog1.Filter = "Day files (*.dbc)|*.dbc"
  SaveFileDialog1.Title = "Save Day File"
  If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
    ' The dot search starts after the last backslash, so dots in folder names are ignored; for
    ' C:\a.b\day.txt, the backslash is at 7 and the dot at 11, giving C:\a.b\day.dbc.
    Dim pos As Integer = InStr(InStrRev(SaveFileDialog1.FileName, "\") + 1, SaveFileDialog1.FileName, ".")
    If pos = 0 Then
      SaveFileDialog1.FileName &= ".dbc"
    Else
      ' Cuts at the first dot in the file name, so day.v2.txt becomes day.dbc.
      SaveFileDialog1.FileName = Mid(SaveFileDialog1.FileName, 1, pos - 1) & ".dbc"
    End If
    Try
      ' Output mode creates the file or overwrites an existing one.
      FileOpen(2, SaveFileDialog1.FileName, OpenMode.Output, OpenAccess.Write, OpenShare.Default)
      ' No count is written for these lists, so the file always starts with exactly 96 pairs, and
      ' both lists need at least 96 options.
      For i = 0 To 95
        ' WriteLine writes each string in quotes on its own line.
        WriteLine(2, WebBrowser2.Document.DomDocument.GetElementById("metactdo").options(i).text)
        WriteLine(2, WebBrowser2.Document.DomDocument.GetElementById("metfigdo").options(i).text)
        
      Next
      ' The number written is the last index, not the count: a list with 5 options writes 4, then
      ' 5 pairs. The second list is indexed by the first list's length, so it must be at least as
      ' long.
      WriteLine(2, WebBrowser3.Document.DomDocument.GetElementById("br").length - 1)
      For i = 0 To WebBrowser3.Document.DomDocument.GetElementById("br").length - 1
        WriteLine(2, WebBrowser3.Document.DomDocument.GetElementById("br").options(i).text)
        WriteLine(2, WebBrowser3.Document.DomDocument.GetElementById("br2").options(i).text)
      Next
      WriteLine(2, WebBrowser3.Document.DomDocument.GetElementById("as").length - 1)
      For i = 0 To WebBrowser3.Document.DomDocument.GetElementById("as").length - 1
        WriteLine(2, WebBrowser3.Document.DomDocument.GetElementById("as").options(i).text)
        WriteLine(2, WebBrowser3.Document.DomDocument.GetElementById("as2").options(i).text)
      Next
      WriteLine(2, WebBrowser3.Document.DomDocument.GetElementById("lu").length - 1)
      For i = 0 To WebBrowser3.Document.DomDocument.GetElementById("lu").length - 1
        WriteLine(2, WebBrowser3.Document.DomDocument.GetElementById("lu").options(i).text)
        WriteLine(2, WebBrowser3.Document.DomDocument.GetElementById("lu2").options(i).text)
      Next
      WriteLine(2, WebBrowser3.Document.DomDocument.GetElementById("ps").length - 1)
      For i = 0 To WebBrowser3.Document.DomDocument.GetElementById("ps").length - 1
        WriteLine(2, WebBrowser3.Document.DomDocument.GetElementById("ps").options(i).text)
        WriteLine(2, WebBrowser3.Document.DomDocument.GetElementById("ps2").options(i).text)
      Next
      WriteLine(2, WebBrowser3.Document.DomDocument.GetElementById("em").length - 1)
      For i = 0 To WebBrowser3.Document.DomDocument.GetElementById("em").length - 1
        WriteLine(2, WebBrowser3.Document.DomDocument.GetElementById("em").options(i).text)
        WriteLine(2, WebBrowser3.Document.DomDocument.GetElementById("em2").options(i).text)
      Next
      WriteLine(2, WebBrowser3.Document.DomDocument.GetElementById("es").length - 1)
      For i = 0 To WebBrowser3.Document.DomDocument.GetElementById("es").length - 1
        WriteLine(2, WebBrowser3.Document.DomDocument.GetElementById("es").options(i).text)
        WriteLine(2, WebBrowser3.Document.DomDocument.GetElementById("es2").options(i).text)
      Next
      FileClose(2)
    Catch h As Exception
      FileClose(2)
      MsgBox(h.Message)
    End Try
  End If
End Sub
#End Region
End Class
