Option Compare Text
Option Explicit On

Imports System.IO
Imports System
Imports ADODB
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Holds one nutrient value for a food. The nutr value is scaled by portion/100 when totalled.
    ''' A warn of "N" marks the food as not analysed for that nutrient and is counted for the red N
    ''' figures in the averages table.
    ''' </summary>
    Structure nuttype
        <VBFixedString(1)> Dim warn As String
        Dim nutr As Single
    End Structure

    ''' <summary>
    ''' End stops the whole program at once, so form closing events do not run.
    ''' </summary>
    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        End
    End Sub

    Private Sub mnuDieting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDieting.Click
        ' The "book" mode makes DocumentCompleted leave the static page as loaded instead of
        ' overwriting its body with an.
        dowhat = "book"
        WebBrowser1.Navigate(My.Application.Info.DirectoryPath & "\dieting.htm")
    End Sub

    Private Sub mnuLearnAct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLearnAct.Click
        dowhat = "book"
        WebBrowser1.Navigate(My.Application.Info.DirectoryPath & "\activity.htm")
    End Sub

    Private Sub mnuComposition_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuComposition.Click
        dowhat = "book"
        WebBrowser1.Navigate(My.Application.Info.DirectoryPath & "\composition.htm")
    End Sub

    Private Sub mnuLearnEnough_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLearnEnough.Click
        dowhat = "book"
        WebBrowser1.Navigate(My.Application.Info.DirectoryPath & "\enough.htm")
    End Sub

    Private Sub mnuMultiple_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMultiple.Click
        Dim s, st, foo As String, nutrec As nuttype, p As Integer, predwt As Single, x, t As Single, ratio As Single, miss(46) As Integer
        MsgBox("When shown the open file dialog, select all those you wish to include in the analysis.")
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = "Day files (*.dbc)|*.dbc"
        OpenFileDialog1.Title = "Open Day File"
        ' Multiselect is switched on only for this dialog and is switched off again at the end of
        ' the handler, whatever the dialog result.
        OpenFileDialog1.Multiselect = True
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            t = 0 'total energy 
            ' Index 0 is cleared too, but averaging and display only use 1 to 46.
            For a = 0 To 46
                tot(a) = 0 'clear totals for nutrients
                miss(a) = 0
            Next a
            ' Each file is read in a fixed order. First come 96 value pairs, whose second field is
            ' summed into t. Then come six groups, each a count followed by food/portion pairs. A
            ' file with a different layout throws on Input or CInt.
            Try
            For b = 0 To OpenFileDialog1.FileNames.Length() - 1
                FileOpen(2, OpenFileDialog1.FileNames(b), OpenMode.Input, OpenAccess.Read)
                For a = 0 To 95
                    Input(2, s)
                    Input(2, st) 'time
                    t += Val(st) 'Add to total energy
                Next a
                ' The inner loop runs 0 To CInt(s), so a group whose count is 2 reads three
                ' food/portion pairs.
                For c = 1 To 6
                    Input(2, s)
                    For a = 0 To CInt(s)
                        Input(2, st) 'Food
                        Input(2, foo) 'Portion
                        ' Single quotes in the food name are doubled so the name fits inside the
                        ' SQL string literal. The first matching row's anum is then used for all
                        ' 46 nutrients.
                        cmd.CommandText = "select anum from foods where fname='" & Replace(st, "'", "''") & "'"
                        rs.Close()
                        rs = cmd.Execute
                        For p = 1 To 46
                            nutrec = nutan(rs.Fields("anum").Value, p)
                            If nutrec.warn = "N" Then miss(p) += 1
                            ' Each food adds nutr × portion / 100. For example, nutr 12 with
                            ' portion 150 adds 18 to tot(p).
                            tot(p) = tot(p) + nutrec.nutr * Val(foo) / 100
                        Next p
                    Next a
                Next c
                FileClose(2)
            Next b
            Catch h As Exception
                FileClose(2)
                MsgBox(h.Message)
                OpenFileDialog1.Multiselect = False
                Exit Sub
            End Try
            ' Dividing by the number of files turns the sums into per-day averages. Both t and
            ' tot(1..46) use the same divisor.
            t /= OpenFileDialog1.FileNames.Length
            For a = 1 To 46
                tot(a) /= OpenFileDialog1.FileNames.Length
            Next a
            'Get bmr 
            predwt = (tot(24) * 4) / t
            ' predwt is computed from the averaged tot(24) before t is rescaled by the stored
            ' weight. Predicted weight therefore uses the unscaled t, while the expenditure shown
            ' uses the scaled one.
            cmd.CommandText = "select wt from person"
            rs.Close()
            rs = cmd.Execute
            x = rs.Fields("wt").Value
            t = (t * x) / 4
            'Must multiply t by wt
            an = "<TABLE CELLSPACING=0 WIDTH=854 STYLE='border:2 solid GreenYellow;font-size:14;background-color:CornSilk;padding:2'>"
            an = an & "<TR ALIGN=CENTER STYLE='background-color:GreenYellow;font-size:20'><td colspan=5><u>Energy Balance</u></td></tr>"
            an += "<tr><td style='border:2 solid GreenYellow'>Energy Intake (kcal): "
            an += CStr(Math.Round(tot(24), 0)) 'kcal
            an += "</td><td style='border:2 solid GreenYellow'>Energy Expenditure: "
            an += CStr(Math.Round(t, 0))
            an += "</td><td style='border:2 solid GreenYellow'>"
            ' The difference between t and tot(24) goes through ×7×4.184/1000, then ×32, then
            ' ÷453.6 to give pounds per week. A difference of 500 gives 14.644, then 468.608, then
            ' about 1.03 lb.
            If t > tot(24) Then
                'Body Mass Lost
                x = t - tot(24)
                'convert to g/w 1kcal = 4.184 kJ
                x = x * 7 * 4.184 / 1000
                ' The loss and gain branches apply identical arithmetic to the absolute
                ' difference. Only the caption differs.
                x *= 32 'dbc is only acurate against 1 life day
                x = x / 453.6
                an += "Predicted loss/week: " & Math.Round(x, 2) & " lb"
            ElseIf tot(24) = t Then
                an += "Predicted to maintain weight"
            Else
                x = tot(24) - t
                'convert to g/w 1kcal = 4.184 kJ
                x = x * 7 * 4.184 / 1000
                x *= 32 'dbc is only acurate against 1 life day
                x = x / 453.6
                an += "Predicted gain/week: " & Math.Round(x, 2) & " lb"
            End If
            an += "</td><td style='border:2 solid GreenYellow'>Predicted weight: "
            'Convert to kgs
            an = an & Math.Round(predwt, 0) & " kg (" & Math.Round(predwt / 0.4536, 0) & " lb)</td><td style='border:2 solid GreenYellow;background-color:"
            cmd.CommandText = "select ht from person"
            rs.Close()
            rs = cmd.Execute
            x = rs.Fields("ht").Value
            ' The BMI is predwt divided by the square of ht. For predwt 70 and ht 1.75, that is
            ' 70/3.0625 = 22.86, which falls in the "green" band. The same expression is
            ' recomputed for the displayed value.
            Select Case Math.Round(predwt / (x ^ 2), 2)
                Case Is < 18
                    an += "red"
                Case Is < 20
                    an += "pink"
                Case Is < 25.01
                    an += "green"
                Case Is <= 29.99
                    an += "pink"
                Case Is > 29.99
                    an += "red"
            End Select
            an += "'>Predicted BMI: "
            an += CStr(Math.Round(predwt / (x ^ 2), 2))
            an += "</td></tr></table><p></p>"
            ' Index b of ord (1 to 14) gives the nutrient number shown in column b. The order
            ' matches the DF…Zn header row built below, so both must change together.
            Dim ord(14) As Integer
            ord(1) = 5
            ord(2) = 12
            ord(3) = 7
            ord(4) = 8
            ord(5) = 9
            ord(6) = 10
            ord(7) = 21
            ord(8) = 11
            ord(9) = 13
            ord(10) = 15
            ord(11) = 16
            ord(12) = 18
            ord(13) = 14
            ord(14) = 19
            an += "<TABLE width=854 CELLSPACING=0 STYLE='border:2 solid GreenYellow;font-size:14;background-color:CornSilk;padding:2'><TR ALIGN=CENTER STYLE='background-color:GreenYellow;font-size:20'><TD COLSPAN=14><U>Enough?</U></TD></TR>"
            an += "<TR ALIGN=CENTER STYLE='background-color:GreenYellow;font-size:12'><TD>DF</TD><TD>A</TD><TD>B1</TD><TD>B2</TD><TD>B3</TD><TD>Fo</TD><TD>12</TD><TD>C</TD><TD>Ca</TD><TD>P</TD><TD>Mg</TD><TD>K</TD><TD>Fe</TD><TD>Zn</TD></TR>"
            an += "<tr>"
            For b = 1 To 14
                ' A nutrient with no positive reference value gets a blank cell, which also avoids
                ' dividing by zero.
                If drv(ord(b)) > 0 Then
                    'Convert rainbow value to RGB hex number for color
                    ratio = tot(ord(b)) * 255 / drv(ord(b))
                    p = 255 - Int(ratio)
                    If p < 0 Then p = 0 'force minimum value to zero
                    st = Hex(p)
                    ' Hex drops leading zeros, so single digits are padded to keep the colour six
                    ' hex digits long.
                    If Len(st) = 1 Then st = "0" & st
                    ' Only a cell that reached full strength (p = 0) gets the tick mark.
                    If st = "00" Then
                        foo = "<b> &#8730; </b>"
                    Else
                        foo = ""
                    End If
                    an = an & "<td style='width:61;text-align:center;color:yellow;background-color:#" & st & st & "FF'>" & foo & "</td>"
                Else
                    an += "<td style='width:61'></td>"
                End If
            Next b
            an += "</tr>"
            an += "<tr><td colspan=14 style='font-size:12'>DF- dietary fibre (non-starch polysaccharides), A- vitamin A, B1- thiamin, B2- riboflavin, B3- niacin, Fo- folacin (folate), 12- vitamin B12, C- vitamin C, Ca- calcium, P- phosphorus, Mg- magnesium, K- potassium, Fe- iron, Zn- zinc; red indicated the nutrient has not been analysed.</td></tr>"
            an += "</TABLE>"
            ' This builds a 47-step colour key positioned absolutely at the right, with each span
            ' 14 px below the last. At a = 0, p = 0 gives #0000FF at top 10, next to the 100%
            ' label. At a = 46, p = 255 gives #FFFFFF at top 654, next to the 0% label.
            For a = 0 To 46
                'Convert to Hex
                p = Int(255 * a / 46)
                st = Hex(p)
                If Len(st) = 1 Then st = "0" & st
                an = an & "<span style='position:absolute;left:960;top:" & 10 + a * 14 & ";width:20;font-size:14;height:14;background-color:#" & st & st & "FF'></span>"
            Next a
            an += "<span style='position:absolute;left:930;top:0;font-size:10'>DRV</SPAN>"
            an += "<span style='position:absolute;left:930;top:14;font-size:10'>100%</SPAN>"
            an += "<span style='position:absolute;left:930;top:171;font-size:10'>75%</SPAN>"
            an += "<span style='position:absolute;left:930;top:332;font-size:10'>50%</SPAN>"
            an += "<span style='position:absolute;left:930;top:493;font-size:10'>25%</SPAN>"
            an += "<span style='position:absolute;left:930;top:654;font-size:10'>0%</SPAN>"

            'Average per day
            an += "<p></p><TABLE CELLSPACING=0 WIDTH=60% ALIGN=CENTER STYLE='border:2 solid GreenYellow;font-size:14;background-color:CornSilk;padding:2'>"
            an += "<TR ALIGN=CENTER STYLE='background-color:GreenYellow;font-size:20'><td colspan=8><u>Averages/Day</u></td></tr>"
            ' Each of the numtab row groups takes nun positions (c−1)×7+1 to c×7. It emits three
            ' rows: nn text, uni text, then the rounded average. nun must therefore hold at least
            ' numtab×7 entries from index 1.
            For c = 1 To numtab
                an += "<TR ALIGN=CENTER STYLE='background-color:GreenYellow'>"
                For b = 1 + ((c - 1) * 7) To c * 7
                    an = an & "<TD>" & nn(nun(b)) & "</TD>"
                Next b
                an += "</TR><TR ALIGN=CENTER>"
                For b = 1 + ((c - 1) * 7) To c * 7
                    an = an & "<TD>" & uni(nun(b)) & "</TD>"
                Next b
                an += "</TR><TR ALIGN=CENTER>"
                For b = 1 + ((c - 1) * 7) To c * 7
                    an = an & "<TD>" & Math.Round(tot(nun(b)), dec(nun(b)))
                    'Calculate %energy if relevant
                    If tot(1) > 0 Then
                        If nun(b) = 2 Then '2=total fat,3=sat fat
                            ' Each percentage is tot(n) × factor / tot(1), rounded to one decimal
                            ' place. With tot(2) = 70 and tot(1) = 8000, that is 70×3700/8000 =
                            ' 32.4%E.
                            an += "<br>(" & Math.Round(tot(2) * 3700 / tot(1), 1) & "%E)"
                        End If
                        If nun(b) = 3 Then
                            an += "<br>(" & Math.Round(tot(3) * 3700 / tot(1), 1) & "%E)"
                        End If
                        If nun(b) = 20 Then ' 20 = alcohol
                            an += "<br>(" & Math.Round(tot(20) * 2900 / tot(1), 1) & "%E)"
                        End If
                        If nun(b) = 25 Then ' 25 = complex carbs
                            an += "<br>(" & Math.Round(tot(25) * 1600 / tot(1), 1) & "%E)"
                        End If
                        If nun(b) = 6 Then 'sugars
                            an += "<br>(" & Math.Round(tot(6) * 1700 / tot(1), 1) & "%E)"
                        End If
                        If nun(b) = 29 Then 'water sol veg fibre
                            an += "<br>(" & Math.Round(tot(29) * 1600 / tot(1), 1) & "%E)"
                        End If
                        If nun(b) = 27 Then
                            an += "<br>(" & Math.Round(tot(27) * 1600 / tot(1), 1) & "%E)"
                        End If
                        If nun(b) = 28 Then
                            an += "<br>(" & Math.Round(tot(28) * 1600 / tot(1), 1) & "%E)"
                        End If
                        If nun(b) = 4 Then
                            an += "<br>(" & Math.Round(tot(4) * 1600 / tot(1), 1) & "%E)"
                        End If
                        If nun(b) = 45 Then 'organic acid
                            an += "<br>(" & Math.Round(tot(45) * 2900 / tot(1), 1) & "%E)"
                        End If
                    End If
                    ' This is the count of foods flagged "N" for this nutrient across all files
                    ' read, not a per-day average.
                    If miss(nun(b)) > 0 Then an += "<br><font color=red>" & miss(nun(b)) & "N</font>"
                    an += "</TD>"
                Next b
                an += "</TR>"
            Next c
            an += "<tr><td colspan=7><hr><font color=red>Note: N values indicates how many foods in the diet have not been analysed for this nutrient.</font></td></tr>"
            an += "</TABLE>"
            ' The table is shown by loading dcolour.htm. DocumentCompleted then replaces its body
            ' with an, so an must be fully built before Navigate is called.
            dowhat = "table"
            mnuFifoods.Visible = False
            WebBrowser1.Navigate(My.Application.Info.DirectoryPath & "\dcolour.htm")
        End If
        OpenFileDialog1.Multiselect = False
    End Sub

    ''' <summary>
    ''' Builds static help HTML into an. It uses the same dcolour.htm injection path as the table
    ''' output.
    ''' </summary>
    Private Sub mnuHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelp.Click
        'This is the help menu
        an = "<TABLE CELLSPACING=0 WIDTH=60% ALIGN=CENTER STYLE='border:2 solid GreenYellow;font-size:20;background-color:CornSilk;padding:2;font-family:verdana'><TR ALIGN=CENTER STYLE='background-color:GreenYellow;font-size:30'><TD><U>Help</U></TD></TR>"
        an += "<tr><td>Please learn about dieting and how to use the program from the Learn menu."
        an += " Briefly:<ol><li>Enter your details from the Personal menu</li><li>Describe your day using the Activities menu</li>"
        an += "<li>Select the foods for the day using the Foods menu</li><li>Alter the data in these screens to see how this affects Energy Balance, predicted Rate of Weight Loss and Body Mass Index</li>"
        an += "<li>Check if the diet is balanced for nutrients using the Enough? menu in the Output menu</li>"
        an += "<li>Save the day if you wish to reuse it</li><li>Produce a nutritional analysis to discuss with your dietitian using the Table menu in the Output menu</li>"
        an += "<li>Produce a diary of activities and foods using the Diary menu of the Output menu</li><li>For more advanced users, analyse many days using Multiple Day Files menu from the Output menu</li></ol></td></tr></table>"
        dowhat = "help"
        mnuFifoods.Visible = False
        WebBrowser1.Navigate(My.Application.Info.DirectoryPath & "\dcolour.htm")
    End Sub

    ''' <summary>
    ''' Every WebBrowser1 load ends here. "book" and "notes" pages are left untouched. Every other
    ''' mode has its body replaced by an. "screensize" and "compare" also start Timer1, which
    ''' Navigating turns off again on the next navigation.
    ''' </summary>
    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        If dowhat = "book" Or dowhat = "notes" Then
            Exit Sub 'Do not load any documents as these are plain htm files
        End If
        If dowhat = "screensize" Or dowhat = "compare" Then 'load the greenyellow screen
            Timer1.Enabled = True
        End If
        WebBrowser1.Document.DomDocument.Body.InnerHtml = an
    End Sub

    Private Sub WebBrowser1_Navigating(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles WebBrowser1.Navigating
        ' The print menu is hidden only for the "portions" mode. It is re-shown on any other
        ' navigation.
        If dowhat = "portions" Then
            mnuPrint.Visible = False
        Else
            mnuPrint.Visible = True
        End If
        Timer1.Enabled = False
        ' Each browser's Navigating handler shows itself and hides the other two, so only one
        ' browser is visible at a time.
        WebBrowser1.Visible = True
        WebBrowser2.Visible = False
        WebBrowser3.Visible = False
    End Sub

    ''' <summary>
    ''' After the body is injected, the two helper select lists are resized to 96 options. Each
    ''' option is then filled from a type-4 metdiet row for that minute slot, and the food window is
    ''' loaded only after all 96 slots are done.
    ''' </summary>
    Private Sub WebBrowser2_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser2.DocumentCompleted
        Dim opcolor As Single, rgbval As String
        WebBrowser2.Document.DomDocument.Body.InnerHtml = an
        'Add captions to popups
        WebBrowser2.Document.DomDocument.GetElementById("metactdo").length = 96
        WebBrowser2.Document.DomDocument.GetElementById("metfigdo").length = 96
        ' Each slot runs its own query, and a slot with no matching row fails at rs.Fields.
        For a = 0 To 95 'loop for minutes
            cmd.CommandText = "select mets.activity,mets.met from mets,metdiet where mets.id=metdiet.met and metdiet.type=4 and metdiet.mins=" & a
            rs.Close()
            rs = cmd.Execute
            ' The met value is mapped onto a green shade #xxFFxx. Met 9 gives 127.5, then Int
            ' gives 127, so opcolor = 128, giving hex 80 and colour #80FF80. Higher met values
            ' give a deeper green.
            opcolor = rs.Fields("met").Value * 255 / 18
            opcolor = 255 - Int(opcolor)
            rgbval = Hex(opcolor)
            If Len(rgbval) = 1 Then rgbval = "0" & rgbval
            rgbval = "#" & rgbval & "FF" & rgbval
            WebBrowser2.Document.DomDocument.GetElementById("today").options(a).style.backgroundColor = rgbval
            ' The first six characters of the existing option text are kept. The first 16
            ' characters of the activity name are appended after them.
            WebBrowser2.Document.DomDocument.GetElementById("today").options(a).text = Mid(WebBrowser2.Document.DomDocument.GetElementById("today").options(a).text, 1, 6) & Mid(rs.Fields("activity").Value, 1, 16)
            WebBrowser2.Document.DomDocument.GetElementById("metactdo").options(a).text = rs.Fields("activity").Value
            WebBrowser2.Document.DomDocument.GetElementById("metfigdo").options(a).text = rs.Fields("met").Value
        Next a
        loadfoodwin()
    End Sub

    ''' <summary>
    ''' This browser shows itself and hides the other two when it starts navigating.
    ''' </summary>
    Private Sub WebBrowser2_Navigating(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles WebBrowser2.Navigating
        WebBrowser1.Visible = False
        WebBrowser2.Visible = True
        WebBrowser3.Visible = False
    End Sub

    Private Sub WebBrowser3_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser3.DocumentCompleted
        ' The welcome routine runs each time WebBrowser3 finishes loading a page.
        welcome()
    End Sub

    ''' <summary>
    ''' This browser shows itself and hides the other two when it starts navigating.
    ''' </summary>
    Private Sub WebBrowser3_Navigating(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles WebBrowser3.Navigating
        WebBrowser1.Visible = False
        WebBrowser2.Visible = False
        WebBrowser3.Visible = True
    End Sub

End Class
