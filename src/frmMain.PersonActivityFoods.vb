Option Compare Text

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the personal-data page markup in an from the drvs table and the person's record,
    ''' marks the personal view as current, then loads dcolour.htm into WebBrowser1.
    ''' </summary>
    Private Sub mnuPerson_click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPerson.Click
        Dim dagesex As String = ""

        an = "<TABLE CELLSPACING=0 WIDTH=94% ALIGN=CENTER STYLE='border:2 solid GreenYellow;font-size:14;background-color:CornSilk;padding:2;font-family:verdana'><TR ALIGN=CENTER STYLE='background-color:GreenYellow;font-size:20'><TD COLSPAN=9><U>Personal Data</U></TD></TR>"
        an &= ""
        an &= "<TR><TD><form name=f><select name='agesex' size=10 style='height:340;width:150;font-size:16;background-color:CornSilk' onchange='doagesex()'>"
        cmd.CommandText = "select * from drvs"
        ' rs must already be open here, since ADODB raises an error when closing a recordset that
        ' is not open.
        rs.Close()
        rs = cmd.Execute
        a = 0
        ' Runs exactly 14 times (a goes 0 to 13) whatever the row count, so drvs must have at
        ' least 14 rows or reading past the end fails.
        Do
            an &= "<option"
            ' The group whose n equals the stored agesex is preselected and its label kept for the
            ' age-sex display; if no row matches, nothing is selected and dagesex stays empty.
            If rs.Fields("n").Value = rs3.Fields("agesex").Value Then
                dagesex = rs.Fields("field1").Value
                an &= " selected>"
            Else
                an &= ">"
            End If
            an &= rs.Fields("field1").Value & "</option>"
            rs.MoveNext()
            a += 1
        Loop While a <= 13
        an &= "</select></td><td align=center style='font-size:18'>"
        an &= "<p align=left style='font-size:18'>"

        an &= " Select the age and sex group by clicking it in the list on the left-hand side. Then enter your exact age, weight and height; the program can change these from Imperial measures to metric. "
        ' The More button copies the hidden "more" span's HTML into the empty "more2" cell below
        ' the form.
        an &= " The program will not question your data, even if the weight entered is really unlikely, so please check this before moving on. For further information: <input type=button value='More' onclick='document.getElementById(""more2"").innerHTML=document.getElementById(""more"").innerHTML'>.</p>"

        an &= "Age-sex group: <span id='actualagesex'>" & dagesex & "</span><br>Age: " & "<input id='age' type=text size=3 maxlength=3 value=" & rs3.Fields("age").Value & "> years | Sex: <span id='sex'>" & rs3.Fields("sex").Value & "</span><br>"
        an &= "Stones:<INPUT TYPE='TEXT' SIZE=2 MAXLENGTH=2 NAME='stones'> Pounds:<INPUT TYPE='TEXT' SIZE=3 MAXLENGTH=3 NAME='pounds'><input type=button onclick='kg()' value='Calculate kg'>"
        an &= "<input id='wt' type=text size=3 maxlenght=3 value=" & rs3.Fields("wt").Value & "> kg<br>"
        an &= "Feet:<INPUT TYPE='TEXT' SIZE=1 MAXLENGTH=1 NAME='feet'> Inches:<INPUT TYPE='TEXT' SIZE=3 MAXLENGTH=3 NAME='inches'><input type=button onclick='m()' value='Calculate m'>"
        ' BMI is weight divided by height squared, rounded to a whole number; for example 70 kg
        ' and 1.75 m give 70 / 3.0625 = 22.86, shown as 23.
        an &= "<input id='ht' type=text size=3 maxlenght=3 value=" & rs3.Fields("ht").Value & "> m<br><input type=button onclick='bmi()' value='Calculate BMI'> | Body Mass Index=<span id='bmi'>" & System.Math.Round(rs3.Fields("wt").Value / (rs3.Fields("ht").Value ^ 2), 0) & "</span></form>"
        an &= "</TD></TR>"

        an &= "<tr><td colspan=2 id='more2' style='font-size:18'></td></tr></TABLE>"
        an &= "<span id='more' style='visibility:hidden'><p>It is important that the program knows as much about you as possible. In particular, the body weight is used to calculate your basal calorie needs.</p>"
        an &= "<p>The age and sex group is needed to compare the amounts of nutrients in your diet against what are called the dietary reference values and hence tell you if you are getting enough of them.</p>"
        an &= "<p>When you have entered the height, you can click the button to calculate the body mass index (BMI)."
        an &= " This indicates whether the body weight is considered healthy. You can have a relatively high weight that is mainly muscle if you are a body builder, but otherwise if the weight is high in relation to your height, this indicates overweight or obesity."
        an &= " It is generally accepted that values between 20 and 25 are the most healthy, over 25 is overweight and over 30 is obese. If you find that your BMI is in the healthy range, and particularly if it is lower than 20, please do not attempt to lose weight, but you can use the program to help you maintain that weight.</p>"
        an &= "<p>Since the calculation for calorie requirement depends on your weight, please return to this screen when you have successfully lost some weight as you need to change the value.</p>"
        an &= "<p>The data is automatically saved when you move on to the next screen.</p></span>"
        dowhat = "person"
        ' The foods submenu is only offered in the food view; mnuFoo_click shows it again.
        mnuFifoods.Visible = False
        WebBrowser1.Navigate(My.Application.Info.DirectoryPath & "\dcolour.htm")
    End Sub
    Private Sub mnuAct_click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAct.Click
        ' Personal data is saved only when leaving the personal view, so switching between
        ' activity and food never calls doperson.
        If dowhat = "person" Then doperson()

        WebBrowser1.Visible = False
        WebBrowser2.Visible = True
        WebBrowser3.Visible = False

        dowhat = ""
        ' Clearing the search box and partword starts the activity view with no search in
        ' progress.
        WebBrowser2.Document.DomDocument.GetElementById("findmet").value = ""
        partword = ""
        dowhat = "activity"
        Timer1.Enabled = True
    End Sub
    Private Sub mnuFoo_click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFoo.Click
        If dowhat = "person" Then doperson()
        mnuFifoods.Visible = True
        WebBrowser1.Visible = False
        WebBrowser2.Visible = False
        WebBrowser3.Visible = True

        dowhat = ""
        ' Empties both the food list and the search box, and resets all three partial words.
        WebBrowser3.Document.DomDocument.GetElementById("food").InnerHtml = ""
        WebBrowser3.Document.DomDocument.GetElementById("srch").value = ""
        partword = ""
        partword2 = ""
        partword3 = ""
        ' A Windows Forms timer ticks on the UI thread only after this handler returns, so the
        ' first tick already sees dowhat set to "foods" below.
        Timer1.Enabled = True

        dowhat = "foods"
    End Sub
End Class
