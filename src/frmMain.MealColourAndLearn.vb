Option Compare Text
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up the food's kj and returns an HTML colour whose red stays FF while green and blue
    ''' fall as energy rises; e.g. kj 400, amt 1, drv(1) 10 gives intensity 25.5, channel 230,
    ''' "#FFE6E6".
    ''' </summary>
    Private Function opencolor(ByVal fname As String, ByVal amt As Single) As String
        ' Doubling each quote keeps the food name inside the SQL string literal.
        cmd.CommandText = "select kj from foods where fname='" & Replace(fname, "'", "''") & "'"
        rs.Close()

        rs = cmd.Execute()

        Dim intensity As Single

        intensity = rs.Fields("kj").Value * amt * 255 / 4 / (drv(1) * 100)

        Dim channel As Integer
        Dim hexValue As String

        channel = 255 - Int(intensity)
        ' An intensity above 255 is clamped here, so the result is pure red "#FF0000".
        If channel < 0 Then channel = 0
        hexValue = Hex(channel)
        ' Single hex digits are padded so each colour channel keeps two characters.
        If Len(hexValue) = 1 Then hexValue = "0" & hexValue
        opencolor = "#FF" & hexValue & hexValue


    End Function


    Private Sub bookperson_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bookperson.Click
        dowhat = "book"
        WebBrowser1.Navigate(My.Application.Info.DirectoryPath & "\personal.htm")
    End Sub
    Private Sub mnuHealthy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHealthy.Click
        dowhat = "book"
        WebBrowser1.Navigate(My.Application.Info.DirectoryPath & "\healthy.htm")
    End Sub

End Class
