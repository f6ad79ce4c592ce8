' Personal, Activity and the energy balance. The fixture's file holds the
' person agesex 5 "Male 19-50", age 52, 95 kg, 1.75 m, and the day of metdiet type 2 with Running at
' 40-43 and Swimming slowly at 78-81: METs 131.8 + 4 * (10 - 1.5) + 4 * (6 - 1) = 185.8.
Imports System.Linq
Imports System.Threading

<Collection("program")>
Public Class PersonalActivityTests
    Private ReadOnly P As ProgramFixture
    Private Const Fixture As String = "5|52|Male|95.0|1.75"

    Public Sub New(fixture As ProgramFixture)
        P = fixture
    End Sub

    <Fact>
    Public Sub PersonalShowsTheStoredPersonAndLeavingSavesIt()
        Dim page As Object = Personal()
        Try
            ' BMI 95 / 1.75 ^ 2 = 31.02, shown as 31
            Assert.Equal("14|Child 1-3|Female pregnant|4|Male 19-50|52|Male|95|1.75|31", P.Run(Function() String.Join("|",
                page.GetElementById("agesex").options.length, page.GetElementById("agesex").options(0).text,
                page.GetElementById("agesex").options(13).text, page.GetElementById("agesex").selectedIndex,
                page.GetElementById("actualagesex").InnerHtml, page.GetElementById("age").value, page.GetElementById("sex").InnerHtml,
                page.GetElementById("wt").value, page.GetElementById("ht").value, page.GetElementById("bmi").InnerHtml)))
            P.Run(Sub() page.GetElementById("age").value = "53")
            P.Click(P.Form.mnuAct)
            Assert.Equal("5|53|Male|95.0|1.75", Stored())
            Assert.True(P.Run(Function() P.Form.WebBrowser2.Visible))
        Finally
            Restore()
        End Try
    End Sub

    <Fact>
    Public Sub GroupAndImperialMeasuresChosenOnThePageAreSavedAndShownAgain()
        Try
            ' doagesex: Female 19-50 (n 10); kg(): (12 st * 14 + 8 lb) * 0.4536 = 79.83, shown 79.8;
            ' m(): (5 ft * 12 + 9 in) * 0.0254 = 1.7526, shown 1.75
            Fill(Personal(), 9, "52", "79.8", "1.75")
            P.Click(P.Form.mnuFoo)
            Assert.Equal("10|52|Female|79.8|1.75", Stored())
            ' BMI 79.8 / 1.75 ^ 2 = 26.06, shown as 26
            Dim page As Object = Personal()
            Assert.Equal("9|Female 19-50|Female|79.8|26", P.Run(Function() String.Join("|",
                page.GetElementById("agesex").selectedIndex, page.GetElementById("actualagesex").InnerHtml,
                page.GetElementById("sex").InnerHtml, page.GetElementById("wt").value, page.GetElementById("bmi").InnerHtml)))
        Finally
            Restore()
        End Try
    End Sub

    <Fact>
    Public Sub LeavingPersonalWithoutAWeightOrWithAWrongOneSaysSoAndKeepsTheStoredWeight()
        Dim page As Object = Personal()
        P.Run(Sub() page.GetElementById("wt").value = "")
        P.Form.BeginInvoke(Sub() P.Form.mnuTab.PerformClick())
        Assert.Equal("There was some data missing so please check this again.", P.Answer("OK"))
        Assert.Equal(Fixture, Stored())
        ' the file's wt field takes no text: the user is told
        page = Personal()
        P.Run(Sub() page.GetElementById("wt").value = "70kg")
        P.Form.BeginInvoke(Sub() P.Form.mnuTab.PerformClick())
        Assert.Equal("Conversion from string ""70kg"" to type 'Single' is not valid.", P.Answer("OK"))
        Assert.Equal(Fixture, Stored())
    End Sub

    <Fact>
    Public Sub FindActivityListsMatchesHighestMetFirstShadedByMet()
        Dim act As Object = Activity()
        ' shade 255 - Int(MET * 255 / 18): 6 -> 170 = AA, 4 -> 199 = C7, 2.5 -> 220 = DC
        Find(act, "walk")
        Assert.Equal({"Walking uphill|6|#AAFFAA", "Walking briskly|4|#C7FFC7", "Walking slowly|2.5|#DCFFDC"}, Found(act))
        ' 10 -> 114 = 72, 1.5 -> 234 = EA, 1 -> 241 = F1, 0.9 -> 243 = F3
        Find(act, "Short List")
        Dim shortList As String() = {"Running|10|#72FF72", "Cycling|6|#AAFFAA", "Walking briskly|4|#C7FFC7",
            "Walking slowly|2.5|#DCFFDC", "Office work|1.5|#EAFFEA", "Sitting quietly|1|#F1FFF1", "Sleeping|0.9|#F3FFF3"}
        Assert.Equal(shortList, Found(act))
        ' one letter searches nothing ("w" would put Swimming fast first)
        P.Run(Sub() act.GetElementById("findmet").value = "w")
        Thread.Sleep(600)
        Assert.Equal(shortList, Found(act))
    End Sub

    <Fact>
    Public Sub PresetDaysFillTheQuarterHoursFromTheirTypes()
        Dim act As Object = Activity()
        Try
            Preset(act, "Sleep all day")
            Assert.All(Enumerable.Range(0, 96), Sub(i) Assert.EndsWith("|Sleeping|#F3FFF3|Sleeping|0.9", Today(act, i)))
            ' 8 -> 255 - 113 = 8E, 7 -> 255 - 99 = 9C
            Preset(act, "More active life")
            Assert.Equal("06:30|Running|#72FF72|Running|10", Today(act, 26))
            Assert.Equal("15:00|Climbing stairs|#8EFF8E|Climbing stairs|8", Today(act, 60))
            Assert.Equal("19:30|Playing tennis|#9CFF9C|Playing tennis|7", Today(act, 78))
            Preset(act, "Office job")
            Assert.Equal("10:00|Office work|#EAFFEA|Office work|1.5", Today(act, 40))
            Assert.Equal("19:30|Watching televis|#F1FFF1|Watching television|1", Today(act, 78))
        Finally
            FixtureDay(act)
        End Try
    End Sub

    <Fact>
    Public Sub FoundActivitiesPutIntoQuarterHoursMakeTheDayTheBalanceReads()
        Dim act As Object = Activity()
        Breakfast("", "")
        ' Office job, then Swimming slowly into 78-81 and Running into 40-43: the fixture's day
        FixtureDay(act)
        Assert.Equal("6", P.Run(Function() act.GetElementById("mets").InnerHtml))
        Assert.Equal("10:45|Running|#72FF72|Running|10", Today(act, 43))
        Assert.Equal("20:15|Swimming slowly|#AAFFAA|Swimming slowly|6", Today(act, 81))
        ' output 185.8 METs * 95 kg / 4 = 4412.75
        Assert.StartsWith("0|4413|Loss/week|", Balance(P.Form.WebBrowser2))
    End Sub

    <Fact>
    Public Sub BalanceOnTheActivityPageAndInTheFoodWindow()
        Try
            Breakfast("Sunflower oil", "600")
            Activity()
            ' intake 600 g * 883.37 kcal / 100 g = 5300.19; output 185.8 * 95 / 4 = 4412.75;
            ' gain 887.44 * 7 * 4.184 / 1000 * 32 / 453.6 = 1.83 lb; predicted 5300.19 * 4 / 185.8 =
            ' 114.1 kg (/ 0.4536 = 252 lb); BMI 114.1 / 1.75 ^ 2 = 37.26: red
            Assert.Equal("5300|4413|Gain/week|1.83 lb|114 kg<br>(252 lb)|37.26|red", Balance(P.Form.WebBrowser2))
            Breakfast("Sunflower oil", "340")
            P.Click(P.Form.mnuFoo)
            ' 340 g: 3003.44 kcal; loss 1409.31 * 7 * 4.184 / 1000 * 32 / 453.6 = 2.91 lb;
            ' 3003.44 * 4 / 185.8 = 64.66 kg (143 lb); BMI 21.11: green
            Assert.Equal("3003|4413|Loss/week|2.91 lb|65 kg<br>(143 lb)|21.11|green", Balance(P.Form.WebBrowser3))
        Finally
            Breakfast("", "")
        End Try
    End Sub

    <Fact>
    Public Sub BmiOfExactly29_99IsColouredOverweight()
        Try
            Breakfast("Sunflower oil", "340")
            P.Click(P.Form.mnuFoo)
            Assert.EndsWith("|21.11|green", Balance(P.Form.WebBrowser3))
            ' 483 g: 4266.65 kcal, 4266.65 * 4 / 185.8 = 91.85 kg, BMI 91.85 / 3.0625 = 29.99: overweight
            Breakfast("Sunflower oil", "483")
            Assert.EndsWith("|29.99|pink", Balance(P.Form.WebBrowser3))
        Finally
            Breakfast("", "")
        End Try
    End Sub

    Private Function Stored() As String
        Return ProgramFixture.Sql(P.File, "select agesex, age, sex, wt, ht from person")
    End Function

    Private Function Personal() As Object
        P.Click(P.Form.mnuPerson)
        Return P.Run(Function() ProgramFixture.Dom(P.Form.WebBrowser1))
    End Function

    ''' <summary>Chooses a group (and does what doagesex does) and types age, weight and height.</summary>
    Private Sub Fill(page As Object, group As Integer, age As String, wt As String, ht As String)
        P.Run(Sub()
                  page.GetElementById("agesex").selectedIndex = group
                  page.GetElementById("actualagesex").InnerHtml = page.GetElementById("agesex").options(group).text
                  page.GetElementById("sex").InnerHtml = Split(page.GetElementById("agesex").options(group).text)(0)
                  page.GetElementById("age").value = age
                  page.GetElementById("wt").value = wt
                  page.GetElementById("ht").value = ht
              End Sub)
    End Sub

    ''' <summary>Puts the fixture's person back through the page, leaving it for Printing problems.</summary>
    Private Sub Restore()
        Fill(Personal(), 4, "52", "95", "1.75")
        P.Click(P.Form.mnuProb)
        Assert.Equal(Fixture, Stored())
    End Sub

    Private Function Activity() As Object
        P.Click(P.Form.mnuAct)
        Return P.Run(Function() ProgramFixture.Dom(P.Form.WebBrowser2))
    End Function

    ''' <summary>Types into Find activity and waits for the found list.</summary>
    Private Sub Find(act As Object, word As String)
        P.Run(Sub()
                  act.GetElementById("metfound").length = 0
                  act.GetElementById("findmet").value = word
              End Sub)
        ProgramFixture.WaitFor(Function() P.Run(Function() act.GetElementById("metfound").length > 0))
    End Sub

    ''' <summary>Clicks a preset day's button (it writes its name into Find activity) and waits
    ''' until quarter hour 40, blanked first, is filled again. The menu first empties Find activity,
    ''' since the same name written there again is no change.</summary>
    Private Sub Preset(act As Object, day As String)
        P.Click(P.Form.mnuAct)
        P.Run(Sub()
                  act.GetElementById("today").options(40).text = "10:00|"
                  act.GetElementById("findmet").value = day
              End Sub)
        ProgramFixture.WaitFor(Function() P.Run(Function() act.GetElementById("today").options(40).text <> "10:00|"))
    End Sub

    Private Function Found(act As Object) As String()
        Return P.Run(Function() Enumerable.Range(0, CInt(act.GetElementById("metfound").length)).Select(Function(i) CStr(
            act.GetElementById("metfound").options(i).text & "|" & act.GetElementById("metfig").options(i).text & "|" &
            act.GetElementById("metfound").options(i).style.backgroundColor)).ToArray())
    End Function

    Private Function Today(act As Object, i As Integer) As String
        Return P.Run(Function() CStr(act.GetElementById("today").options(i).text & "|" & act.GetElementById("today").options(i).style.backgroundColor &
            "|" & act.GetElementById("metactdo").options(i).text & "|" & act.GetElementById("metfigdo").options(i).text))
    End Function

    ''' <summary>Chooses found activity j (showmet: its MET into span mets), then each quarter hour
    ''' (putmet: the activity's name, shade and MET at that index).</summary>
    Private Sub PutMet(act As Object, j As Integer, ParamArray hours As Integer())
        P.Run(Sub()
                  Dim name As String = act.GetElementById("metfound").options(j).text
                  Dim met As String = act.GetElementById("metfig").options(j).text
                  act.GetElementById("metfound").selectedIndex = j
                  act.GetElementById("mets").InnerHtml = met
                  Dim v As String = Hex(255 - CInt(Math.Floor(Val(met) * 255 / 18))).PadLeft(2, "0"c)
                  For Each i In hours
                      Dim o As Object = act.GetElementById("today").options(i)
                      act.GetElementById("today").selectedIndex = i
                      o.text = Left(o.text, 6) & Left(name, 16)
                      o.style.backgroundColor = "#" & v & "FF" & v
                      act.GetElementById("metactdo").options(i).text = name
                      act.GetElementById("metfigdo").options(i).text = met
                  Next
              End Sub)
    End Sub

    ''' <summary>Sets the fixture's day: Office job, Running at 40-43, Swimming slowly at 78-81.</summary>
    Private Sub FixtureDay(act As Object)
        Preset(act, "Office job")
        Find(act, "run")
        PutMet(act, 0, 40, 41, 42, 43)
        Find(act, "swimming")
        PutMet(act, 1, 78, 79, 80, 81)
    End Sub

    ''' <summary>Empties the six meals, then (the Add button) puts a food with its grams in Breakfast.</summary>
    Private Sub Breakfast(food As String, grams As String)
        P.Run(Sub()
                  Dim w As Object = ProgramFixture.Dom(P.Form.WebBrowser3)
                  For Each id In {"br", "as", "lu", "ps", "em", "es"}
                      w.GetElementById(id).length = 0
                      w.GetElementById(id & "2").length = 0
                  Next
                  If food = "" Then Return
                  w.GetElementById("br").length = 1
                  w.GetElementById("br").options(0).text = food
                  w.GetElementById("br2").length = 1
                  w.GetElementById("br2").options(0).text = grams
              End Sub)
    End Sub

    ''' <summary>Clicks Calculate Balance on the page and gives intake, output, loss or gain,
    ''' predicted weight, BMI and its colour.</summary>
    Private Function Balance(browser As Object) As String
        Dim page As Object = P.Run(Function() ProgramFixture.Dom(browser))
        P.Run(Sub()
                  page.GetElementById("enin").InnerHtml = ""
                  page.GetElementById("whendobal").InnerHtml = "balance"
              End Sub)
        ProgramFixture.WaitFor(Function() P.Run(Function() page.GetElementById("enin").InnerHtml <> ""))
        Return P.Run(Function() String.Join("|", {"enin", "enout", "lorg", "wtloss", "pred", "bmi"}.Select(Function(id) CStr(page.GetElementById(id).InnerHtml))) &
            "|" & page.GetElementById("bmi").style.backgroundColor)
    End Function
End Class
