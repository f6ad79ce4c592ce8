Option Compare Text

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub mnuMic_click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles mnuMic.Click

        ' The chart uses its own 14 columns in the local ord and leaves nun, the field's mapping
        ' for the totals table, untouched.
        If dowhat = "person" Then doperson()
        ' Index 0 is a placeholder so the loops can run from 1 to 6. Each id names a select list
        ' of food names, and the same id with "2" appended names the matching list of weights.
        Dim mealid() As String = {"", "br", "as", "lu", "ps", "em", "es"}
        Dim ratio As Single
        Dim channel As Int32
        Dim hx As String
        Dim nutrec As nuttype
        Dim dis As String
        ' Column b of the chart shows nutrient ord(b), in the header's order. For example, the DF
        ' column reads tot(5) and drv(5).
        Dim ord(14) As Int32
        ord(1) = 5 : ord(2) = 12 : ord(3) = 7 : ord(4) = 8 : ord(5) = 9
        ord(6) = 10 : ord(7) = 21 : ord(8) = 11 : ord(9) = 13 : ord(10) = 15
        ord(11) = 16 : ord(12) = 18 : ord(13) = 14 : ord(14) = 19

        ' Only the 14 charted entries of tot are reset; the other totals keep their previous
        ' values.
        For a = 1 To 14
            tot(ord(a)) = 0
        Next

        an = "<TABLE CELLSPACING=1 WIDTH=93% ALIGN=left STYLE='border:2 solid GreenYellow;font-size:14;background-color:CornSilk;padding:2'>"
        an = an & "<TR ALIGN=CENTER STYLE='background-color:GreenYellow;font-size:12'>" & _
            "<TD></TD>" & _
            "<TD>Wt</TD>" & _
            "<TD>DF</TD>" & _
            "<TD>A</TD>" & _
            "<TD>B1</TD>" & _
            "<TD>B2</TD>" & _
            "<TD>B3</TD>" & _
            "<TD>Fo</TD>" & _
            "<TD>12</TD>" & _
            "<TD>C</TD>" & _
            "<TD>Ca</TD>" & _
            "<TD>P</TD>" & _
            "<TD>Mg</TD>" & _
            "<TD>K</TD>" & _
            "<TD>Fe</TD>" & _
            "<TD>Zn</TD></TR>"

        For a = 1 To 6
            For c = 0 To WebBrowser3.Document.DomDocument.GetElementById(mealid(a)).options.length - 1
                cmd.CommandText = _
                    "select anum from foods where fname='" & _
                    Replace(WebBrowser3.Document.DomDocument.GetElementById(mealid(a)).options(c).text, "'", "''") & _
                    "'"
                ' Embedded single quotes in the food name were doubled above, so the name stays a
                ' single SQL string literal.
                rs.Close()
                rs = cmd.Execute()
                an = an & "<tr><td>" & _
                    WebBrowser3.Document.DomDocument.GetElementById(mealid(a)).options(c).text & _
                    "</td>"
                ' Weights are read at the same index c as the names, so both lists must have equal
                ' length and matching order.
                an = an & "<td>" & _
                    WebBrowser3.Document.DomDocument.GetElementById(mealid(a) & "2").options(c).text & _
                    "</td>"

                For b = 1 To 14
                    nutrec = nutan(rs.Fields("anum").Value, ord(b))
                    ' Scales the nutrient value by weight/100. A value of 20 with a weight of 150
                    ' becomes 30, and this scaled value is added to the total.
                    nutrec.nutr = nutrec.nutr * Val(WebBrowser3.Document.DomDocument.GetElementById(mealid(a) & "2").options(c).text) / 100
                    tot(ord(b)) = tot(ord(b)) + nutrec.nutr
                    ' A warn value of "N" paints the cell solid red. Note that the scaled amount
                    ' is still added to the total above.
                    If nutrec.warn <> "N" Then
                        If drv(ord(b)) > 0 Then
                            ' The shade runs from white towards blue as intake approaches the
                            ' reference. With nutr 5 and drv 10, ratio is 127.5 and Int gives 127,
                            ' so channel is 128 and the colour is #8080FF. Anything at or above
                            ' the reference gives a negative channel, which is clamped to 0 for
                            ' pure blue #0000FF.
                            ratio = nutrec.nutr * 255 / drv(ord(b))
                            channel = 255 - Int(ratio)
                            If channel < 0 Then channel = 0
                            ' Hex drops leading zeros, so values below 16 are padded to keep
                            ' six-digit colours, for example 5 becomes "05".
                            hx = Hex(channel)
                            If Len(hx) = 1 Then hx = "0" & hx
                            an = an & "<td style='width:14;background-color:" & _
                                "#" & hx & hx & "FF'></td>"
                        Else
                            an = an & "<td style='width:14'></td>"
                        End If
                    Else
                        an = an & "<td style='width:14;background-color:#FF0000'></td>"
                    End If
                Next
                an = an & "</tr>"
            Next
        Next
        ' The totals row uses the same shading. Only a total of at least drv makes Int(ratio)
        ' reach 255, giving "00" and the square-root sign as a mark.
        an = an & "<tr><td>Totals</td><td></td>"
        For b = 1 To 14
            If drv(ord(b)) > 0 Then
                ratio = tot(ord(b)) * 255 / drv(ord(b))
                channel = 255 - Int(ratio)
                If channel < 0 Then channel = 0
                hx = Hex(channel)
                If Len(hx) = 1 Then hx = "0" & hx
                If hx = "00" Then
                    dis = "<b> &#8730; </b>"
                Else
                    dis = ""
                End If
                an = an & "<td style='color:yellow;width:14;text-align:center;background-color:" & _
                    "#" & hx & hx & "FF'>" & dis & "</td>"
            Else
                an = an & "<td style='width:14'></td>"
            End If
        Next
        an = an & "</tr>"


        an = an & "<tr><td colspan=16 style='font-size:12'>DF- dietary fibre (non-starch polysaccharides), A- vitamin A, B1- thiamin, B2- riboflavin, " & _
            "B3- niacin, Fo- folacin (folate), 12- vitamin B12, C- vitamin C, " & _
            "Ca- calcium, P- phosphorus, Mg- magnesium, K- potassium, Fe- iron, " & _
            "Zn- zinc; red indicated the nutrient has not been analysed.</td></tr>"

        an = an & "</TABLE>"
        ' Draws the 47-step legend strip, from 00 (full blue, top) to FF (white, bottom) in
        ' 14-pixel steps. With a = 23, channel = Int(127.5) = 127, giving #7F7FFF.
        For a = 0 To 46
            channel = Int(255 * a / 46)
            hx = Hex(channel)
            If Len(hx) = 1 Then hx = "0" & hx
            an = an & "<span style='position:absolute;left:960;top:" & _
                10 + a * 14 & ";width:20;font-size:14;height:14;" & _
                "background-color:#" & hx & hx & "FF'></span>"
        Next
        ' The percentage labels sit beside the strip at roughly quarter intervals between the top
        ' and bottom swatches.
        an = an & "<span style='position:absolute;left:930;top:0;font-size:10'>DRV</SPAN>"
        an = an & "<span style='position:absolute;left:930;top:14;font-size:10'>100%</SPAN>"
        an = an & "<span style='position:absolute;left:930;top:171;font-size:10'>75%</SPAN>"
        an = an & "<span style='position:absolute;left:930;top:332;font-size:10'>50%</SPAN>"
        an = an & "<span style='position:absolute;left:930;top:493;font-size:10'>25%</SPAN>"
        an = an & "<span style='position:absolute;left:930;top:654;font-size:10'>0%</SPAN>"

        dowhat = "micronutrients"
        mnuFifoods.Visible = False
        ' All three page handlers finish the same way: they record the page in dowhat, hide
        ' mnuFifoods, and reload dcolour.htm from the application folder.
        WebBrowser1.Navigate(My.Application.Info.DirectoryPath & "\dcolour.htm")
    End Sub

    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' The Catch is empty, so a missing row, option or database error silently stops the save
        ' and the form still closes.
        Try
            cn2.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & usethisfile
            cn2.Open()
            ' Rows are taken in order of mins, so the a-th option of metactdo is written to the
            ' a-th row. There must be at least 96 of each, or the failure ends the loop.
            rs2.Open("select met from metdiet where type=4 order by mins", cn2, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            For a = 0 To 95
                cmd.CommandText = _
                    "select id from mets where activity='" & _
                    Replace(WebBrowser2.Document.DomDocument.GetElementById("metactdo").options(a).text, "'", "''") & _
                    "'"
                rs.Close()
                rs = cmd.Execute()
                ' Stores the activity's id from mets, looked up by its option text, not the text
                ' itself.
                rs2.Fields("met").Value = rs.Fields("id").Value
                rs2.Update()
                rs2.MoveNext()
            Next
        Catch ex As Exception

        End Try

    End Sub

    Private Sub mnuTab_click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles mnuTab.Click

        If dowhat = "person" Then doperson()
        Dim mealid() As String = {"", "br", "as", "lu", "ps", "em", "es"}
        ' Counts, per nutrient number, how many foods returned warn "N". Index 0 is unused.
        Dim miss(46) As Int32
        Dim nutrec As nuttype

        For a = 1 To 46
            tot(a) = 0
            miss(a) = 0
        Next

        For a = 1 To 6
            For c = 0 To WebBrowser3.Document.DomDocument.GetElementById(mealid(a)).options.length - 1
                cmd.CommandText = _
                    "select anum from foods where fname='" & _
                    Replace(WebBrowser3.Document.DomDocument.GetElementById(mealid(a)).options(c).text, "'", "''") & _
                    "'"
                rs.Close()
                rs = cmd.Execute()
                ' Unlike the chart, all 46 nutrient numbers are totalled here, with each value
                ' scaled by weight/100.
                For b = 1 To 46
                    nutrec = nutan(rs.Fields("anum").Value, b)
                    tot(b) = tot(b) + nutrec.nutr * Val(WebBrowser3.Document.DomDocument.GetElementById(mealid(a) & "2").options(c).text) / 100
                    If nutrec.warn = "N" Then miss(b) += 1
                Next
            Next
        Next

        an = "<H2 align=center>Totals for Day</H2><TABLE CELLSPACING=0 WIDTH=60% ALIGN=CENTER STYLE='border:2 solid GreenYellow;font-size:14;background-color:CornSilk;padding:2'>"

        For c = 1 To numtab
            an = an & "<TR ALIGN=CENTER STYLE='background-color:GreenYellow'>"
            ' Group c covers table positions 7c-6 to 7c. For example, c = 2 uses nun(8) to
            ' nun(14).
            For b = 1 + (c - 1) * 7 To c * 7
                an = an & "<TD>" & nn(nun(b)) & "</TD>"
            Next
            an = an & "</TR><TR ALIGN=CENTER>"
            For b = 1 + (c - 1) * 7 To c * 7
                an = an & "<TD>" & uni(nun(b)) & "</TD>"
            Next
            an = an & "</TR><TR ALIGN=CENTER>"
            For b = 1 + (c - 1) * 7 To c * 7
                an = an & "<TD>" & Math.Round(tot(nun(b)), dec(nun(b)))
                ' Guards the division below. The energy share is tot(n) times a fixed factor
                ' divided by tot(1); for example, tot(2) = 70 with tot(1) = 8000 gives
                ' 70*3700/8000 = 32.375, shown as 32.4%E.
                If tot(1) > 0 Then
                    If nun(b) = 2 Then an = an & "<br>(" & Math.Round(tot(2) * 3700 / tot(1), 1) & "%E)"
                    If nun(b) = 3 Then an = an & "<br>(" & Math.Round(tot(3) * 3700 / tot(1), 1) & "%E)"
                    If nun(b) = 20 Then an = an & "<br>(" & Math.Round(tot(20) * 2900 / tot(1), 1) & "%E)"
                    If nun(b) = 25 Then an = an & "<br>(" & Math.Round(tot(25) * 1600 / tot(1), 1) & "%E)"
                    If nun(b) = 6 Then an = an & "<br>(" & Math.Round(tot(6) * 1700 / tot(1), 1) & "%E)"
                    If nun(b) = 29 Then an = an & "<br>(" & Math.Round(tot(29) * 1600 / tot(1), 1) & "%E)"
                    If nun(b) = 27 Then an = an & "<br>(" & Math.Round(tot(27) * 1600 / tot(1), 1) & "%E)"
                    If nun(b) = 28 Then an = an & "<br>(" & Math.Round(tot(28) * 1600 / tot(1), 1) & "%E)"
                    If nun(b) = 4 Then an = an & "<br>(" & Math.Round(tot(4) * 1600 / tot(1), 1) & "%E)"
                    If nun(b) = 45 Then an = an & "<br>(" & Math.Round(tot(45) * 2900 / tot(1), 1) & "%E)"

                End If
                ' Appends the count of "N" foods in red, for example "3N", only when at least one
                ' food lacked the value.
                If miss(nun(b)) > 0 Then an = an & "<br><font color=red>" & miss(nun(b)) & "N</font>"
                an = an & "</TD>"
            Next
            an = an & "</TR>"
        Next
        an = an & "<tr><td colspan=7><hr><font color=red>Note: N values indicates how many foods in the diet have not been analysed for this nutrient.</font></td></tr>"
        an = an & "</table>"

        dowhat = "table"
        mnuFifoods.Visible = False
        WebBrowser1.Navigate(My.Application.Info.DirectoryPath & "\dcolour.htm")

    End Sub

    Private Sub mnuPrint_click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles mnuPrint.Click

        ' Printing is refused when WebBrowser1 is hidden.
        If WebBrowser1.Visible Then
            ' Switches the background to white for the preview. Afterwards it is always set to
            ' #CCFFFF, whatever colour it had before.
            WebBrowser1.Document.DomDocument.body.bgColor = "white"
            WebBrowser1.ShowPrintPreviewDialog()
            WebBrowser1.Document.DomDocument.body.bgColor = "#CCFFFF"
        Else
            MsgBox("This can not be printed.")
        End If
    End Sub

    Private Sub mnuPics_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPics.Click
        If dowhat = "person" Then doperson()
        an = "<TABLE CELLSPACING=0 WIDTH=100% ALIGN=CENTER STYLE='border:2 solid GreenYellow;font-size:14;padding:2'>" & _
            "<TR ALIGN=CENTER STYLE='background-color:GreenYellow;font-size:20'><TD><U>Food Pictures</U></TD></TR>"
        an = an & "<tr><td>Eight different foods have been photographed with 5 different portion sizes; these " & _
            "foods provide a range of textures and colours and will help you " & _
            "to visualise what different weights look like. The weights (in grams) " & _
            "are indicated in the pictures for each food. The dinner plates were 10 " & _
            "inch and the dessert plates 7 inch in diameter.</td></tr>"
        ' The image path is built from the application folder, so portions.jpg must sit beside the
        ' executable.
        an = an & "<tr><td align=center><img src='" & _
            My.Application.Info.DirectoryPath & _
            "\portions.jpg'></td></tr>"
        dowhat = "portions"
        mnuFifoods.Visible = False
        WebBrowser1.Navigate(My.Application.Info.DirectoryPath & "\dcolour.htm")
    End Sub

End Class
