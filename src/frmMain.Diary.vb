Option Compare Text

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the whole diary as one HTML string in an, then shows it through WebBrowser1. Seven
    ''' runs of time-slot rows read from WebBrowser2 alternate with six meal lists read from
    ''' WebBrowser3. The variables an, a and dowhat are not declared here, so their values live on
    ''' after the method returns.
    ''' </summary>
    Private Sub mnuDiary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDiary.Click
        ' Indices 1 to 6 hold the ids of the six meal lists, in the order they are placed in the
        ' day, and index 0 is never used. Each id with "2" appended names the list holding the
        ' gram amounts for that meal.
        Dim mealid(6) As String
        mealid(1) = "br" : mealid(2) = "as" : mealid(3) = "lu" : mealid(4) = "ps" : mealid(5) = "em" : mealid(6) = "es"
        ' Plain assignment rather than +=, so each click starts a new table instead of adding to
        ' the last one.
        an = "<table><tr><td colspan=2 style='text-align:center;font-size:20'><b>Diary Assuming Standard Meal Times</b></td></tr>"
        ' The same index a reads both "today" and "metactdo", so the two lists must match option
        ' for option. Across all blocks they need at least 96 options (0 to 95). This first block
        ' covers 0 to 31, which is 32 rows before the first meal.
        a = 0 : Do : an += "<tr><td style='width:200'>" & WebBrowser2.Document.DomDocument.GetElementById("today").options(a).text & "</td><td>" & WebBrowser2.Document.DomDocument.GetElementById("metactdo").options(a).text & "</td></tr>" : a += 1 : Loop While a <= 31
        a = 1
        ' For a list with no options the upper bound is -1, so the loop adds no rows and the meal
        ' leaves nothing in the table.
        For c = 0 To WebBrowser3.Document.DomDocument.GetElementById(mealid(a)).options.length - 1
            ' Amount and food are read at the same index c. The amount list must therefore have at
            ' least as many options as the food list, and in the same order.
            an += "<tr><td style='width:200'>" & WebBrowser3.Document.DomDocument.GetElementById(mealid(a) + "2").options(c).text & " g</td><td>" & WebBrowser3.Document.DomDocument.GetElementById(mealid(a)).options(c).text & "</td></tr>"
        Next
        ' Slots 32 to 43 (12 rows) fall between the first and second meals.
        a = 32 : Do : an += "<tr><td style='width:200'>" & WebBrowser2.Document.DomDocument.GetElementById("today").options(a).text & "</td><td>" & WebBrowser2.Document.DomDocument.GetElementById("metactdo").options(a).text & "</td></tr>" : a += 1 : Loop While a <= 43
        a = 2
        For c = 0 To WebBrowser3.Document.DomDocument.GetElementById(mealid(a)).options.length - 1
            an += "<tr><td style='width:200'>" & WebBrowser3.Document.DomDocument.GetElementById(mealid(a) + "2").options(c).text & " g</td><td>" & WebBrowser3.Document.DomDocument.GetElementById(mealid(a)).options(c).text & "</td></tr>"
        Next
        ' Slots 44 to 51 (8 rows) fall between the second and third meals.
        a = 44 : Do : an += "<tr><td style='width:200'>" & WebBrowser2.Document.DomDocument.GetElementById("today").options(a).text & "</td><td>" & WebBrowser2.Document.DomDocument.GetElementById("metactdo").options(a).text & "</td></tr>" : a += 1 : Loop While a <= 51
        a = 3
        For c = 0 To WebBrowser3.Document.DomDocument.GetElementById(mealid(a)).options.length - 1
            an += "<tr><td style='width:200'>" & WebBrowser3.Document.DomDocument.GetElementById(mealid(a) + "2").options(c).text & " g</td><td>" & WebBrowser3.Document.DomDocument.GetElementById(mealid(a)).options(c).text & "</td></tr>"
        Next
        ' Slots 52 to 63 (12 rows) come next, before the fourth meal.
        a = 52 : Do : an += "<tr><td style='width:200'>" & WebBrowser2.Document.DomDocument.GetElementById("today").options(a).text & "</td><td>" & WebBrowser2.Document.DomDocument.GetElementById("metactdo").options(a).text & "</td></tr>" : a += 1 : Loop While a <= 63
        a = 4
        For c = 0 To WebBrowser3.Document.DomDocument.GetElementById(mealid(a)).options.length - 1
            an += "<tr><td style='width:200'>" & WebBrowser3.Document.DomDocument.GetElementById(mealid(a) + "2").options(c).text & " g</td><td>" & WebBrowser3.Document.DomDocument.GetElementById(mealid(a)).options(c).text & "</td></tr>"
        Next
        ' Slots 64 to 75 (12 rows) come before the fifth meal.
        a = 64 : Do : an += "<tr><td style='width:200'>" & WebBrowser2.Document.DomDocument.GetElementById("today").options(a).text & "</td><td>" & WebBrowser2.Document.DomDocument.GetElementById("metactdo").options(a).text & "</td></tr>" : a += 1 : Loop While a <= 75
        a = 5
        For c = 0 To WebBrowser3.Document.DomDocument.GetElementById(mealid(a)).options.length - 1
            an += "<tr><td style='width:200'>" & WebBrowser3.Document.DomDocument.GetElementById(mealid(a) + "2").options(c).text & " g</td><td>" & WebBrowser3.Document.DomDocument.GetElementById(mealid(a)).options(c).text & "</td></tr>"
        Next
        ' Slots 76 to 87 (12 rows) come before the last meal.
        a = 76 : Do : an += "<tr><td style='width:200'>" & WebBrowser2.Document.DomDocument.GetElementById("today").options(a).text & "</td><td>" & WebBrowser2.Document.DomDocument.GetElementById("metactdo").options(a).text & "</td></tr>" : a += 1 : Loop While a <= 87
        a = 6
        For c = 0 To WebBrowser3.Document.DomDocument.GetElementById(mealid(a)).options.length - 1
            an += "<tr><td style='width:200'>" & WebBrowser3.Document.DomDocument.GetElementById(mealid(a) + "2").options(c).text & " g</td><td>" & WebBrowser3.Document.DomDocument.GetElementById(mealid(a)).options(c).text & "</td></tr>"
        Next
        ' The final 8 slots (88 to 95) close the day after the last meal.
        a = 88 : Do : an += "<tr><td style='width:200'>" & WebBrowser2.Document.DomDocument.GetElementById("today").options(a).text & "</td><td>" & WebBrowser2.Document.DomDocument.GetElementById("metactdo").options(a).text & "</td></tr>" : a += 1 : Loop While a <= 95
        ' Both an and dowhat are set before Navigate is called, so they already hold the new
        ' values when dcolour.htm from the application folder starts loading.
        an += "</table>" : dowhat = "table" : WebBrowser1.Navigate(My.Application.Info.DirectoryPath + "\dcolour.htm")
    End Sub
End Class
