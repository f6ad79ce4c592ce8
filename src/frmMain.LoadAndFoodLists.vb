Option Compare Text
Imports ADODB
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form
    Private Sub FindFoods(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fi100.Click, Fi46.Click, Fi15.Click, Fi16.Click, Fi32.Click, Fi33.Click, Fi34.Click, Fi35.Click, Fi37.Click, Fi38.Click, Fi44.Click, Fi86.Click, Fi87.Click, Fi88.Click, Fi89.Click, Fi90.Click, Fi3.Click, Fi94.Click, Fi95.Click, Fi96.Click, Fi97.Click, Fi98.Click, Fi99.Click, Fi24.Click, Fi25.Click, Fi26.Click, Fi27.Click, Fi28.Click, Fi45.Click, Fi19.Click, Fi20.Click, Fi21.Click, Fi8.Click, Fi10.Click, Fi30.Click, Fi31.Click, Fi40.Click, Fi55.Click, Fi56.Click, Fi57.Click, Fi58.Click, Fi9.Click, Fi5.Click, Fi11.Click, Fi1.Click, Fi6.Click, Fi7.Click, Fi4.Click, Fi2.Click, Fi62.Click, Fi12.Click, Fi13.Click, Fi14.Click, Fi17.Click, Fi18.Click, Fi22.Click, Fi23.Click, Fi29.Click, Fi36.Click, Fi39.Click, Fi42.Click, Fi43.Click, Fi48.Click, Fi47.Click, Fi51.Click, Fi52.Click, Fi54.Click, Fi64.Click, Fi65.Click, Fi66.Click, Fi67.Click, Fi68.Click, Fi70.Click, Fi71.Click, Fi72.Click, Fi73.Click, Fi74.Click, Fi75.Click, Fi76.Click, Fi77.Click, Fi78.Click, Fi79.Click, Fi80.Click, Fi81.Click, Fi82.Click, Fi83.Click, Fi84.Click, Fi85.Click, Fi91.Click, Fi92.Click, Fi93.Click, Fi101.Click, Fi102.Click, Fi103.Click, Fi104.Click, Fi105.Click, Fi106.Click, Fi107.Click, Fi59.Click, Fi60.Click, Fi61.Click, Fi63.Click, Fi41.Click, Fi49.Click, Fi50.Click, Fi53.Click
        ' The onchange script copies the chosen option's text into the page element chg. A
        ' selectedIndex of -1 means nothing is selected, and the script returns early in that
        ' case.
        an = "<SELECT ID='put' SIZE='20' STYLE='height:440;width:360;font-size:10' onchange='if(document.getElementById(""put"").selectedIndex==-1)return;document.getElementById(""chg"").innerHTML=document.getElementById(""put"").options[document.getElementById(""put"").selectedIndex].text'>"
        ' The clicked menu item's text is matched against the group name in typfoods, with single
        ' quotes doubled for the SQL literal. Ordering by kj puts the lowest-energy foods first.
        cmd.CommandText = "Select anum,code,fname,portion,foods.group,kj from foods,typfoods where foods.group=typfoods.group and gnam='" & Replace(sender.text, "'", "''") & "' order by kj"
        rs.Close()
        rs = cmd.Execute
        Dim intensity As Single, channel As Integer, hexValue As String
        Do While Not rs.EOF
            ' kJ is scaled to 0..255 against drv(1). The result sets the green and blue channels
            ' while red stays FF, so more energy gives a deeper red.
            intensity = (rs.Fields("kj").Value * 255) / drv(1)
            channel = 255 - Int(intensity)
            ' Foods above drv(1) would give a negative channel, so it is clamped to 0, which is
            ' pure red #FF0000.
            If channel < 0 Then channel = 0
            hexValue = Hex(channel)
            ' Hex gives one digit below 16, so it is padded. For example, 10 becomes "0A", giving
            ' a valid six-digit colour.
            If Len(hexValue) = 1 Then hexValue = "0" & hexValue
            an = an & "<option style=""background-color:#FF" & hexValue & hexValue & """>" & rs.Fields("fname").Value & "</option>"
            rs.MoveNext()
        Loop
        an = an & "</select>"
        ' The search box is cleared and the nine chk boxes are unchecked, so the page shows only
        ' that this list came from a food group.
        WebBrowser3.Document.DomDocument.GetElementById("srch").value = ""
        For a = 0 To 8
            If WebBrowser3.Document.DomDocument.getElementsByName("chk")(a).checked = True Then
                WebBrowser3.Document.DomDocument.getElementsByName("chk")(a).checked = False
            End If
        Next
        WebBrowser3.Document.DomDocument.GetElementById("sp").InnerHtml = an
    End Sub

    Private Sub dobrief()
        an = "<SELECT ID='put' SIZE='20' STYLE='height:440;width:360;font-size:10' onchange='if(document.getElementById(""put"").selectedIndex==-1)return;document.getElementById(""chg"").innerHTML=document.getElementById(""put"").options[document.getElementById(""put"").selectedIndex].text'>"
        ' Filters on the brief column equal to partword2. Unlike the group list, it shades against
        ' a fixed 3700 and leaves the checkboxes alone.
        cmd.CommandText = "Select anum,code,fname,portion,kj from foods where brief='" & Replace(partword2, "'", "''") & "' order by kj"
        rs.Close()
        rs = cmd.Execute
        Dim intensity As Single, channel As Integer, hexValue As String
        Do While Not rs.EOF
            ' Example: kj 370 gives 370*255/3700 = 25.5. Int gives 25, and 255-25 = 230 is "E6",
            ' so the colour is #FFE6E6, a pale pink. A kj of 0 gives FF, which is white.
            intensity = (rs.Fields("kj").Value * 255) / 3700
            channel = 255 - Int(intensity)
            If channel < 0 Then channel = 0
            hexValue = Hex(channel)
            If Len(hexValue) = 1 Then hexValue = "0" & hexValue
            an = an & "<option style=""background-color:#FF" & hexValue & hexValue & """>" & rs.Fields("fname").Value & "</option>"
            rs.MoveNext()
        Loop
        an = an & "</select>"
        WebBrowser3.Document.DomDocument.GetElementById("srch").value = ""
        WebBrowser3.Document.DomDocument.GetElementById("sp").InnerHtml = an

    End Sub

    Private Sub dosearch()
        an = "<SELECT ID='put' SIZE='20' STYLE='height:440;width:360;font-size:10' onchange='if(document.getElementById(""put"").selectedIndex==-1)return;document.getElementById(""chg"").innerHTML=document.getElementById(""put"").options[document.getElementById(""put"").selectedIndex].text'>"
        ' The "foods" mode does a substring match with % wildcards. Any other mode requires the
        ' whole name to match exactly.
        If dowhat = "foods" Then
            cmd.CommandText = "Select anum,code,fname,portion,foods.group,kj from foods where fname like '%" & Replace(partword3, "'", "''") & "%' order by kj"
        Else
            cmd.CommandText = "Select anum,code,fname,portion,foods.group,kj from foods where fname ='" & Replace(partword3, "'", "''") & "' order by kj"
        End If
        rs.Close()
        rs = cmd.Execute
        Dim intensity As Single, channel As Integer, hexValue As String
        Do While Not rs.EOF
            intensity = (rs.Fields("kj").Value * 255) / 3700
            channel = 255 - Int(intensity)
            If channel < 0 Then channel = 0
            hexValue = Hex(channel)
            If Len(hexValue) = 1 Then hexValue = "0" & hexValue
            an = an & "<option style=""background-color:#FF" & hexValue & hexValue & """>" & rs.Fields("fname").Value & "</option>"
            rs.MoveNext()
        Loop
        an = an & "</select>"
        ' Only the checkboxes are cleared here; the search box keeps the text the user typed.
        For a = 0 To 8
            If WebBrowser3.Document.DomDocument.getElementsByName("chk")(a).checked = True Then
                WebBrowser3.Document.DomDocument.getElementsByName("chk")(a).checked = False
            End If
        Next
        WebBrowser3.Document.DomDocument.GetElementById("sp").InnerHtml = an
    End Sub

    Private Sub dosearch1()
        ' This list has no onchange script, unlike the put list, so choosing an item updates
        ' nothing on the page.
        an = "<SELECT ID='put1' SIZE='20' STYLE='height:440;width:360;font-size:10'>"
        ' partword feeds list put1 in found1. dosearch2 does the same with partword2 into found2,
        ' so the two searches fill separate lists.
        cmd.CommandText = "Select anum,code,fname,portion,foods.group,kj from foods where fname like '%" & Replace(partword, "'", "''") & "%' order by kj"
        rs.Close()
        rs = cmd.Execute
        Dim intensity As Single, channel As Integer, hexValue As String
        Do While Not rs.EOF
            intensity = (rs.Fields("kj").Value * 255) / 3700
            channel = 255 - Int(intensity)
            If channel < 0 Then channel = 0
            hexValue = Hex(channel)
            If Len(hexValue) = 1 Then hexValue = "0" & hexValue
            an = an & "<option style=""background-color:#FF" & hexValue & hexValue & """>" & rs.Fields("fname").Value & "</option>"
            rs.MoveNext()
        Loop
        an = an & "</select>"
        WebBrowser1.Document.DomDocument.GetElementById("found1").InnerHtml = an
    End Sub
    Private Sub dosearch2()
        an = "<SELECT ID='put2' SIZE='20' STYLE='height:440;width:360;font-size:10'>"
        cmd.CommandText = "Select anum,code,fname,portion,foods.group,kj from foods where fname like '%" & Replace(partword2, "'", "''") & "%' order by kj"
        rs.Close()
        rs = cmd.Execute
        Dim intensity As Single, channel As Integer, hexValue As String
        Do While Not rs.EOF
            intensity = (rs.Fields("kj").Value * 255) / 3700
            channel = 255 - Int(intensity)
            If channel < 0 Then channel = 0
            hexValue = Hex(channel)
            If Len(hexValue) = 1 Then hexValue = "0" & hexValue
            an = an & "<option style=""background-color:#FF" & hexValue & hexValue & """>" & rs.Fields("fname").Value & "</option>"
            rs.MoveNext()
        Loop
        an = an & "</select>"
        WebBrowser1.Document.DomDocument.GetElementById("found2").InnerHtml = an
    End Sub

    Private Sub loadfoodwin()
        ' The srch, chk and sp elements that the search routines use come from this page. Those
        ' routines need it fully loaded, and Navigate returns before loading finishes.
        WebBrowser3.Navigate(My.Application.Info.DirectoryPath & "\dcolour2.htm")
    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Title text is appended, so it would repeat if this handler ran twice.
        Me.Text = Me.Text & " (Demo includes randomised nutrient analyses)"
        SaveFileDialog1.Filter = "Database files (*.dcd)|*.dcd"
        OpenFileDialog1.Filter = "Database files (*.dcd)|*.dcd"
        SaveFileDialog1.Title = "Create New Database"
        OpenFileDialog1.Title = "Open Previous Database"
        Dim reply As Integer, dotpos As Integer
        ' Yes creates a file from the template, No opens an existing file, and Cancel ends the
        ' program at once.
        reply = MsgBox("If you want to create a new database file choose Yes, otherwise choose No to open a previous file. If you cancel, Diet by Colours will close.", MsgBoxStyle.YesNoCancel, "Diet by Colours File")
        If reply = MsgBoxResult.Yes Then
            If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The extension is forced to .dcd. For example, "my.diet" becomes "my.dcd", and a
                ' name with no dot gets ".dcd" appended.
                dotpos = InStrRev(SaveFileDialog1.FileName, ".")
                If dotpos = 0 Then
                    SaveFileDialog1.FileName = SaveFileDialog1.FileName & ".dcd"
                Else
                    SaveFileDialog1.FileName = Mid(SaveFileDialog1.FileName, 1, dotpos - 1) & ".dcd"
                End If
                Try
                    ' The database is created by copying the installed dcolour.mdb template. A copy
                    ' error is shown and ends the program, as a file that can not be opened does.
                    FileCopy(My.Application.Info.DirectoryPath & "\dcolour.mdb", SaveFileDialog1.FileName)
                    usethisfile = SaveFileDialog1.FileName
                Catch ex As Exception
                    MsgBox(ex.Message)
                    End
                End Try
            End If
        ElseIf reply = MsgBoxResult.No Then
            If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                usethisfile = OpenFileDialog1.FileName
            End If
        ElseIf reply = MsgBoxResult.Cancel Then
            End
        End If
        Dim scr As Rectangle = Screen.PrimaryScreen.Bounds
        ' Below 1024 pixels of width, only the warning page is prepared. All top menu items are
        ' hidden and the method exits before any file or database is opened.
        If scr.Width < 1024 Then
            an = "<TABLE CELLSPACING=0 WIDTH=80% ALIGN=CENTER STYLE='border:2 solid GreenYellow;font-size:18;background-color:CornSilk;padding:2;font-family:verdana;text-align:center'><TR ALIGN=CENTER STYLE='background-color:GreenYellow;font-size:24'><TD><U>Welcome to Diet by Colours</u></td></tr>"
            an = an & "<tr><td>Your screen is set for less than 1024 X 768, which is the minimum for this program."
            an = an & "Please go to the Control Panel in the Start menu and select Display. Then select the tab entitled Settings and set at least 1024 X 768."
            ' The Exit button only writes "screen" into a hidden span. The page script itself does
            ' not close the program.
            an = an & "<br><input type=button value='Exit' onclick='document.getElementById(""screen"").innerHTML=""screen""'><span id=""screen"" style=""visibility:hidden""></span>"
            an = an & "</td></tr></table>"
            For a = 0 To Menu.MenuItems.Count - 1
                Menu.MenuItems(a).Visible = False
            Next
            dowhat = "screensize"
            ' an already holds the warning markup when navigation starts, and dowhat "screensize"
            ' marks which page this is.
            WebBrowser1.Navigate(My.Application.Info.DirectoryPath & "\dcolour.htm")
            Exit Sub
        End If
        ' numtab, diet, day and meal are set only on this path. The small-screen exit above leaves
        ' them unset.
        numtab = 6
        diet = 1
        day = 1
        meal = 1
        nmeal(1) = "Breakfast"
        nmeal(2) = "Morning Snack"
        nmeal(3) = "Lunch"
        nmeal(4) = "Afternoon Snack"
        nmeal(5) = "Evening Meal"
        nmeal(6) = "Evening Snack"
        ' File number 1 is opened read-only and shared, with random access and a record length of
        ' 5. It is left open after this method.
        FileOpen(1, My.Application.Info.DirectoryPath & "\windiets.nut", OpenMode.Random, OpenAccess.Read, OpenShare.Shared, 5)
        cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & usethisfile & ";Persist Security Info=False"
        Try
            ' A file that Jet cannot open ends the program after the message, so nothing below
            ' runs without cn open.
            cn.Open()
        Catch ex As Exception
            MsgBox("The file can not be used so you should delete it and create a new one")
            End
        End Try
        cn3.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & usethisfile
        cn3.Open()
        ' A dynamic cursor with optimistic locking makes rs3 updatable over person. cn3 is opened
        ' with no error handling, unlike cn.
        rs3.Open("Select * From person", cn3, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        cmd.ActiveConnection = cn
        cmd.CommandText = "Select * from nuts"
        rs = cmd.Execute
        ' Exactly 46 rows are read with no EOF check, so the nuts table must have at least 46 rows
        ' in the order the indexes expect.
        For a = 1 To 46
            nun(a) = 1
            nn(a) = rs.Fields("nutname").Value
            uni(a) = rs.Fields("unit").Value
            dec(a) = rs.Fields("dec").Value
            rs.MoveNext()
        Next
        cmd.CommandText = "Select * from nutorder"
        ' The nuts recordset must be closed before reuse. The nutorder result that follows is left
        ' open at EOF for the food routines to close.
        rs.Close()
        rs = cmd.Execute
        n = 1
        Do While Not rs.EOF
            nun(n) = rs.Fields("field1").Value
            n = n + 1
            rs.MoveNext()
        Loop
        getdrvs(5)
        ' Builds the activity page last, so an ends holding the activity markup.
        loadactwin()
    End Sub

    Private Sub loadactwin()
        ' The shortcut buttons only write a preset name into findmet; the page's own scripts act
        ' on it.
        an = "Find activity: <INPUT TYPE='TEXT' SIZE=20 MAXLENGTH=20 ID='findmet' value=''> or use: <input type=button value='Short List' onclick='document.getElementById(""findmet"").value=""Short List""' style='width:104'>"
        an = an & " <input type=button value='Sleep all day' onclick='document.getElementById(""findmet"").value=""Sleep all day""' style='width:104'> "
        an = an & " <input type=button value='Office job' onclick='document.getElementById(""findmet"").value=""Office job""' style='width:104'> "
        an = an & " <input type=button value='More active life' onclick='document.getElementById(""findmet"").value=""More active life""' style='width:104'>"
        an = an & " <span id='mets' style='position:absolute;left:714;top:18;background-color:lightgreen;font-size:16'></span>"
        an = an & "<SELECT ID='metfound' SIZE='20' STYLE='position:absolute;top:50;left:0;width:780;height:220;font-size:12' onchange='showmet()'></SELECT>"
        ' The today list gets 96 quarter-hour slots ending in "|". Its onchange calls the page
        ' function putmet.
        an = an & "<select id='today' size=10 style='position:absolute;top:10;left:790;width:200;height:700;font-family:courier' onchange='putmet()'>"
        For a = 0 To 23
            For b = 0 To 45 Step 15
                Dim hh As String, mm As String
                ' Str puts a leading space before positive numbers, which LTrim drops; hours
                ' below 10 get a leading zero. For example, Str(7) is " 7", which becomes "07".
                hh = LTrim(Str(a))
                If a < 10 Then
                    hh = "0" & hh
                End If
                ' For minutes, Str(15) is " 15", so Mid from position 2 gives "15". Str(0) gives
                ' only "0", hence the "00" override.
                mm = Mid(Str(b), 2, 2)
                If b = 0 Then mm = "00"
                an = an & "<option>" & hh & ":" & mm & "|</option>"
            Next
        Next
        an = an & "</select>"
        ' These hidden selects exist only as storage for the page scripts.
        an = an & "<select id='metfig' style='visibility:hidden'></select>"
        an = an & "<select id='metactdo' style='visibility:hidden'></select>"
        an = an & "<select id='metfigdo' style='visibility:hidden'></select>"
        an = an & "<span id='bal' style='position:absolute;left:10;top:280'><TABLE CELLSPACING=0 STYLE='border:2 solid GreenYellow;font-size:18;background-color:CornSilk;padding:2;width:200'>"
        an = an & "<TR ALIGN=CENTER STYLE='background-color:GreenYellow;font-size:24'><TD colspan=2><U>Energy Balance</u></td></tr>"
        ' The button writes "balance" into the hidden whendobal span. That span change is the
        ' button's only effect in this markup.
        an = an & "<tr><td colspan=2 align=center><INPUT TYPE='button' value='Calculate Balance' style='width:140;text-align:center' onclick=""document.getElementById('whendobal').innerHTML='balance'""></td></tr>"
        an = an & "<tr><td colspan=2><hr></td></tr>"
        an = an & "<tr><td></td><td>kcal</td></tr>"
        an = an & "<tr><td>Intake</td><td id='enin'></td></tr>"
        an = an & "<tr><td>Output</td><td id='enout'></td></tr>"
        an = an & "<tr><td colspan=2><hr></td></tr>"
        an = an & "<tr><td id='lorg'></td><td id='wtloss'></td></tr>"
        an = an & "<tr><td colspan=2><hr></td></tr>"
        an = an & "<tr><td>Predicted</td><td id='pred'></td></tr>"
        an = an & "<tr><td colspan=2><hr></td></tr>"
        an = an & "<tr><td>Body Mass Index</td><td id='bmi'></td></tr>"
        an = an & "<tr><td colspan=2 align=center>Compare to these:</td></tr>"
        ' The BMI bands are fixed reference text and are not computed from any value.
        an = an & "<tr style='background-color:red'><td>Obese:</td><td>>30</td></tr>"
        an = an & "<tr style='background-color:pink'><td>Overweight:</td><td>26-30</td></tr>"
        an = an & "<tr style='background-color:green'><td>Desirable:</td><td>20-25</td></tr>"
        an = an & "<tr style='background-color:pink'><td>Underweight:</td><td><20</td></tr>"
        an = an & "<tr style='background-color:red'><td>Malnourished:</td><td><18</td></tr>"
        an = an & "</table></span>"
        an = an & "<span id='whendobal' style='visibility:hidden'></span>"
        an = an & "<span style='position:absolute;left:300;top:300;width:420;font-size:24'>"
        an = an & "Please choose a type of day or set your own typical day. In order to do that, set the day as sleeping and then find an activity, click on it and then click on each relevant time period in the list on the right."
        an = an & " Whatever activities are selected for your typical day will be remembered when you come back to the program again."
        an = an & " If you want to keep a day of activites specifically along with the foods, save a file and open it when you need it.</span>"
        WebBrowser2.Navigate(My.Application.Info.DirectoryPath & "\dcolour.htm")
    End Sub
    Private Sub welcome()
        ' Sets an and dowhat "formload" before navigating WebBrowser1, following the same pattern
        ' as the screen warning.
        an = "<h1 align=center>Welcome to Diet by Colours</h1><p align=center>Please use the Learn menu, watch the video and use the Help menu before starting the program.</p>"
        dowhat = "formload"
        WebBrowser1.Navigate(My.Application.Info.DirectoryPath & "\dcolour.htm")
    End Sub
End Class
