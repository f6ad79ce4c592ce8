' Stand-in for the program's video (video.exe beside dcolour.exe): a blank window titled
' "Video of Program" that ends by itself after about three seconds, as a short video would.
Imports System.Windows.Forms

Module Video
    Sub Main()
        Dim window As New Form With {.Text = "Video of Program", .Width = 640, .Height = 480}
        Dim clock As New Timer With {.Interval = 3000}
        AddHandler clock.Tick, Sub() window.Close()
        clock.Start()
        Application.Run(window)
    End Sub
End Module
