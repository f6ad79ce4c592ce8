Option Compare Text
Option Strict Off
Option Explicit On
Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form
	Public Shared Property DefInstance() As frmMain
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmMain()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmMain)
			m_vb6FormDefInstance = Value
		End Set
	End Property
	Private Sub getdrvs(ByVal agesex As Integer)
		
		cmd.CommandText = "Select * from drvs where n=" & agesex
		rs.Close()
		rs = cmd.Execute
		
		
		' Columns Field2 to Field22 fill drv(1) to drv(21), so drv must reach index 21; when a is
		' 1 it reads "Field2".
		For a = 1 To 21
			drv(a) = rs.Fields("Field" & LTrim(Str(a + 1))).Value
		Next 
	End Sub
	Private Sub doperson()
		Try

			' n counts how many of age, weight and height were given, and fewer than 3 brings up
			' the prompt; sex is not counted.
			n = 0
			If WebBrowser1.Document.DomDocument.GetElementById("agesex").selectedIndex <> -1 Then
				' selectedIndex starts at 0, so the first option is stored as agesex 1, the same
				' key getdrvs matches against n in drvs.
				rs3.Fields("agesex").Value = WebBrowser1.Document.DomDocument.GetElementById("agesex").selectedIndex + 1
				getdrvs(WebBrowser1.Document.DomDocument.GetElementById("agesex").selectedIndex + 1)
			End If
			If Val(WebBrowser1.Document.DomDocument.GetElementById("age").value) <> 0 Then
				rs3.Fields("age").Value = WebBrowser1.Document.DomDocument.GetElementById("age").value
				n += 1
			End If
			rs3.Fields("sex").Value = WebBrowser1.Document.DomDocument.GetElementById("sex").InnerHtml
			If Val(WebBrowser1.Document.DomDocument.GetElementById("wt").value) > 0 Then
				rs3.Fields("wt").Value = WebBrowser1.Document.DomDocument.GetElementById("wt").value
				n += 1
			End If
			If Val(WebBrowser1.Document.DomDocument.GetElementById("ht").value) > 0 Then
				rs3.Fields("ht").Value = WebBrowser1.Document.DomDocument.GetElementById("ht").value
				n += 1
			End If
			rs3.Update()
			If n < 3 Then MsgBox("There was some data missing so please check this again.")

		Catch ex As Exception
			MsgBox(ex.Message)
		End Try
	End Sub
	Private Function nutan(ByVal anum As Integer, ByVal b As Integer) As nuttype
		
		nutan.nutr = 0
		nutan.warn = "N"
		' Each anum spans 46 records, so anum 2 with b 3 reads record 49.
		d = ((anum - 1) * 46 + b)
		FileGet(1, nutan, d)
		
	End Function
End Class
