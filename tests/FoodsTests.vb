' The food window (mnuFoo, Find Foods, Timer1_Tick "foods"), opencolor, Compare Foods.
Imports System.Net
Imports System.Text.RegularExpressions

<Collection("program")>
Public Class FoodsTests
    Private ReadOnly P As ProgramFixture

    Public Sub New(fixture As ProgramFixture)
        P = fixture
    End Sub

    ''' <summary>Foods menu; no list, no chosen food, no portion shown. Gives the food window.</summary>
    Private Function Foods() As Object
        Dim page = P.Run(Function() ProgramFixture.Dom(P.Form.WebBrowser3))
        P.Run(Sub()
                  ' in one step with the click, so that no tick comes between
                  P.Form.mnuFoo.PerformClick()
                  page.GetElementById("sp").InnerHtml = ""
                  page.GetElementById("chg").InnerHtml = ""
                  page.GetElementById("portion").InnerHtml = ""
              End Sub)
        Return page
    End Function

    ''' <summary>A select's options, "text colour|" each, once it has any.</summary>
    Private Function Options(page As Object, id As String) As String
        Return ProgramFixture.WaitFor(Function() P.Run(Function()
                                                           Dim s = page.GetElementById(id), r As String = ""
                                                           For i = 0 To s.length - 1
                                                               r &= s.options(i).text & " " & s.options(i).style.backgroundColor & "|"
                                                           Next
                                                           Return If(r = "", Nothing, r)
                                                       End Function))
    End Function

    ''' <summary>The page script of the put list: the chosen food's name into chg; waits for its portion.</summary>
    Private Function Choose(page As Object, food As String) As String
        P.Run(Sub() page.GetElementById("chg").InnerHtml = food)
        Return ProgramFixture.WaitFor(Function() P.Run(Function() If(page.GetElementById("portion").InnerHtml = "", Nothing, page.GetElementById("portion").InnerHtml)))
    End Function

    <Fact>
    Public Sub SearchListsFoodsHoldingTheLettersLowestEnergyFirstInReds()
        Dim page = Foods()
        P.Run(Sub() page.GetElementById("srch").value = "br")
        ' #FFxxxx, xx = 255 - Int(kj * 255 / 3700): broccoli 118 -> 247 = F7; bran flakes 1404 -> 159 = 9F
        Assert.Equal("Boiled broccoli #FFF7F7|Tuna canned in brine #FFE2E2|Wholemeal bread #FFBEBE|White bread #FFBDBD|" &
                     "White bread roll #FFB3B3|Bran flakes, fortified #FF9F9F|", Options(page, "put"))
    End Sub

    <Fact>
    Public Sub BriefCategoryListsItsFoods()
        Dim page = Foods()
        ' the checkbox's script: checks it and writes its value into span food
        P.Run(Sub()
                  page.getElementsByName("chk")(3).checked = True
                  page.GetElementById("food").InnerHtml = "Fish"
              End Sub)
        ' cod 390 * 255 / 3700 = 26.9 -> 229 = E5; mackerel 986 -> 67.95 -> 188 = BC
        Assert.Equal("Steamed cod #FFE5E5|Boiled prawns #FFE3E3|Tuna canned in brine #FFE2E2|Fish fingers, grilled #FFC3C3|" &
                     "Grilled mackerel #FFBCBC|", Options(page, "put"))
    End Sub

    <Fact>
    Public Sub FindFoodsEntryListsItsGroupAndUnchecksTheCategories()
        Dim page = Foods()
        P.Run(Sub() page.getElementsByName("chk")(5).checked = True)
        P.Click(P.Form.Fi50)
        ' "Fruit, general" shaded against drv(1) = 10600: orange 172 * 255 / 10600 = 4.1 -> 251 = FB; apricots 829 -> 19.9 -> 236 = EC
        Assert.Equal("Orange #FFFBFB|Apple, raw #FFFAFA|Banana #FFF6F6|Dried apricots #FFECEC|", Options(page, "put"))
        Assert.False(P.Run(Function() page.getElementsByName("chk")(5).checked))
    End Sub

    <Fact>
    Public Sub ChosenFoodShowsItsPortionsGramsAndAbbreviations()
        Dim page = Foods()
        Dim portion = Choose(page, "Boiled white rice")
        Assert.Contains(">1 tbsp (25g); 1 med portion (180g); 1 lge portion (250g)<br>N.B. Abbreviations:" & vbCrLf &
                        "tbsp = tablespoon; med = medium; lge = large; ", portion)
        Assert.Equal("Choose grams |25 |180 |250 |", Options(page, "prch"))
        Assert.Equal("visible", P.Run(Function() page.GetElementById("prch").style.visibility))
        Assert.Equal("", P.Run(Function() page.GetElementById("gr").value))
    End Sub

    <Fact>
    Public Sub FoodWithNoPortionTextShowsAnEmptyPortionAndNoSentence()
        Dim page = Foods()
        ' portion is NULL: table + DBNull gives the table, so no Catch and no "Unfortunately..." sentence
        Dim portion = Choose(page, "Boiled prawns")
        Assert.Contains("width:600""><tr><td><br>N.B. Abbreviations:" & vbCrLf & "</td>", portion)
        Assert.DoesNotContain("Unfortunately", portion)
        Assert.Equal("hidden", P.Run(Function() page.GetElementById("prch").style.visibility))
    End Sub

    <Fact>
    Public Sub NameWithNoFoodRowShowsTheNoPortionSentence()
        Dim page = Foods()
        Dim portion = Choose(page, "Fried unicorn")
        Assert.Contains("><tr><td>Unfortunately there is no portion information available for this food.<br></td>", portion)
        Assert.Equal("hidden", P.Run(Function() page.GetElementById("prch").style.visibility))
    End Sub

    <Fact>
    Public Sub AddedFoodIsColouredByItsEnergyAndRecolouredWhenItsGramsChange()
        Dim page = Foods()
        P.Run(Sub()
                  page.GetElementById("br").length = 0
                  page.GetElementById("br2").length = 0
              End Sub)
        Choose(page, "Shepherd's pie")
        P.Run(Sub()
                  ' gram list script, then Add for Breakfast: chg's food to br, gr's grams to br2, "br" into mlch
                  page.GetElementById("prch").selectedIndex = 2
                  page.GetElementById("gr").value = page.GetElementById("prch").options(2).text
                  page.GetElementById("br").length = 1
                  page.GetElementById("br").options(0).text = page.GetElementById("chg").InnerHtml
                  page.GetElementById("br2").length = 1
                  page.GetElementById("br2").options(0).text = page.GetElementById("gr").value
                  page.GetElementById("mlch").InnerHtml = "br"
              End Sub)
        ' 440 kJ * 350 g * 255 / 4 / (10600 * 100) = 9.26 -> 255 - 9 = 246 = F6
        Assert.Equal("Shepherd's pie #FFF6F6|", ProgramFixture.WaitFor(Function() If(Options(page, "br").Contains("#"), Options(page, "br"), Nothing)))
        P.Run(Sub()
                  ' Change: the selected option's grams in br2, "br2" into mlch
                  page.GetElementById("br").selectedIndex = 0
                  page.GetElementById("br2").options(0).text = "700"
                  page.GetElementById("mlch").InnerHtml = "br2"
              End Sub)
        ' 440 * 700 * 255 / 4 / 1060000 = 18.5 -> 237 = ED
        Assert.Equal("Shepherd's pie #FFEDED|", ProgramFixture.WaitFor(Function() If(Options(page, "br").Contains("ED"), Options(page, "br"), Nothing)))
        Assert.Equal(-1, P.Run(Function() page.GetElementById("br").selectedIndex))
    End Sub

    ''' <summary>Compare Foods: both searches typed, the options chosen; gives the sentence in comp.</summary>
    Private Function Compare(page As Object, word1 As String, word2 As String, pick1 As Integer, pick2 As Integer) As String
        P.Run(Sub() page.GetElementById("srch1").value = word1)
        Options(page, "put1")
        P.Run(Sub() page.GetElementById("srch2").value = word2)
        Options(page, "put2")
        P.Run(Sub()
                  page.GetElementById("put1").selectedIndex = pick1
                  page.GetElementById("put2").selectedIndex = pick2
              End Sub)
        Return ProgramFixture.WaitFor(Function() P.Run(Function() If(page.GetElementById("comp").InnerHtml = "", Nothing, page.GetElementById("comp").InnerHtml)))
    End Function

    <Fact>
    Public Sub CompareFoodsGivesTheLowerOnesShareAndUseFoodShowsIt()
        P.Click(P.Form.mnuSearch)
        Dim page = P.Run(Function() ProgramFixture.Dom(P.Form.WebBrowser1))
        ' put1 for "milk": Tea with milk, Skimmed milk, Semi-skimmed milk, ...; nutrient 1: 198 of 1685 kJ = 11.75 -> 12%
        Dim comp = Compare(page, "milk", "cheddar", 2, 0)
        Assert.StartsWith("""Semi-skimmed milk"" has 12% of the amount of energy as ""Cheddar cheese"". If you want to use ""Semi-skimmed milk"" click this button: <input", comp)
        Assert.Equal(-1, P.Run(Function() page.GetElementById("put1").selectedIndex))
        ' 198 * 255 / 3700 = 13.6 -> 242 = F2
        Assert.Equal("Semi-skimmed milk #FFF2F2|", UseFood(page, comp))
        ' a name with an apostrophe: 440 * 255 / 3700 = 30.3 -> 225 = E1
        P.Click(P.Form.mnuSearch)
        page = P.Run(Function() ProgramFixture.Dom(P.Form.WebBrowser1))
        Assert.Equal("Shepherd's pie #FFE1E1|", UseFood(page, Compare(page, "pie", "cheddar", 0, 0)))
    End Sub

    ''' <summary>The Use Food button's script: the name that its onclick, as the page reads it, assigns
    ''' to use. Waits for the food window and gives its food list.</summary>
    Private Function UseFood(page As Object, comp As String) As String
        Dim onclick = WebUtility.HtmlDecode(Regex.Match(comp, "onclick='([^']*)'").Groups(1).Value)
        P.Run(Sub() page.GetElementById("use").value = Regex.Match(onclick, "value=""(.*)""$").Groups(1).Value)
        ProgramFixture.WaitFor(Function() P.Run(Function() P.Form.WebBrowser3.Visible AndAlso Not P.Form.WebBrowser1.Visible AndAlso P.Form.mnuFifoods.Visible))
        Return Options(P.Run(Function() ProgramFixture.Dom(P.Form.WebBrowser3)), "put")
    End Function

    <Fact>
    Public Sub CompareFoodsOfEqualEnergySaysSo()
        P.Click(P.Form.mnuSearch)
        Dim page = P.Run(Function() ProgramFixture.Dom(P.Form.WebBrowser1))
        Assert.Equal("These two foods have the same amount of energy.", Compare(page, "butter", "butter", 0, 0))
    End Sub
End Class
