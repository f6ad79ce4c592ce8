Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' nun, tot, nn, uni and dec all have an upper bound of 46, so each holds 47 slots (indices 0
    ''' to 46), and a loop from 0 to 46 stays in range for every one of them.
    ''' </summary>
    Dim nun(46) As Integer
    Dim numtab As Integer 'tab number
    ''' <summary>
    ''' These counters live at form level, not inside a method, so every handler that uses them
    ''' reads and overwrites the same values; a handler must set them before use and cannot expect
    ''' them to survive a call into another method that also uses them.
    ''' </summary>
    Dim a, b, c, d, n As Integer
    Dim an As String
    ''' <summary>
    ''' Single keeps about seven significant digits, so adding many small amounts into one slot can
    ''' round off the last digits.
    ''' </summary>
    Dim tot(46) As Single
    Dim dowhat As String
    Dim partword As String
    Dim partword2 As String
    Dim partword3 As String
    ''' <summary>
    ''' nn and uni are String arrays, so each slot is Nothing until a value is assigned.
    ''' </summary>
    Dim nn(46) As String
    Dim uni(46) As String
    Dim dec(46) As Integer
    ''' <summary>
    ''' drv has an upper bound of 21, smaller than the 46 of the arrays above, so an index from 22
    ''' to 46 that is valid there throws IndexOutOfRangeException here.
    ''' </summary>
    Dim drv(21) As Single
    ''' <summary>
    ''' diet, day and meal are Integers and read 0 until code assigns them.
    ''' </summary>
    Dim diet As Integer 'day diet or custom diet
    Dim day As Integer 'current day
    Dim meal As Integer 'current meal
    ''' <summary>
    ''' The bound of 6 gives seven name slots, indices 0 to 6.
    ''' </summary>
    Dim nmeal(6) As String 'array meal names
    ''' <summary>
    ''' Each connection has its own recordset and command, so the three databases can be open at the
    ''' same time without one query replacing another's results; As New creates the objects with the
    ''' form, but a connection does nothing until Open is called on it.
    ''' </summary>
    Dim cn As New ADODB.Connection 'for food database
    Dim rs As New ADODB.Recordset
    Dim cmd As New ADODB.Command
    Dim cn2 As New ADODB.Connection 'for individual database
    Dim rs2 As New ADODB.Recordset
    Dim cmd2 As New ADODB.Command
    Dim cn3 As New ADODB.Connection 'for diary database
    Dim rs3 As New ADODB.Recordset
    Dim cmd3 As New ADODB.Command

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment, and the ActiveX WebBrowser controls and the
    ''' COM-based ADODB objects rely on it.
    ''' </summary>
    <System.STAThread()> _
    Public Shared Sub Main()
        ' Reading My.Forms.frmMain creates the form on first access, and Run shows it and
        ' processes window messages until it closes, which ends the program.
        System.Windows.Forms.Application.Run(My.Forms.frmMain)
    End Sub
    ''' <summary>
    ''' WithEvents lets handlers attach to these browsers with Handles clauses.
    ''' </summary>
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents WebBrowser2 As System.Windows.Forms.WebBrowser
    Friend WithEvents WebBrowser3 As System.Windows.Forms.WebBrowser
    ''' <summary>
    ''' Holds Nothing until code assigns a file name to it.
    ''' </summary>
    Dim usethisfile As String
#Region "Windows Form Designer generated code "
	''' <summary>
	''' The constructor records the first suitable instance as the shared default instance, then
	''' builds the controls.
	''' </summary>
	Public Sub New()
		MyBase.New()
		' Registration happens only while no default instance exists, so every later frmMain
		' leaves the stored one in place.
		If m_vb6FormDefInstance Is Nothing Then
			' When the initializing flag is set, the instance being built becomes the default
			' without the entry-point check.
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
				' The empty Catch ignores any failure of the reflection call, for example
				' EntryPoint returning Nothing for an assembly with no entry point, and the
				' instance is then simply not registered.
				Try 
					'For the start-up form, the first instance created is the default instance.
					If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
						' Main is declared in frmMain, so for the instance that Main starts, the
						' entry point's declaring type matches and that instance becomes the
						' default.
						m_vb6FormDefInstance = Me
					End If
				Catch
				End Try
			End If
		End If
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		' Disposing is True when Dispose is called from code and False when called from the
		' finalizer; managed components are released only in the first case.
		If Disposing Then
			' components is Nothing when the designer added no component that needs it, and the
			' check avoids a NullReferenceException.
			If Not components Is Nothing Then
				components.Dispose()
            End If


        End If
        ' The base call runs in both cases and releases the form's window handle and controls.
        MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	''' <summary>
	''' MainMenu is the classic menu bar whose MenuItem entries are declared below.
	''' </summary>
	Public MainMenu1 As System.Windows.Forms.MainMenu
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handler can touch controls
    ''' directly.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Public WithEvents mnuCereals As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Fi1 to Fi4 are Public like mnuCereals, as are the Fi entries after them; all are
    ''' WithEvents, so Click handlers can attach with Handles clauses.
    ''' </summary>
    Public WithEvents Fi1 As System.Windows.Forms.MenuItem
    Public WithEvents Fi2 As System.Windows.Forms.MenuItem
    Public WithEvents Fi3 As System.Windows.Forms.MenuItem
    Public WithEvents Fi4 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPerson As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAct As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFoo As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMic As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTab As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Printing in this form uses types from the System.Drawing.Printing namespace imported above.
    ''' </summary>
    Friend WithEvents mnuPrint As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPics As System.Windows.Forms.MenuItem
    Friend WithEvents mnuProb As System.Windows.Forms.MenuItem
    Friend WithEvents mnuVid As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSearch As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' openfile and savefile are menu entries; the dialogs below return a DialogResult, and the
    ''' chosen path can be read only after the user confirms.
    ''' </summary>
    Friend WithEvents openfile As System.Windows.Forms.MenuItem
    Friend WithEvents savefile As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' ShowDialog blocks the form until the dialog closes.
    ''' </summary>
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents mnuLearn As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLearnAct As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLearnFoods As System.Windows.Forms.MenuItem
    Friend WithEvents bookperson As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHealthy As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOutput As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDiary As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDieting As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuComposition As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLearnEnough As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMultiple As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Being Shared, this single reference is common to every frmMain instance, and it stays
    ''' Nothing until the constructor registers one.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As frmMain
    ''' <summary>
    ''' A Shared Boolean starts as False, so unless code sets it, the constructor uses the
    ''' entry-point check.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean
#End Region
End Class
