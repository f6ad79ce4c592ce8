Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form
	
	
	Dim rowcount As Integer
	''' <summary>
	''' Reads a saved day file and writes its contents into lists on two embedded web pages. The
	''' first 96 activity and figure pairs fill the time-slot lists in WebBrowser2. Each figure also
	''' sets the green shade of its slot. Six counted blocks follow, each made of entry and value
	''' pairs, and they fill paired lists in WebBrowser3. The blocks must be read in the order the
	''' file stores them, since every read moves through the same file number 2.
	''' </summary>
	Private Sub openfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles openfile.Click
        Dim opcolor As Single
		Dim rgbval As String
        Dim strread1 As String
        Dim strread2 As String
        Dim strread3 As String
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = "Day files (*.dbc)|*.dbc"
		OpenFileDialog1.Title = "Open Day File"
		If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
			' File number 2 is used by every Input call below and by the closing FileClose, so all
			' of them must use the same number.
			FileOpen(2, OpenFileDialog1.FileName, OpenMode.Input, OpenAccess.Read)
			Try
			' rowcount is class state that is shared with the For loops below; here it runs from 0
			' to 95, so exactly 96 pairs are read.
			rowcount = 0
            strread1 = ""
            strread2 = ""
            strread3 = ""
            Do
				Input(2, strread1)
				Input(2, strread2)
                ' Figures from 0 to 18 map to shades from 255 down to 0. For example, figure 9
                ' gives 127.5, Int gives 127, so 128 or "80", giving "#80FF80" as at the start.
                opcolor = (Val(strread2) * 255) / 18
                opcolor = 255 - Int(opcolor)
				rgbval = Hex(opcolor)
				' A value below 16 gives one hex digit, for example 10 becomes "A", and padding it
				' to "0A" keeps the colour at six digits.
				If Len(rgbval) = 1 Then
					rgbval = "0" & rgbval
				End If
				' Red and blue get the same byte and green is fixed at FF, so a higher figure
				' gives a deeper green.
				rgbval = "#" & rgbval & "FF" & rgbval
				WebBrowser2.Document.DomDocument.GetElementById("today").options(rowcount).style.backgroundColor = rgbval
				' The first six characters already in the option are kept, and up to 16 characters
				' of the activity are added after them.
				WebBrowser2.Document.DomDocument.GetElementById("today").options(rowcount).text = Mid(WebBrowser2.Document.DomDocument.GetElementById("today").options(rowcount).text, 1, 6) & Mid(strread1, 1, 16)
				WebBrowser2.Document.DomDocument.GetElementById("metactdo").options(rowcount).text = strread1
				WebBrowser2.Document.DomDocument.GetElementById("metfigdo").options(rowcount).text = strread2
				rowcount = rowcount + 1
			Loop Until rowcount > 95
			' The count in the file is the last index, not the number of items. A 3 gives lists of
			' 4 options, and the loop then reads 4 pairs.
			Input(2, strread1)
			WebBrowser3.Document.DomDocument.GetElementById("br").length = CDbl(strread1) + 1
			WebBrowser3.Document.DomDocument.GetElementById("br2").length = CDbl(strread1) + 1
			For rowcount = 0 To CInt(strread1)
				Input(2, strread2)
				Input(2, strread3)
				' The background comes from opencolor, which is given both the entry and its
				' value.
				WebBrowser3.Document.DomDocument.GetElementById("br").options(rowcount).style.backgroundColor = opencolor(strread2, Val(strread3))
				WebBrowser3.Document.DomDocument.GetElementById("br").options(rowcount).text = strread2
				WebBrowser3.Document.DomDocument.GetElementById("br2").options(rowcount).text = strread3
			Next rowcount
			
			' This block has the same layout as the one above; only the target lists differ.
			Input(2, strread1)
			WebBrowser3.Document.DomDocument.GetElementById("as").length = CDbl(strread1) + 1
			WebBrowser3.Document.DomDocument.GetElementById("as2").length = CDbl(strread1) + 1
			For rowcount = 0 To CInt(strread1)
				Input(2, strread2)
				Input(2, strread3)
				WebBrowser3.Document.DomDocument.GetElementById("as").options(rowcount).style.backgroundColor = opencolor(strread2, Val(strread3))
				WebBrowser3.Document.DomDocument.GetElementById("as").options(rowcount).text = strread2
				WebBrowser3.Document.DomDocument.GetElementById("as2").options(rowcount).text = strread3
			Next rowcount
			
			Input(2, strread1)
			WebBrowser3.Document.DomDocument.GetElementById("lu").length = CDbl(strread1) + 1
			WebBrowser3.Document.DomDocument.GetElementById("lu2").length = CDbl(strread1) + 1
			For rowcount = 0 To CInt(strread1)
				Input(2, strread2)
				Input(2, strread3)
				WebBrowser3.Document.DomDocument.GetElementById("lu").options(rowcount).style.backgroundColor = opencolor(strread2, Val(strread3))
				WebBrowser3.Document.DomDocument.GetElementById("lu").options(rowcount).text = strread2
				WebBrowser3.Document.DomDocument.GetElementById("lu2").options(rowcount).text = strread3
			Next rowcount
			
			Input(2, strread1)
			WebBrowser3.Document.DomDocument.GetElementById("ps").length = CDbl(strread1) + 1
			WebBrowser3.Document.DomDocument.GetElementById("ps2").length = CDbl(strread1) + 1
			For rowcount = 0 To CInt(strread1)
				Input(2, strread2)
				Input(2, strread3)
				WebBrowser3.Document.DomDocument.GetElementById("ps").options(rowcount).style.backgroundColor = opencolor(strread2, Val(strread3))
				WebBrowser3.Document.DomDocument.GetElementById("ps").options(rowcount).text = strread2
				WebBrowser3.Document.DomDocument.GetElementById("ps2").options(rowcount).text = strread3
			Next rowcount
			
			Input(2, strread1)
			WebBrowser3.Document.DomDocument.GetElementById("em").length = CDbl(strread1) + 1
			WebBrowser3.Document.DomDocument.GetElementById("em2").length = CDbl(strread1) + 1
			For rowcount = 0 To CInt(strread1)
				Input(2, strread2)
				Input(2, strread3)
				WebBrowser3.Document.DomDocument.GetElementById("em").options(rowcount).style.backgroundColor = opencolor(strread2, Val(strread3))
				WebBrowser3.Document.DomDocument.GetElementById("em").options(rowcount).text = strread2
				WebBrowser3.Document.DomDocument.GetElementById("em2").options(rowcount).text = strread3
			Next rowcount
			
			Input(2, strread1)
			WebBrowser3.Document.DomDocument.GetElementById("es").length = CDbl(strread1) + 1
			WebBrowser3.Document.DomDocument.GetElementById("es2").length = CDbl(strread1) + 1
			For rowcount = 0 To CInt(strread1)
				Input(2, strread2)
				Input(2, strread3)
				WebBrowser3.Document.DomDocument.GetElementById("es").options(rowcount).style.backgroundColor = opencolor(strread2, Val(strread3))
				WebBrowser3.Document.DomDocument.GetElementById("es").options(rowcount).text = strread2
				WebBrowser3.Document.DomDocument.GetElementById("es2").options(rowcount).text = strread3
			Next rowcount
			' The file is closed after all six blocks have been read, or when a read fails.
			FileClose(2)
			Catch h As Exception
				FileClose(2)
				MsgBox(h.Message)
			End Try
		End If
	End Sub
End Class
