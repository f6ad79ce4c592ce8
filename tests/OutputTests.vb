' The Output menu and the day files. drv is group 5 "Male 19-50" (energy 10600 kJ).
' The day's meals: Breakfast Bran flakes, fortified 45 g and Semi-skimmed milk 200 g, Lunch Fish
' fingers, grilled 84 g, Evening Meal Shepherd's pie 250 g.
Imports System.IO
Imports System.Linq
Imports System.Text.RegularExpressions

<Collection("program")>
Public Class OutputTests
    Private ReadOnly P As ProgramFixture
    ''' <summary>
    ''' There are six meal list ids. Each one has a grams list whose id is the same with "2"
    ''' appended, such as br and br2.
    ''' </summary>
    Private Shared ReadOnly Lists As String() = {"br", "as", "lu", "ps", "em", "es"}

    Public Sub New(fixture As ProgramFixture)
        P = fixture
    End Sub

    ''' <summary>In the food window, empties the six meals, then adds (list, food, grams) as the Add button's script does.</summary>
    Private Sub Meals(ParamArray foods As String())
        P.Click(P.Form.mnuFoo)
        P.Run(Sub()
                  For Each id In Lists
                      ProgramFixture.Dom(P.Form.WebBrowser3).GetElementById(id).length = 0
                      ProgramFixture.Dom(P.Form.WebBrowser3).GetElementById(id & "2").length = 0
                  Next
              End Sub)
        For i = 0 To foods.Length - 1 Step 3
            Dim id = foods(i), food = foods(i + 1), grams = foods(i + 2)
            P.Run(Sub()
                      Dim d = ProgramFixture.Dom(P.Form.WebBrowser3)
                      Dim l = d.GetElementById(id), g = d.GetElementById(id & "2")
                      ' Raising length by one appends an empty option, whose index is the new
                      ' length minus one; its text is then set. The grams list grows in step on
                      ' the next line, so each food keeps the same index as its grams.
                      l.length += 1 : l.options(l.length - 1).text = food
                      g.length += 1 : g.options(g.length - 1).text = grams
                      d.GetElementById("mlch").InnerHtml = id
                  End Sub)
            ' Waiting for mlch to read empty again makes each addition be handled before the next
            ' one overwrites mlch with another id.
            ProgramFixture.WaitFor(Function() P.Run(Function() ProgramFixture.Dom(P.Form.WebBrowser3).GetElementById("mlch").InnerHtml = ""))
        Next
    End Sub

    Private Sub DayMeals()
        Meals("br", "Bran flakes, fortified", "45", "br", "Semi-skimmed milk", "200", "lu", "Fish fingers, grilled", "84", "em", "Shepherd's pie", "250")
    End Sub

    Private Function Page(item As MenuItem) As String
        P.Click(item)
        Return P.Run(Function() ProgramFixture.Text(P.Form.WebBrowser1))
    End Function

    ''' <summary>The background colours of the table row that begins with the cell first.</summary>
    Private Shared Function Colours(html As String, first As String) As String()
        ' The lazy .*? stops at the first </tr>, so only the named row is searched. Regex.Escape
        ' keeps any metacharacters in the name literal. If no row starts with that cell, Value is
        ' empty and the result is an empty array.
        Dim row As String = Regex.Match(html, "<tr><td>" & Regex.Escape(first) & "</td>.*?</tr>").Value
        Return Regex.Matches(row, "background-color:(#\w{6})").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToArray()
    End Function

    <Fact> Public Sub EnoughShadesEachFoodAndTicksTotalsThatReachTheReference()
        ' The four foods of DayMeals are added to the food window before the Enough page is
        ' opened, so every colour checked below comes from those foods.
        DayMeals()
        Dim html = Page(P.Form.mnuMic)
        ' Bran DF 13 g/100 g * 0.45 = 5.85: 255 - Int(5.85 * 255 / 18 = 82.9) = 173 = AD; no vitamin A: FF.
        Assert.Equal({"#ADADFF", "#FFFFFF"}, Colours(html, "Bran flakes, fortified").Take(2))
        Assert.Equal("#FF0000", Colours(html, "Fish fingers, grilled")(5)) ' folate not analysed (N)
        ' Totals: DF 5.85 + 0.588 + 2.5 = 8.938: 255 - Int(126.6) = 129 = 81; B12 0.675+0.8+0.84+1.25 = 3.565 >= 1.5.
        Dim totals = Colours(html, "Totals")
        Assert.Equal({"#8181FF", "#0000FF"}, {totals(0), totals(6)})
        Assert.Equal(3, Regex.Matches(html, "#0000FF'><b> &#8730; </b>").Count) ' B12, P 734.8 >= 550, Fe 11.77 >= 8.7
    End Sub

    <Fact> Public Sub TableTotalsTheDayInNutorderOrderWithEnergySharesAndNCounts()
        DayMeals()
        Dim html = Page(P.Form.mnuTab)
        Assert.Contains("<td>Energy</td><td>Energy</td><td>Total fat</td><td>Saturated fat</td><td>Carbohydrate</td>", html)
        ' kJ 1404*.45 + 198*2 + 875*.84 + 440*2.5 = 2862.8; kcal 684.2; fat 24.36 g, 24.36*3700/2862.8 = 31.5 %E.
        Assert.Contains("<td>2863</td><td>684</td><td>24.4<br>(31.5%E)</td>", html)
        Assert.Contains("<td>54.2<br>(30.3%E)</td>", html) ' starch at 16 kJ/g: 54.18*1600/2862.8
        Assert.Contains("<td>16<br><font color=red>2N</font></td>", html) ' carotene: milk 8*2, fish fingers and pie N
        ' alcohol at 29 kJ/g: Red wine 125 g, 12 g of 356.25 kJ = 97.7 %E
        Meals("es", "Red wine", "125")
        ' Meals emptied the other five meals before adding the wine, so this table totals the wine
        ' alone; that is why its 12 g of alcohol makes up nearly all of the energy.
        Assert.Contains("<td>12<br>(97.7%E)</td>", Page(P.Form.mnuTab))
    End Sub

    <Fact> Public Sub DiaryPutsEachMealBetweenItsQuarterHours()
        DayMeals()
        Dim html = Page(P.Form.mnuDiary)
        ' A quarter hour's row is built from option q of today and of metactdo, so a meal's rows
        ' must fall exactly between the rows of two consecutive quarter hours.
        Dim slot = Function(q As Integer) P.Run(Function() Row(ProgramFixture.Dom(P.Form.WebBrowser2).GetElementById("today").options(q).text, ProgramFixture.Dom(P.Form.WebBrowser2).GetElementById("metactdo").options(q).text))
        Assert.Contains(slot(31) & Row("45 g", "Bran flakes, fortified") & Row("200 g", "Semi-skimmed milk") & slot(32), html)
        Assert.Contains(slot(51) & Row("84 g", "Fish fingers, grilled") & slot(52), html)
        Assert.Contains(slot(75) & Row("250 g", "Shepherd's pie") & slot(76), html)
        ' The count is 96 quarter-hour rows, four food rows and one other row. Any row written
        ' twice, or left out, changes the count.
        Assert.Equal(1 + 96 + 4, Regex.Matches(html, "<tr>").Count)
    End Sub

    ''' <summary>
    ''' The markup, including the unquoted width of 200, must match the page character for
    ''' character, because the assertions use Contains.
    ''' </summary>
    Private Shared Function Row(first As String, second As String) As String
        Return "<tr><td style='width:200'>" & first & "</td><td>" & second & "</td></tr>"
    End Function

    <Fact> Public Sub MultipleDayFilesAverageTheBalanceEnoughAndTable()
        ' After the activity and its MET, each meal gives its last index bare and then its food
        ' and grams pairs. Here Breakfast is "1" followed by two pairs, and -1 marks each of the
        ' five empty meals. In b, Lunch and Evening Meal are "0" with one pair each.
        Dim a = DayFile("a.dbc", "Sleeping", "0.9", "1", "Bran flakes, fortified", "45", "Semi-skimmed milk", "200", "-1", "-1", "-1", "-1", "-1")
        Dim b = DayFile("b.dbc", "Office work", "1.5", "-1", "-1", "0", "Fish fingers, grilled", "84", "-1", "0", "Shepherd's pie", "250", "-1")
        ' The menu click first shows a message box, so it is queued with BeginInvoke; a blocking
        ' click would keep the test from ever answering the box.
        P.Form.BeginInvoke(Sub() P.Form.mnuMultiple.PerformClick())
        Assert.StartsWith("When shown the open file dialog, select all", P.Answer("OK"))
        P.Dialog("Open Day File", """" & a & """ """ & b & """") ' the Mono dialog takes several names quoted
        Dim html = ProgramFixture.WaitFor(Function() P.Run(Function() If(ProgramFixture.Text(P.Form.WebBrowser1).Contains("Averages/Day"), ProgramFixture.Text(P.Form.WebBrowser1), Nothing)))
        ' METs (96*0.9 + 96*1.5)/2 = 115.2, *95 kg/4 = 2736 kcal; intake (151.0 + 94.6 + 175.7 + 262.9)/2 = 342.1 kcal;
        ' (2736 - 342.1)*7*4.184/1000*32/453.6 = 4.95 lb; weight 342.1*4/115.2 = 11.88 kg (26 lb), BMI 11.88/1.75^2 = 3.88.
        Assert.Contains("Energy Intake (kcal): 342</td><td style='border:2 solid GreenYellow'>Energy Expenditure: 2736", html)
        Assert.Contains("Predicted loss/week: 4.95 lb</td><td style='border:2 solid GreenYellow'>Predicted weight: 12 kg (26 lb)", html)
        Assert.Contains("background-color:red'>Predicted BMI: 3.88<", html)
        ' Fe (9 + 0.1 + 0.672 + 2)/2 = 5.886: 255 - Int(172.5) = 83 = 53; B12 3.565/2 = 1.78 >= 1.5.
        Assert.Contains("background-color:#5353FF'></td><td style='width:61;text-align:center;color:yellow;background-color:#B0B0FF'>", html)
        Assert.Contains("#0000FF'><b> &#8730; </b></td><td style='width:61;text-align:center;color:yellow;background-color:#E1E1FF'>", html)
        Assert.Contains("<td>1431</td><td>342</td>", html) ' kJ 2862.8/2
        Assert.Contains("<td>27.1<br>(30.3%E)</td>", html) ' starch 54.18/2 at 16 kJ/g
        Assert.Contains("<td>8<br><font color=red>2N</font></td>", html) ' carotene 16/2; N counted over both files
        ' alcohol at 29 kJ/g: Red wine 125 g, 12 g of 356.25 kJ (85 kcal) = 97.7 %E
        Dim c = DayFile("c.dbc", "Sleeping", "0.9", "0", "Red wine", "125", "-1", "-1", "-1", "-1", "-1")
        P.Form.BeginInvoke(Sub() P.Form.mnuMultiple.PerformClick())
        P.Answer("OK")
        P.Dialog("Open Day File", c)
        ' The earlier averages page also contains "Averages/Day", so the wait keys on the new
        ' intake of 85 kcal to be sure the page shown is the one built from c.
        html = ProgramFixture.WaitFor(Function() P.Run(Function() If(ProgramFixture.Text(P.Form.WebBrowser1).Contains("Energy Intake (kcal): 85<"), ProgramFixture.Text(P.Form.WebBrowser1), Nothing)))
        Assert.Contains("<td>12<br>(97.7%E)</td>", html)
    End Sub

    ''' <summary>A day file as Save Day File writes it: 96 quarter hours of one activity, then the six meals
    ''' (the last index, bare, then food and grams pairs), all else in quotes.</summary>
    Private Function DayFile(name As String, activity As String, met As String, ParamArray meals As String()) As String
        ' The lines are 96 activity and MET pairs flattened into 192 quoted lines. In the meal
        ' part, only a value that parses as an integer below 2, such as -1, 0 or 1, is left bare.
        ' Grams such as "45" parse but are 2 or more, so they are quoted like the food names.
        Dim n As Integer, file = Path.Combine(P.Folder, name)
        Dim lines = Enumerable.Repeat({activity, met}, 96).SelectMany(Function(x) x).Select(Function(l) """" & l & """")
        IO.File.WriteAllLines(file, lines.Concat(meals.Select(Function(l) If(Integer.TryParse(l, n) AndAlso n < 2, l, """" & l & """"))))
        Return file
    End Function

    <Fact> Public Sub PrintPreviewsTheShownPageAndRefusesAHiddenOne()
        Page(P.Form.mnuProb)
        P.Form.BeginInvoke(Sub() P.Form.mnuPrint.PerformClick())
        Dim preview = P.Modal("Print preview")
        Assert.StartsWith("Printing Problem", CStr(preview.Invoke(Function() preview.Controls(0).Text)))
        ' While the preview is open the body is white, and after it closes the wait expects
        ' #CCFFFF again.
        Assert.Equal("white", P.Run(Function() ProgramFixture.Dom(P.Form.WebBrowser1).Body.bgColor))
        preview.Invoke(Sub() preview.Close())
        ProgramFixture.WaitFor(Function() P.Run(Function() ProgramFixture.Dom(P.Form.WebBrowser1).Body.bgColor = "#CCFFFF"))
        P.Click(P.Form.mnuAct)
        P.Form.BeginInvoke(Sub() P.Form.mnuPrint.PerformClick())
        ' The Activity page gives a message instead of a preview.
        Assert.Equal("This can not be printed.", P.Answer("OK"))
    End Sub

    <Fact> Public Sub PrintingProblemsShowsItsPageWithThePicture()
        Dim html = Page(P.Form.mnuProb)
        Assert.Contains("<u>Printing Problem</u>", html)
        ' The src uses backslashes, which are turned into slashes so that File.Exists can resolve
        ' the path on a host whose separator is /.
        Assert.True(File.Exists(Regex.Match(html, "src='([^']*printback\.gif)'").Groups(1).Value.Replace("\", "/")))
    End Sub

    Private Sub Save(name As String)
        P.Form.BeginInvoke(Sub() P.Form.savefile.PerformClick())
        P.Dialog("Save Day File", Path.Combine(P.Folder, name))
        P.Run(Function() True) ' the click has finished
    End Sub

    <Fact> Public Sub SaveDayFileWritesTheQuarterHoursThenTheCountedMeals()
        DayMeals()
        Save("saved.txt")
        ' Saving as saved.txt writes saved.dbc and no saved.txt, so the typed extension is
        ' replaced.
        Assert.False(File.Exists(Path.Combine(P.Folder, "saved.txt")))
        Dim lines = File.ReadAllLines(Path.Combine(P.Folder, "saved.dbc"))
        Dim first = P.Run(Function() {ProgramFixture.Dom(P.Form.WebBrowser2).GetElementById("metactdo").options(0).text, ProgramFixture.Dom(P.Form.WebBrowser2).GetElementById("metfigdo").options(0).text})
        ' The first two lines of the file are the first quarter hour's activity and MET, each
        ' quoted.
        Assert.Equal({"""" & first(0) & """", """" & first(1) & """"}, lines.Take(2))
        ' Skipping the 192 quarter-hour lines leaves the six meals, each written as its last index
        ' and then its pairs. Breakfast is 1 with two pairs, Lunch and Evening Meal are 0 with one
        ' pair each, and the empty meals are -1.
        Assert.Equal({"1", """Bran flakes, fortified""", """45""", """Semi-skimmed milk""", """200""", "-1", "0", """Fish fingers, grilled""", """84""",
                      "-1", "0", """Shepherd's pie""", """250""", "-1"}, lines.Skip(192))
    End Sub

    ''' <summary>The quarter hours (text, shade, activity, MET) and the meals (foods with colours, grams).</summary>
    Private Function Day() As String
        ' InnerHtml is used rather than text, so each option's style, and with it its colour, is
        ' part of the snapshot. The three quarter-hour lists of WebBrowser2 come first, then the
        ' twelve meal lists of WebBrowser3, joined with "|".
        Return P.Run(Function() String.Join("|", {"today", "metactdo", "metfigdo"}.Select(Function(id) ProgramFixture.Dom(P.Form.WebBrowser2).GetElementById(id).InnerHtml).Concat(
                     Lists.SelectMany(Function(id) {id, id & "2"}).Select(Function(id) ProgramFixture.Dom(P.Form.WebBrowser3).GetElementById(id).InnerHtml))))
    End Function

    <Fact> Public Sub OpenDayFileGivesBackTheSavedQuarterHoursAndMealsWithTheirColours()
        ' the day's meals and a Banana added with no grams chosen
        Meals("br", "Bran flakes, fortified", "45", "br", "Semi-skimmed milk", "200", "lu", "Fish fingers, grilled", "84", "em", "Shepherd's pie", "250", "es", "Banana", "")
        P.Run(Sub() ' 10:00 Running (MET 10) as the page's putmet does: 255 - Int(10*255/18 = 141.7) = 114 = 72
                  Dim d = ProgramFixture.Dom(P.Form.WebBrowser2)
                  d.GetElementById("today").options(40).text = "10:00|Running"
                  d.GetElementById("today").options(40).style.backgroundColor = "#72FF72"
                  d.GetElementById("metactdo").options(40).text = "Running"
                  d.GetElementById("metfigdo").options(40).text = "10"
              End Sub)
        Dim saved = Day()
        Save("round.dbc")
        ' Meals with no arguments empties every meal. The loop that follows then clears the day,
        ' keeping only six characters of each quarter hour's text; "10:00|Running", for example,
        ' becomes "10:00|".
        Meals()
        P.Run(Sub()
                  For q = 0 To 95
                      Dim d = ProgramFixture.Dom(P.Form.WebBrowser2)
                      d.GetElementById("today").options(q).text = Left(d.GetElementById("today").options(q).text, 6)
                      d.GetElementById("today").options(q).style.backgroundColor = "#FFFFFF"
                      d.GetElementById("metactdo").options(q).text = ""
                      d.GetElementById("metfigdo").options(q).text = ""
                  Next
              End Sub)
        ' a day file cut short: the reading error is shown, and the next day file opens
        File.WriteAllLines(Path.Combine(P.Folder, "cut.dbc"), File.ReadAllLines(Path.Combine(P.Folder, "round.dbc")).Take(100))
        P.Form.BeginInvoke(Sub() P.Form.openfile.PerformClick())
        ' The cut file keeps only 100 of the 192 quarter-hour lines, so reading runs out before
        ' the meals and the test expects the end-of-file message.
        P.Dialog("Open Day File", Path.Combine(P.Folder, "cut.dbc"))
        Assert.Equal("Input past end of file.", P.Answer("OK"))
        P.Form.BeginInvoke(Sub() P.Form.openfile.PerformClick())
        P.Dialog("Open Day File", Path.Combine(P.Folder, "round.dbc"))
        ' Option 95 is the last quarter hour, so a non-empty activity there shows the reload has
        ' reached all 96.
        ProgramFixture.WaitFor(Function() P.Run(Function() ProgramFixture.Dom(P.Form.WebBrowser2).GetElementById("metactdo").options(95).text <> ""))
        ' The day is compared with the snapshot taken before saving, so activities, MET figures,
        ' colours, foods and grams must all come back unchanged.
        Assert.Equal(saved, Day())
    End Sub
End Class
