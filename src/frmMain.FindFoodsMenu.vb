Option Compare Text
Option Strict On
Imports System.Drawing
Imports System.Drawing.Graphics
Imports ADODB

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' Holds the form's menu entries as public fields, each a MenuItem declared WithEvents so
    ''' that any method with a matching Handles clause is wired to that item's events. Because
    ''' the fields are WithEvents, assigning a different MenuItem to one moves those handlers to
    ''' the new item, and assigning Nothing unhooks them, so an entry swapped at run time keeps
    ''' its behaviour only if the assignment goes through the field. The fields are Public, so
    ''' code outside the form can also replace them. The first five carry descriptive names and
    ''' the rest follow a numbered scheme.
    ''' </summary>
    Public WithEvents mnuMilk As System.Windows.Forms.MenuItem
    Public WithEvents mnuFiEgg As System.Windows.Forms.MenuItem
    Public WithEvents mnuFiVeg As System.Windows.Forms.MenuItem
    Public WithEvents mnuFiFruit As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' mnuFifoods is declared like the four entries above it, but nothing here makes it their
    ''' parent or child, since menu nesting comes from each item's MenuItems collection and not
    ''' from field order.
    ''' </summary>
    Public WithEvents mnuFifoods As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' The numbered fields run downward from Fi64 to Fi5, sixty entries in all; their
    ''' declaration order has no effect on where each item appears, which depends only on the
    ''' menu collection it is added to and its position there.
    ''' </summary>
    Public WithEvents Fi64 As System.Windows.Forms.MenuItem
    Public WithEvents Fi63 As System.Windows.Forms.MenuItem
    Public WithEvents Fi62 As System.Windows.Forms.MenuItem
    Public WithEvents Fi61 As System.Windows.Forms.MenuItem
    Public WithEvents Fi60 As System.Windows.Forms.MenuItem
    Public WithEvents Fi59 As System.Windows.Forms.MenuItem
    Public WithEvents Fi58 As System.Windows.Forms.MenuItem
    Public WithEvents Fi57 As System.Windows.Forms.MenuItem
    Public WithEvents Fi56 As System.Windows.Forms.MenuItem
    Public WithEvents Fi55 As System.Windows.Forms.MenuItem
    Public WithEvents Fi54 As System.Windows.Forms.MenuItem
    Public WithEvents Fi53 As System.Windows.Forms.MenuItem
    Public WithEvents Fi52 As System.Windows.Forms.MenuItem
    Public WithEvents Fi51 As System.Windows.Forms.MenuItem
    Public WithEvents Fi50 As System.Windows.Forms.MenuItem
    Public WithEvents Fi49 As System.Windows.Forms.MenuItem
    Public WithEvents Fi48 As System.Windows.Forms.MenuItem
    Public WithEvents Fi47 As System.Windows.Forms.MenuItem
    Public WithEvents Fi46 As System.Windows.Forms.MenuItem
    Public WithEvents Fi45 As System.Windows.Forms.MenuItem
    Public WithEvents Fi44 As System.Windows.Forms.MenuItem
    Public WithEvents Fi43 As System.Windows.Forms.MenuItem
    Public WithEvents Fi42 As System.Windows.Forms.MenuItem
    Public WithEvents Fi41 As System.Windows.Forms.MenuItem
    Public WithEvents Fi40 As System.Windows.Forms.MenuItem
    Public WithEvents Fi39 As System.Windows.Forms.MenuItem
    Public WithEvents Fi38 As System.Windows.Forms.MenuItem
    Public WithEvents Fi37 As System.Windows.Forms.MenuItem
    Public WithEvents Fi36 As System.Windows.Forms.MenuItem
    Public WithEvents Fi35 As System.Windows.Forms.MenuItem
    Public WithEvents Fi34 As System.Windows.Forms.MenuItem
    Public WithEvents Fi33 As System.Windows.Forms.MenuItem
    Public WithEvents Fi32 As System.Windows.Forms.MenuItem
    Public WithEvents Fi31 As System.Windows.Forms.MenuItem
    Public WithEvents Fi30 As System.Windows.Forms.MenuItem
    Public WithEvents Fi29 As System.Windows.Forms.MenuItem
    Public WithEvents Fi28 As System.Windows.Forms.MenuItem
    Public WithEvents Fi27 As System.Windows.Forms.MenuItem
    Public WithEvents Fi26 As System.Windows.Forms.MenuItem
    Public WithEvents Fi25 As System.Windows.Forms.MenuItem
    Public WithEvents Fi24 As System.Windows.Forms.MenuItem
    Public WithEvents Fi23 As System.Windows.Forms.MenuItem
    Public WithEvents Fi22 As System.Windows.Forms.MenuItem
    Public WithEvents Fi21 As System.Windows.Forms.MenuItem
    Public WithEvents Fi20 As System.Windows.Forms.MenuItem
    Public WithEvents Fi19 As System.Windows.Forms.MenuItem
    Public WithEvents Fi18 As System.Windows.Forms.MenuItem
    Public WithEvents Fi17 As System.Windows.Forms.MenuItem
    Public WithEvents Fi16 As System.Windows.Forms.MenuItem
    Public WithEvents Fi15 As System.Windows.Forms.MenuItem
    Public WithEvents Fi14 As System.Windows.Forms.MenuItem
    Public WithEvents Fi13 As System.Windows.Forms.MenuItem
    Public WithEvents Fi12 As System.Windows.Forms.MenuItem
    Public WithEvents Fi11 As System.Windows.Forms.MenuItem
    Public WithEvents Fi10 As System.Windows.Forms.MenuItem
    Public WithEvents Fi9 As System.Windows.Forms.MenuItem
    Public WithEvents Fi8 As System.Windows.Forms.MenuItem
    Public WithEvents Fi7 As System.Windows.Forms.MenuItem
    Public WithEvents Fi6 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Fi5 is the lowest number declared; a new numbered entry needs its own WithEvents field
    ''' here before a Handles clause can name its events, since Handles reaches an item's events
    ''' only through such a field.
    ''' </summary>
    Public WithEvents Fi5 As System.Windows.Forms.MenuItem
#End Region

End Class
