Option Compare Text

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Compares the day's food intake with activity expenditure. It then writes both totals, the
    ''' weekly change, a weight estimate and a coloured BMI into the page that dowhat selects.
    ''' </summary>
    Private Sub dobalance()
        Dim mealid(6) As String
        ' Holds the prefixes of the six food list IDs, with index 0 unused; each prefix plus "2"
        ' names that list's amount list.
        mealid(1) = "br" : mealid(2) = "as" : mealid(3) = "lu"
        mealid(4) = "ps" : mealid(5) = "em" : mealid(6) = "es"
        For a = 1 To 46
            tot(a) = 0
        Next a
        Dim tottot As Single
        tottot = 0
        ' Sums all 96 entries of metfigdo; Val reads text it cannot parse as zero.
        For a = 0 To 95
            tottot = tottot + Val(WebBrowser2.Document.DomDocument.GetElementById("metfigdo").options(a).text)
        Next a
        For a = 1 To 6
            For c = 0 To WebBrowser3.Document.DomDocument.GetElementById(mealid(a)).options.length - 1
                ' Doubling apostrophes keeps a food name that contains one inside the SQL string
                ' literal, so it still matches.
                cmd.CommandText = "select anum from foods where fname='" & Replace(WebBrowser3.Document.DomDocument.GetElementById(mealid(a)).options(c).text, "'", "''") & "'"
                rs.Close()
                rs = cmd.Execute()
                ' The amount at the same position c in the paired list scales the food's value
                ' after dividing by 100, so an amount of 150 adds 1.5 times the value.
                tot(24) = tot(24) + nutan(rs.Fields("anum").Value, 24).nutr * Val(WebBrowser3.Document.DomDocument.GetElementById(mealid(a) & "2").options(c).text) / 100
            Next c
        Next a
        Dim predwt As Single
        ' Uses the raw activity sum before it is rescaled below. With a sum of 144 and an intake
        ' of 2000, this gives 55.56, shown as 56 kg and 122 lb. It equals the stored weight
        ' exactly when intake matches expenditure.
        predwt = tot(24) * 4 / tottot
        cmd.CommandText = "select wt from person"
        rs.Close()
        rs = cmd.Execute()
        Dim wt As Single
        wt = rs.Fields("wt").Value
        ' Scales the sum by the stored weight, so a sum of 144 and a weight of 70 give 2520.
        tottot = tottot * wt / 4
        If dowhat = "foods" Then
            WebBrowser3.Document.DomDocument.GetElementById("enin").InnerHtml = Math.Round(tot(24), 0)
            WebBrowser3.Document.DomDocument.GetElementById("enout").InnerHtml = Math.Round(tottot, 0)
        Else
            WebBrowser2.Document.DomDocument.GetElementById("enin").InnerHtml = Math.Round(tot(24), 0)
            WebBrowser2.Document.DomDocument.GetElementById("enout").InnerHtml = Math.Round(tottot, 0)
        End If
        ' With 2520 out and 2000 in, 520 is left. Times 7, times 4.184/1000, times 32, then
        ' divided by 453.6 gives about 1.07, shown as "1.07 lb" loss per week.
        If tottot > tot(24) Then
            wt = tottot - tot(24)
            wt = wt * 7 * 4.184 / 1000
            wt = wt * 32
            wt = wt / 453.6
            If dowhat = "foods" Then
                WebBrowser3.Document.DomDocument.GetElementById("lorg").InnerHtml = "Loss/week"
                WebBrowser3.Document.DomDocument.GetElementById("wtloss").InnerHtml = Math.Round(wt, 2) & " lb"
            Else
                WebBrowser2.Document.DomDocument.GetElementById("lorg").InnerHtml = "Loss/week"
                WebBrowser2.Document.DomDocument.GetElementById("wtloss").InnerHtml = Math.Round(wt, 2) & " lb"
            End If
        ElseIf tot(24) = tottot Then
            If dowhat = "foods" Then
                WebBrowser3.Document.DomDocument.GetElementById("lorg").InnerHtml = "Maintain"
                WebBrowser3.Document.DomDocument.GetElementById("wtloss").InnerHtml = ""
            Else
                WebBrowser2.Document.DomDocument.GetElementById("lorg").InnerHtml = "Maintain"
                WebBrowser2.Document.DomDocument.GetElementById("wtloss").InnerHtml = ""
            End If
        Else
            ' Mirrors the loss branch with the difference reversed, so the figure shown is never
            ' negative.
            wt = tot(24) - tottot
            wt = wt * 7 * 4.184 / 1000
            wt = wt * 32
            wt = wt / 453.6
            If dowhat = "foods" Then
                WebBrowser3.Document.DomDocument.GetElementById("lorg").InnerHtml = "Gain/week"
                WebBrowser3.Document.DomDocument.GetElementById("wtloss").InnerHtml = Math.Round(wt, 2) & " lb"
            Else
                WebBrowser2.Document.DomDocument.GetElementById("lorg").InnerHtml = "Gain/week"
                WebBrowser2.Document.DomDocument.GetElementById("wtloss").InnerHtml = Math.Round(wt, 2) & " lb"
            End If
        End If
        If dowhat = "foods" Then
            WebBrowser3.Document.DomDocument.GetElementById("pred").InnerHtml = Math.Round(predwt, 0) & " kg" & "<br>" & "(" & Math.Round(predwt / 0.4536, 0) & " lb)"
        Else
            WebBrowser2.Document.DomDocument.GetElementById("pred").InnerHtml = Math.Round(predwt, 0) & " kg" & "<br>" & "(" & Math.Round(predwt / 0.4536, 0) & " lb)"
        End If
        Dim ht As Single
        cmd.CommandText = "select ht from person"
        rs.Close()
        rs = cmd.Execute()
        ht = rs.Fields("ht").Value
        If dowhat = "foods" Then
            ' Divides the weight estimate, not the stored weight, by the square of the stored
            ' height.
            WebBrowser3.Document.DomDocument.GetElementById("bmi").InnerHtml = Math.Round(predwt / ht ^ 2, 2)
        Else
            WebBrowser2.Document.DomDocument.GetElementById("bmi").InnerHtml = Math.Round(predwt / ht ^ 2, 2)
        End If
        Dim bmi As Double
        ' Rounds the same way as the displayed value, so the colour band matches the number shown.
        bmi = Math.Round(predwt / ht ^ 2, 2)
        ' Under 18 is red, under 20 pink, under 25.01 green, up to 29.99 pink and above 29.99 red.
        If bmi < 18 Then
            If dowhat = "foods" Then
                WebBrowser3.Document.DomDocument.GetElementById("bmi").Style.backgroundColor = "red"
            Else
                WebBrowser2.Document.DomDocument.GetElementById("bmi").Style.backgroundColor = "red"
            End If
        ElseIf bmi < 20 Then
            If dowhat = "foods" Then
                WebBrowser3.Document.DomDocument.GetElementById("bmi").Style.backgroundColor = "pink"
            Else
                WebBrowser2.Document.DomDocument.GetElementById("bmi").Style.backgroundColor = "pink"
            End If
        ElseIf bmi < 25.01 Then
            If dowhat = "foods" Then
                WebBrowser3.Document.DomDocument.GetElementById("bmi").Style.backgroundColor = "green"
            Else
                WebBrowser2.Document.DomDocument.GetElementById("bmi").Style.backgroundColor = "green"
            End If
        ElseIf bmi <= 29.99 Then
            If dowhat = "foods" Then
                WebBrowser3.Document.DomDocument.GetElementById("bmi").Style.backgroundColor = "pink"
            Else
                WebBrowser2.Document.DomDocument.GetElementById("bmi").Style.backgroundColor = "pink"
            End If
        ElseIf bmi > 29.99 Then
            If dowhat = "foods" Then
                WebBrowser3.Document.DomDocument.GetElementById("bmi").Style.backgroundColor = "red"
            Else
                WebBrowser2.Document.DomDocument.GetElementById("bmi").Style.backgroundColor = "red"
            End If
        End If
    End Sub

End Class
