Option Compare Text
Option Explicit On
Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Runs on every timer tick and polls whichever embedded page matches the mode in dowhat. The
	''' pages report user actions by changing element values or innerHtml. Each check compares a
	''' field with a cached copy in partword, partword2 or partword3 and handles at most one change
	''' before Exit Sub. Later checks wait for later ticks, so the order of checks inside each case
	''' sets the priority.
	''' </summary>
	Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

		' Builds the portion table markup for the chosen food, and the same string is scanned for
		' gram amounts.
		Dim table As String
		' Holds a MET value scaled and inverted into 0–255 so it can become a colour channel.
		Dim trans As Single
		Dim transse As String
        Dim enn1, enn2 As Single
		' Receives one record from file number 1 through FileGet; only its nutr field is used
		' here, as the energy figure.
		Dim nutrec As nuttype
		Dim anbit As String
        Dim numbit As String
        ' Next free index in the prch list; index 0 is never overwritten.
        Dim prno As Integer

        ' The Catch is empty, so any failure ends the tick silently and the same checks run again
        ' on the next tick. Such failures include a page not yet loaded, a missing element, an
        ' index of -1 or a query with no rows.
        Try

        Select Case dowhat
            Case "screensize"

                ' When the screen element's innerHtml reads "screen", End terminates the whole
                ' application at once.
                If WebBrowser1.Document.DomDocument.GetElementById("screen").InnerHtml = "screen" Then
                    End
                End If

            Case "compare"

                ' The cache is updated even when the text is too short to search. Because of that,
                ' a one-letter entry doesn't trigger again on every tick.
                If WebBrowser1.Document.DomDocument.GetElementById("srch1").value <> partword Then
                    partword = WebBrowser1.Document.DomDocument.GetElementById("srch1").value
                    If Len(partword) > 1 Then dosearch1()
                    Exit Sub
                End If

                If WebBrowser1.Document.DomDocument.GetElementById("srch2").value <> partword2 Then
                    partword2 = WebBrowser1.Document.DomDocument.GetElementById("srch2").value
                    If Len(partword2) > 1 Then dosearch2()
                    Exit Sub
                End If

                ' Runs only when both lists have a selection; And evaluates both sides.
                If WebBrowser1.Document.DomDocument.GetElementById("put1").selectedIndex > -1 And WebBrowser1.Document.DomDocument.GetElementById("put2").selectedIndex > -1 Then

                    ' Sets defaults in nutrec before the two record reads below overwrite it.
                    nutrec.nutr = 0 : nutrec.warn = "N"

                    ' a and b are shared variables, not locals, so later code in this class also
                    ' sees these indexes.
                    a = WebBrowser1.Document.DomDocument.GetElementById("put1").selectedIndex
                    b = WebBrowser1.Document.DomDocument.GetElementById("put2").selectedIndex
                    ' Clearing both selections makes the comparison run once per pair. The option
                    ' texts are still read through the saved indexes a and b.
                    WebBrowser1.Document.DomDocument.GetElementById("put1").selectedIndex = -1
                    WebBrowser1.Document.DomDocument.GetElementById("put2").selectedIndex = -1

                    ' The food is looked up by its displayed name. Single quotes are doubled for
                    ' the SQL literal, so Baker's becomes 'Baker''s'.
                    cmd.CommandText = "Select * from foods where fname='" & Replace(WebBrowser1.Document.DomDocument.GetElementById("put1").options(a).text, "'", "''") & "'"
                    ' rs is shared and is closed before each reuse, so it must be open when this
                    ' runs; otherwise the Catch swallows the error and ends the tick.
                    rs.Close() : rs = cmd.Execute
                    ' Converts the food's anum into a record position for FileGet. For anum 3 it
                    ' gives (3-1)*46 + 1 = 93, and record 93 is read from file 1, which must
                    ' already be open.
                    d = (rs.Fields("anum").Value - 1) * 46 + 1
                    FileGet(1, nutrec, d)
                    enn1 = nutrec.nutr

                    cmd.CommandText = "Select * from foods where fname='" & Replace(WebBrowser1.Document.DomDocument.GetElementById("put2").options(b).text, "'", "''") & "'"
                    rs.Close() : rs = cmd.Execute
                    d = (rs.Fields("anum").Value - 1) * 46 + 1
                    FileGet(1, nutrec, d)
                    enn2 = nutrec.nutr

                    ' Equal values, including both zero, get a fixed sentence. In the two branches
                    ' below the divisor is always the larger energy, so a zero can never be
                    ' divided by.
                    If enn1 = enn2 Then an = "These two foods have the same amount of energy."

                    ' Example: enn1 100 and enn2 400 gives Math.Round(100*100/400, 0) = 25, so the
                    ' text reads that the first food has 25% of the energy of the second.
                    If enn1 < enn2 Then
                        an = """" & WebBrowser1.Document.DomDocument.GetElementById("put1").options(a).text & """ has "
                        an = an & Math.Round(enn1 * 100 / enn2, 0) & "%" : an = an & " of the amount of energy as """
                        an = an & WebBrowser1.Document.DomDocument.GetElementById("put2").options(b).text & """."
                        ' The injected button writes the food name into the page's use element.
                        ' The check at the end of this case picks that up on a later tick and
                        ' switches to the foods view.
                        an = an & " If you want to use """ & WebBrowser1.Document.DomDocument.GetElementById("put1").options(a).text & """" & " click this button: <input type=button value='Use Food' onclick='document.getElementById(""use"").value=""" & Replace(Replace(WebBrowser1.Document.DomDocument.GetElementById("put1").options(a).text, """", "\"""), "'", "&#39;") & """'>"
                    End If

                    If enn2 < enn1 Then
                        an = """" & WebBrowser1.Document.DomDocument.GetElementById("put2").options(b).text & """ has "
                        an = an & Math.Round(enn2 * 100 / enn1, 0) & "%" : an = an & " of the amount of energy as """
                        an = an & WebBrowser1.Document.DomDocument.GetElementById("put1").options(a).text & """."
                        an = an & " If you want to use """ & WebBrowser1.Document.DomDocument.GetElementById("put2").options(b).text & """" & " click this button: <input type=button value='Use Food' onclick='document.getElementById(""use"").value=""" & Replace(Replace(WebBrowser1.Document.DomDocument.GetElementById("put2").options(b).text, """", "\"""), "'", "&#39;") & """'>"
                    End If
                    WebBrowser1.Document.DomDocument.GetElementById("comp").InnerHtml = an
                End If

                ' A changed use value means a food was picked from the comparison. partword3 holds
                ' that name when dosearch runs.
                If WebBrowser1.Document.DomDocument.GetElementById("use").value <> partword3 Then
                    partword3 = WebBrowser1.Document.DomDocument.GetElementById("use").value
                    dosearch()
                    dowhat = ""
                    ' Resets the foods page search fields and all three caches to empty. The foods
                    ' checks then compare against empty strings when dowhat ends up as "foods".
                    WebBrowser3.Document.DomDocument.GetElementById("food").InnerHtml = ""
                    WebBrowser3.Document.DomDocument.GetElementById("srch").value = ""
                    partword = ""
                    partword2 = ""
                    partword3 = ""

                    dowhat = "foods"
                    ' Swaps the visible browser and shows the foods menu; from the next tick
                    ' onward the foods case runs.
                    WebBrowser1.Visible = False
                    WebBrowser3.Visible = True
                    mnuFifoods.Visible = True
                    Exit Sub
                End If



            ' Checks run in this order: food text, search box, mlch command, balance flag, then
            ' chg portion request. Only the first change found is handled on each tick.
            Case "foods"

                If WebBrowser3.Document.DomDocument.GetElementById("food").InnerHtml <> partword2 Then
                    partword2 = WebBrowser3.Document.DomDocument.GetElementById("food").InnerHtml
                    dobrief()
                    Exit Sub

                End If

                If WebBrowser3.Document.DomDocument.GetElementById("srch").value <> partword3 Then
                    partword3 = WebBrowser3.Document.DomDocument.GetElementById("srch").value
                    ' Searches only for two or more characters. The cache still records shorter
                    ' text so it isn't reprocessed.
                    If Len(partword3) > 1 Then dosearch()
                    Exit Sub
                End If

                ' mlch works as a one-shot command box. Its text is read and then cleared before
                ' dispatch, so each command is handled exactly once.
                If WebBrowser3.Document.DomDocument.GetElementById("mlch").InnerHtml <> "" Then

                    anbit = WebBrowser3.Document.DomDocument.GetElementById("mlch").InnerHtml
                    WebBrowser3.Document.DomDocument.GetElementById("mlch").InnerHtml = ""

                    ' A plain id such as br recolours the last option of that list, using the last
                    ' value in its partner list such as br2. An id ending in 2 recolours the
                    ' selected option, using the partner value at the same index, then clears the
                    ' selection. Each list and its partner must therefore stay in step.
                    Select Case anbit

                        Case "br"
                            ' With an empty list, length - 1 is -1 and the access throws. The
                            ' outer Catch absorbs it. Val gives 0 for text that isn't a number.
                            WebBrowser3.Document.DomDocument.GetElementById("br").options(WebBrowser3.Document.DomDocument.GetElementById("br").length - 1).style.backgroundColor = opencolor(WebBrowser3.Document.DomDocument.GetElementById("br").options(WebBrowser3.Document.DomDocument.GetElementById("br").length - 1).text, Val(WebBrowser3.Document.DomDocument.GetElementById("br2").options(WebBrowser3.Document.DomDocument.GetElementById("br2").length - 1).text))

                        Case "br2"
							' The br selection also indexes br2. If nothing is selected, the index
							' is -1 and the statement fails, leaving the selection as it was.
							WebBrowser3.Document.DomDocument.GetElementById("br").options(WebBrowser3.Document.DomDocument.GetElementById("br").selectedIndex).style.backgroundColor = opencolor(WebBrowser3.Document.DomDocument.GetElementById("br").options(WebBrowser3.Document.DomDocument.GetElementById("br").selectedIndex).text, Val(WebBrowser3.Document.DomDocument.GetElementById("br2").options(WebBrowser3.Document.DomDocument.GetElementById("br").selectedIndex).text))
							WebBrowser3.Document.DomDocument.GetElementById("br").selectedIndex = -1

						' Same last-option recolouring as br, applied to the as list and its
						' partner as2.
						Case "as"

							WebBrowser3.Document.DomDocument.GetElementById("as").options(WebBrowser3.Document.DomDocument.GetElementById("as").length - 1).style.backgroundColor = opencolor(WebBrowser3.Document.DomDocument.GetElementById("as").options(WebBrowser3.Document.DomDocument.GetElementById("as").length - 1).text, Val(WebBrowser3.Document.DomDocument.GetElementById("as2").options(WebBrowser3.Document.DomDocument.GetElementById("as2").length - 1).text))

						Case "as2"
							' Same recolour-and-deselect as br2, for the as/as2 pair.
							WebBrowser3.Document.DomDocument.GetElementById("as").options(WebBrowser3.Document.DomDocument.GetElementById("as").selectedIndex).style.backgroundColor = opencolor(WebBrowser3.Document.DomDocument.GetElementById("as").options(WebBrowser3.Document.DomDocument.GetElementById("as").selectedIndex).text, Val(WebBrowser3.Document.DomDocument.GetElementById("as2").options(WebBrowser3.Document.DomDocument.GetElementById("as").selectedIndex).text))
							WebBrowser3.Document.DomDocument.GetElementById("as").selectedIndex = -1

						' Last-option recolouring for the lu/lu2 pair.
						Case "lu"

							WebBrowser3.Document.DomDocument.GetElementById("lu").options(WebBrowser3.Document.DomDocument.GetElementById("lu").length - 1).style.backgroundColor = opencolor(WebBrowser3.Document.DomDocument.GetElementById("lu").options(WebBrowser3.Document.DomDocument.GetElementById("lu").length - 1).text, Val(WebBrowser3.Document.DomDocument.GetElementById("lu2").options(WebBrowser3.Document.DomDocument.GetElementById("lu2").length - 1).text))

						Case "lu2"
							WebBrowser3.Document.DomDocument.GetElementById("lu").options(WebBrowser3.Document.DomDocument.GetElementById("lu").selectedIndex).style.backgroundColor = opencolor(WebBrowser3.Document.DomDocument.GetElementById("lu").options(WebBrowser3.Document.DomDocument.GetElementById("lu").selectedIndex).text, Val(WebBrowser3.Document.DomDocument.GetElementById("lu2").options(WebBrowser3.Document.DomDocument.GetElementById("lu").selectedIndex).text))
							WebBrowser3.Document.DomDocument.GetElementById("lu").selectedIndex = -1

						' Last-option recolouring for the ps/ps2 pair.
						Case "ps"

							WebBrowser3.Document.DomDocument.GetElementById("ps").options(WebBrowser3.Document.DomDocument.GetElementById("ps").length - 1).style.backgroundColor = opencolor(WebBrowser3.Document.DomDocument.GetElementById("ps").options(WebBrowser3.Document.DomDocument.GetElementById("ps").length - 1).text, Val(WebBrowser3.Document.DomDocument.GetElementById("ps2").options(WebBrowser3.Document.DomDocument.GetElementById("ps2").length - 1).text))

						Case "ps2"
							WebBrowser3.Document.DomDocument.GetElementById("ps").options(WebBrowser3.Document.DomDocument.GetElementById("ps").selectedIndex).style.backgroundColor = opencolor(WebBrowser3.Document.DomDocument.GetElementById("ps").options(WebBrowser3.Document.DomDocument.GetElementById("ps").selectedIndex).text, Val(WebBrowser3.Document.DomDocument.GetElementById("ps2").options(WebBrowser3.Document.DomDocument.GetElementById("ps").selectedIndex).text))
							WebBrowser3.Document.DomDocument.GetElementById("ps").selectedIndex = -1

						' Last-option recolouring for the em/em2 pair.
						Case "em"

							WebBrowser3.Document.DomDocument.GetElementById("em").options(WebBrowser3.Document.DomDocument.GetElementById("em").length - 1).style.backgroundColor = opencolor(WebBrowser3.Document.DomDocument.GetElementById("em").options(WebBrowser3.Document.DomDocument.GetElementById("em").length - 1).text, Val(WebBrowser3.Document.DomDocument.GetElementById("em2").options(WebBrowser3.Document.DomDocument.GetElementById("em2").length - 1).text))

						Case "em2"
							WebBrowser3.Document.DomDocument.GetElementById("em").options(WebBrowser3.Document.DomDocument.GetElementById("em").selectedIndex).style.backgroundColor = opencolor(WebBrowser3.Document.DomDocument.GetElementById("em").options(WebBrowser3.Document.DomDocument.GetElementById("em").selectedIndex).text, Val(WebBrowser3.Document.DomDocument.GetElementById("em2").options(WebBrowser3.Document.DomDocument.GetElementById("em").selectedIndex).text))
							WebBrowser3.Document.DomDocument.GetElementById("em").selectedIndex = -1
						' Last-option recolouring for the es/es2 pair. The es2 case below does the
						' selected-option version.
						Case "es"

							WebBrowser3.Document.DomDocument.GetElementById("es").options(WebBrowser3.Document.DomDocument.GetElementById("es").length - 1).style.backgroundColor = opencolor(WebBrowser3.Document.DomDocument.GetElementById("es").options(WebBrowser3.Document.DomDocument.GetElementById("es").length - 1).text, Val(WebBrowser3.Document.DomDocument.GetElementById("es2").options(WebBrowser3.Document.DomDocument.GetElementById("es2").length - 1).text))

						Case "es2"
							WebBrowser3.Document.DomDocument.GetElementById("es").options(WebBrowser3.Document.DomDocument.GetElementById("es").selectedIndex).style.backgroundColor = opencolor(WebBrowser3.Document.DomDocument.GetElementById("es").options(WebBrowser3.Document.DomDocument.GetElementById("es").selectedIndex).text, Val(WebBrowser3.Document.DomDocument.GetElementById("es2").options(WebBrowser3.Document.DomDocument.GetElementById("es").selectedIndex).text))
							WebBrowser3.Document.DomDocument.GetElementById("es").selectedIndex = -1
					End Select
					Exit Sub
				End If

				' The flag is cleared before dobalance runs, so one request produces one balance
				' even if dobalance fails.
				If WebBrowser3.Document.DomDocument.GetElementById("whendobal").InnerHtml <> "" Then
					WebBrowser3.Document.DomDocument.GetElementById("whendobal").InnerHtml = ""
					dobalance()
					Exit Sub
				End If

				' chg carries the name of the food whose portion details were requested.
				If WebBrowser3.Document.DomDocument.GetElementById("chg").InnerHtml <> partword Then
					partword = WebBrowser3.Document.DomDocument.GetElementById("chg").InnerHtml

                    cmd.CommandText = "Select * from foods where fname='" & Replace(WebBrowser3.Document.DomDocument.GetElementById("chg").InnerHtml, "'", "''") & "'"
                    rs.Close() : rs = cmd.Execute
                    table = "<table CELLSPACING=0 style=""border:2 solid GreenYellow;background-color:CornSilk;position:absolute;top:0;left:10;font-size:18;width:600""><tr><td>"
                    ' Reading the field fails when no food matched, because rs is at EOF. In that
                    ' case the fallback sentence replaces the portion text.
                    Try : table = table + rs.Fields("portion").Value : Catch
                        table = table & "Unfortunately there is no portion information available for this food." : End Try
                    ' Scans the whole string, leading markup included, for digits directly
                    ' followed by g. None of the markup's numbers meet that test. Option Compare
                    ' Text makes the g test case-insensitive. Example: "1 slice (30g)" adds 30,
                    ' while the 1 is dropped at the following space.
                    numbit = ""
                    prno = 1
                    For a = 1 To Len(table)
                        If Asc(Mid(table, a, 1)) > 47 And Asc(Mid(table, a, 1)) < 58 Then
                            numbit = numbit & Mid(table, a, 1)
                        Else
                            If Len(numbit) > 0 And Mid(table, a, 1) = "g" Then
                                ' Each match grows prch by one and fills the new option. The first
                                ' match lands at index 1, so "30g" makes the length 2 with option
                                ' 1 = "30".
                                WebBrowser3.Document.DomDocument.GetElementById("prch").length = prno + 1
                                WebBrowser3.Document.DomDocument.GetElementById("prch").options(prno).text = numbit
                                prno = prno + 1
                            Else
                                ' Any character other than a digit or a g that follows digits
                                ' starts the number over.
                                numbit = ""
                            End If
                        End If
                    Next
                    ' Resets the choice to option 0 and empties the gr field for the new food.
                    WebBrowser3.Document.DomDocument.GetElementById("prch").selectedindex = 0
                    WebBrowser3.Document.DomDocument.GetElementById("gr").value = ""
                    ' The gram list is shown only when at least one gram amount was found.
                    If prno > 1 Then
                        WebBrowser3.Document.DomDocument.GetElementById("prch").Style.visibility = "visible"
                    Else
                        WebBrowser3.Document.DomDocument.GetElementById("prch").Style.visibility = "hidden"
                    End If
                    ' an takes the table before the closing tags are added; the abbreviation notes
                    ' follow it.
                    an = table & "<br>"

                    cmd.CommandText = "select * from abrevs"
                    rs.Close() : rs = cmd.Execute

                    ' The abbreviation list is skipped when the fallback sentence was used; InStr
                    ' returns 0 when the text is absent.
                    If InStr(table, "unfortunately", vbTextCompare) <= 0 Then
                        an = an & "N.B. Abbreviations:" & vbNewLine
                        While Not rs.EOF
                            ' This is a plain substring test, so an abbreviation is listed
                            ' whenever its letters appear anywhere in the text, inside longer
                            ' words or markup included.
                            If InStr(table, rs.Fields("abr").Value, vbTextCompare) > 0 Then
                                an = an & rs.Fields("abr").Value & " = " & rs.Fields("full").Value & "; "
                            End If
                            rs.MoveNext()
                        End While
                    End If

                    table = table & "</td></tr></table>"

                    ' The portion element receives the opening table text followed by any
                    ' abbreviation notes.
                    WebBrowser3.Document.DomDocument.GetElementById("portion").innerhtml = an
                    Exit Sub
                End If


		Case "activity"



            ' The balance request is checked before the activity search, so it wins when both
            ' change on the same tick.
            If WebBrowser2.Document.DomDocument.GetElementById("whendobal").InnerHtml <> "" Then
                WebBrowser2.Document.DomDocument.GetElementById("whendobal").InnerHtml = ""
                dobalance()
                Exit Sub
            End If

            If WebBrowser2.Document.DomDocument.GetElementById("findmet").value <> partword Then
                partword = WebBrowser2.Document.DomDocument.GetElementById("findmet").value

                ' The three preset names fill all 96 rows of the today list (indexes 0–95) from
                ' metdiet. For each row the stored activity and MET for that index and type are
                ' used. A missing row makes Fields throw and stops the fill part-way.
                If partword = "Sleep all day" Then
                    For a = 0 To 95
                        cmd.CommandText = "select mets.activity,mets.met from mets,metdiet where mets.id=metdiet.met and metdiet.type=1 and metdiet.mins=" & a
                        rs.Close() : rs = cmd.Execute
                        ' Colour trace: MET 9 gives 9*255/18 = 127.5, Int 127, 255-127 = 128, hex
                        ' 80, so #80FF80. MET 18 gives 0, padded to 00, so #00FF00. Higher MET
                        ' therefore gives a stronger green, and lower MET gives a paler one.
                        trans = rs.Fields("met").Value * 255 / 18
                        trans = 255 - Int(trans)
                        transse = Hex(trans)
                        If Len(transse) = 1 Then transse = "0" & transse
                        transse = "#" & transse & "FF" & transse

                        WebBrowser2.Document.DomDocument.GetElementById("today").options(a).style.backgroundColor = transse

                        ' Keeps the first six characters of the row's existing text and appends at
                        ' most 16 characters of the activity name.
                        WebBrowser2.Document.DomDocument.GetElementById("today").options(a).text = Mid(WebBrowser2.Document.DomDocument.GetElementById("today").options(a).text, 1, 6) & Mid(rs.Fields("activity").Value, 1, 16)
                        ' metactdo and metfigdo are parallel lists holding the full name and MET
                        ' for each row index of today.
                        WebBrowser2.Document.DomDocument.GetElementById("metactdo").options(a).text = rs.Fields("activity").Value
                        WebBrowser2.Document.DomDocument.GetElementById("metfigdo").options(a).text = rs.Fields("met").Value
                    Next
                ElseIf partword = "Office job" Then

                    For a = 0 To 95
                        ' Same fill as the first preset, using metdiet type 2.
                        cmd.CommandText = "select mets.activity,mets.met from mets,metdiet where mets.id=metdiet.met and metdiet.type=2 and metdiet.mins=" & a
                        rs.Close() : rs = cmd.Execute
                        trans = rs.Fields("met").Value * 255 / 18
                        trans = 255 - Int(trans)
                        transse = Hex(trans)
                        If Len(transse) = 1 Then transse = "0" & transse
                        transse = "#" & transse & "FF" & transse

                        WebBrowser2.Document.DomDocument.GetElementById("today").options(a).style.backgroundColor = transse

                        WebBrowser2.Document.DomDocument.GetElementById("today").options(a).text = Mid(WebBrowser2.Document.DomDocument.GetElementById("today").options(a).text, 1, 6) & Mid(rs.Fields("activity").Value, 1, 16)
                        WebBrowser2.Document.DomDocument.GetElementById("metactdo").options(a).text = rs.Fields("activity").Value
                        WebBrowser2.Document.DomDocument.GetElementById("metfigdo").options(a).text = rs.Fields("met").Value
                    Next
                ElseIf partword = "More active life" Then

                    For a = 0 To 95
                        ' Same fill again, using metdiet type 3.
                        cmd.CommandText = "select mets.activity,mets.met from mets,metdiet where mets.id=metdiet.met and metdiet.type=3 and metdiet.mins=" & a
                        rs.Close() : rs = cmd.Execute
                        trans = rs.Fields("met").Value * 255 / 18
                        trans = 255 - Int(trans)
                        transse = Hex(trans)
                        If Len(transse) = 1 Then transse = "0" & transse
                        transse = "#" & transse & "FF" & transse

                        WebBrowser2.Document.DomDocument.GetElementById("today").options(a).style.backgroundColor = transse

                        WebBrowser2.Document.DomDocument.GetElementById("today").options(a).text = Mid(WebBrowser2.Document.DomDocument.GetElementById("today").options(a).text, 1, 6) & Mid(rs.Fields("activity").Value, 1, 16)
                        WebBrowser2.Document.DomDocument.GetElementById("metactdo").options(a).text = rs.Fields("activity").Value
                        WebBrowser2.Document.DomDocument.GetElementById("metfigdo").options(a).text = rs.Fields("met").Value
                    Next

                ElseIf Len(partword) < 2 Then
                    ' One-character or empty text does no search; the cache already holds it.
                    Exit Sub

                Else

                    If partword = "Short List" Then
                        ' "Short List" shows the activities flagged short, highest MET first.
                        cmd.CommandText = "select * from mets where short=true order by met desc"
                    Else
                        ' Otherwise it matches activities containing the typed text anywhere,
                        ' highest MET first, with quotes doubled as in the food lookups.
                        cmd.CommandText = "select * from mets where activity like '%" & Replace(partword, "'", "''") & "%' order by met desc"
                    End If
                    WebBrowser2.Document.DomDocument.GetElementById("mets").InnerHtml = ""
                    rs.Close() : rs = cmd.Execute

                    ' n indexes both metfound and metfig, which grow together. Setting length to n
                    ' + 1 on the first row also cuts off any longer earlier list. When there are
                    ' no rows, both lists are left as they were.
                    n = 0
                    While Not rs.EOF
                        trans = rs.Fields("met").Value * 255 / 18
                        trans = 255 - Int(trans)
                        transse = Hex(trans)
                        If Len(transse) = 1 Then transse = "0" & transse
                        transse = "#" & transse & "FF" & transse

                        WebBrowser2.Document.DomDocument.GetElementById("metfound").length = n + 1
                        WebBrowser2.Document.DomDocument.GetElementById("metfound").options(n).text = rs.Fields("activity").Value
                        WebBrowser2.Document.DomDocument.GetElementById("metfound").options(n).style.backgroundColor = transse
                        WebBrowser2.Document.DomDocument.GetElementById("metfig").length = n + 1
                        WebBrowser2.Document.DomDocument.GetElementById("metfig").options(n).text = rs.Fields("met").Value
                        n = n + 1
                        rs.MoveNext()
                    End While
                End If
            End If
        End Select

        Catch
        End Try

    End Sub

End Class
