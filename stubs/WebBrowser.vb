' Stand-in for the WebBrowser control (Internet Explorer), which has no engine under Mono here.
' Being in the program's own source, this System.Windows.Forms.WebBrowser wins over the one in
' System.Windows.Forms.dll. It loads a page into a DOM (HtmlAgilityPack) with the members that the
' program calls late-bound, runs no script, lays nothing out and paints the text of the body.
Imports System.Collections.Generic
Imports System.Linq
Imports System.Text.RegularExpressions
Imports HtmlAgilityPack

Namespace Global.System.Windows.Forms

    Public Class WebBrowser
        Inherits Control

        Public Event Navigating As WebBrowserNavigatingEventHandler
        Public Event DocumentCompleted As WebBrowserDocumentCompletedEventHandler
        Private Page As WebDocument

        Shared Sub New()
            ' An option holds its text, as Internet Explorer parses it.
            HtmlNode.ElementsFlags.Remove("option")
        End Sub

        Public ReadOnly Property Document As WebDocument
            Get
                Return Page
            End Get
        End Property

        Public Sub Navigate(path As String)
            ' Navigating is raised with no URL and its Cancel is never read, so no handler can
            ' stop the load; the real control abandons the navigation when a handler sets Cancel.
            RaiseEvent Navigating(Me, New WebBrowserNavigatingEventArgs(Nothing, ""))
            Dim html As New HtmlAgilityPack.HtmlDocument
            ' HtmlDocument.Load reads a local file path, so a web address fails here, whereas the
            ' real Navigate accepts any URL.
            html.Load(path)
            Page = New WebDocument(html, Me)
            Invalidate()
            ' The page is loaded synchronously, so DocumentCompleted fires before Navigate returns
            ' and carries no URL, whereas the real control raises it later, from the message loop,
            ' with the page's URL.
            RaiseEvent DocumentCompleted(Me, New WebBrowserDocumentCompletedEventArgs(Nothing))
        End Sub

        ''' <summary>The text of the page's body, a line for each block.</summary>
        Friend ReadOnly Property PageText As String
            Get
                If Page Is Nothing Then Return ""
                Dim html As String = Regex.Replace(Page.Body.Node.InnerHtml, "<(script|style)\b[\s\S]*?</\1>", "", RegexOptions.IgnoreCase)
                html = Regex.Replace(html, "<(br|/p|/h\d|/tr|/li|/div|/option|/table)\b[^>]*>", vbLf, RegexOptions.IgnoreCase)
                Dim text As String = HtmlEntity.DeEntitize(Regex.Replace(Regex.Replace(html, "</td>", " "), "<[^>]*>", ""))
                Return Regex.Replace(Regex.Replace(text, "[ \t]+", " "), "\s*\n\s*", vbCrLf).Trim()
            End Get
        End Property

        ''' <summary>There is no printer here: shows the page's text in a modal window.</summary>
        Public Sub ShowPrintPreviewDialog()
            Using preview As New Form With {.Text = "Print preview", .Width = 700, .Height = 500}
                preview.Controls.Add(New TextBox With {.Multiline = True, .ReadOnly = True, .Dock = DockStyle.Fill, .ScrollBars = ScrollBars.Vertical, .Text = PageText})
                preview.ShowDialog(Me)
            End Using
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            TextRenderer.DrawText(e.Graphics, PageText, Font, ClientRectangle, Color.Black, TextFormatFlags.WordBreak)
        End Sub
    End Class

    ''' <summary>The loaded page: Document.DomDocument is the DOM itself.</summary>
    Public Class WebDocument
        Private ReadOnly Html As HtmlAgilityPack.HtmlDocument
        Friend ReadOnly Owner As Control

        Friend Sub New(html As HtmlAgilityPack.HtmlDocument, owner As Control)
            Me.Html = html
            Me.Owner = owner
        End Sub

        Public ReadOnly Property DomDocument As WebDocument
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Body As WebElement
            Get
                Return New WebElement(If(Html.DocumentNode.SelectSingleNode("//body"), Html.DocumentNode), Me)
            End Get
        End Property

        ''' <summary>Like Internet Explorer, finds an element by its id, else by its name.</summary>
        Public Function GetElementById(id As String) As WebElement
            Dim node As HtmlNode = If(Html.DocumentNode.Descendants().FirstOrDefault(Function(n) n.GetAttributeValue("id", "") = id),
                Html.DocumentNode.Descendants().FirstOrDefault(Function(n) n.GetAttributeValue("name", "") = id))
            Return If(node Is Nothing, Nothing, New WebElement(node, Me))
        End Function

        Public Function getElementsByName(name As String) As WebElement()
            Return Html.DocumentNode.Descendants().Where(Function(n) n.GetAttributeValue("name", "") = name).Select(Function(n) New WebElement(n, Me)).ToArray()
        End Function
    End Class

    ''' <summary>An element of the page, with the members that the program and its page scripts use.</summary>
    Public Class WebElement
        Friend ReadOnly Node As HtmlNode
        Private ReadOnly Page As WebDocument

        Friend Sub New(node As HtmlNode, page As WebDocument)
            Me.Node = node
            Me.Page = page
        End Sub

        Private Sub Changed()
            Page.Owner.Invalidate()
        End Sub

        Public Property InnerHtml As String
            Get
                Return Node.InnerHtml
            End Get
            Set(value As String)
                Node.InnerHtml = value
                Changed()
            End Set
        End Property

        Public Property bgColor As String
            Get
                Return Node.GetAttributeValue("bgcolor", "")
            End Get
            Set(value As String)
                Node.SetAttributeValue("bgcolor", value)
            End Set
        End Property

        Public Property value As String
            Get
                Return Node.GetAttributeValue("value", "")
            End Get
            Set(value As String)
                Node.SetAttributeValue("value", value)
                Changed()
            End Set
        End Property

        Public Property checked As Boolean
            Get
                Return Node.Attributes("checked") IsNot Nothing
            End Get
            Set(value As Boolean)
                If value Then Node.SetAttributeValue("checked", "checked") Else Node.Attributes.Remove("checked")
            End Set
        End Property

        ''' <summary>An option's text.</summary>
        Public Property text As String
            Get
                Return HtmlEntity.DeEntitize(Node.InnerText)
            End Get
            Set(value As String)
                Node.InnerHtml = HtmlEntity.Entitize(value)
                Changed()
            End Set
        End Property

        Private ReadOnly Property OptionNodes As List(Of HtmlNode)
            Get
                Return Node.Descendants("option").ToList()
            End Get
        End Property

        Public ReadOnly Property options As WebOptions
            Get
                Return New WebOptions(Me)
            End Get
        End Property

        Friend Function OptionAt(index As Integer) As WebElement
            Return New WebElement(OptionNodes(index), Page)
        End Function

        ''' <summary>A select's number of options; setting it adds empty options or drops the last ones.</summary>
        Public Property length As Integer
            Get
                Return OptionNodes.Count
            End Get
            Set(value As Integer)
                Dim nodes As List(Of HtmlNode) = OptionNodes
                For i As Integer = nodes.Count - 1 To value Step -1
                    nodes(i).Remove()
                Next
                For i As Integer = nodes.Count To value - 1
                    Node.AppendChild(HtmlNode.CreateNode("<option></option>"))
                Next
                Changed()
            End Set
        End Property

        ''' <summary>The first selected option's index, -1 when nothing is selected.</summary>
        Public Property selectedIndex As Integer
            Get
                Return OptionNodes.FindIndex(Function(n) n.Attributes("selected") IsNot Nothing)
            End Get
            Set(value As Integer)
                Dim nodes As List(Of HtmlNode) = OptionNodes
                For i As Integer = 0 To nodes.Count - 1
                    If i = value Then nodes(i).SetAttributeValue("selected", "selected") Else nodes(i).Attributes.Remove("selected")
                Next
            End Set
        End Property

        Public ReadOnly Property style As WebStyle
            Get
                Return New WebStyle(Node)
            End Get
        End Property
    End Class

    Public Class WebOptions
        Private ReadOnly Owner As WebElement

        Friend Sub New(owner As WebElement)
            Me.Owner = owner
        End Sub

        Public ReadOnly Property length As Integer
            Get
                Return Owner.length
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As WebElement
            Get
                Return Owner.OptionAt(index)
            End Get
        End Property
    End Class

    ''' <summary>An element's style attribute, read and written one property at a time.</summary>
    Public Class WebStyle
        Private ReadOnly Node As HtmlNode

        Friend Sub New(node As HtmlNode)
            Me.Node = node
        End Sub

        Private Property Css(name As String) As String
            Get
                Return Regex.Match(Node.GetAttributeValue("style", ""), "(?:^|;)\s*" & name & "\s*:\s*([^;]*)", RegexOptions.IgnoreCase).Groups(1).Value.Trim()
            End Get
            Set(value As String)
                Dim rest As String = Regex.Replace(Node.GetAttributeValue("style", ""), "(?:^|;)\s*" & name & "\s*:[^;]*", "", RegexOptions.IgnoreCase).Trim(";"c, " "c)
                Node.SetAttributeValue("style", If(rest = "", "", rest & ";") & name & ":" & value)
            End Set
        End Property

        Public Property backgroundColor As String
            Get
                Return Css("background-color")
            End Get
            Set(value As String)
                Css("background-color") = value
            End Set
        End Property

        Public Property visibility As String
            Get
                Return Css("visibility")
            End Get
            Set(value As String)
                Css("visibility") = value
            End Set
        End Property
    End Class

End Namespace
