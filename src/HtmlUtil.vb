Imports mshtml

''' <summary>
''' Fills in and clicks the fields of the page that WebBrowser1 shows, through its document.
''' </summary>
Public Class HtmlUtil

	''' <summary>
	''' The input or text area whose id, or else whose name, is name gets value. False means the
	''' page has no such field, and Form1 then reloads the login page.
	''' </summary>
	Public Shared Function SetHtmlTextArea(ByVal document As HTMLDocument, ByVal name As String, ByVal value As String) As Boolean
		Dim element As IHTMLElement = document.getElementById(name)
		If element Is Nothing Then
			Dim named As IHTMLElementCollection = document.getElementsByName(name)
			If named.length > 0 Then
				element = named.item(0)
			End If
		End If
		If TypeOf element Is HTMLInputElement Then
			DirectCast(element, HTMLInputElement).value = value
		ElseIf TypeOf element Is HTMLTextAreaElement Then
			DirectCast(element, HTMLTextAreaElement).value = value
		Else
			Return False
		End If
		Return True
	End Function

	''' <summary>
	''' In the select with this id, the option whose text is optionText becomes the selected one.
	''' </summary>
	Public Shared Sub SetSelectOption(ByVal document As HTMLDocument, ByVal id As String, ByVal optionText As String)
		Dim selectElement As HTMLSelectElement = document.getElementById(id)
		For i As Integer = 0 To selectElement.length - 1
			If DirectCast(selectElement.item(i), IHTMLElement).innerText = optionText Then
				selectElement.selectedIndex = i
				Exit For
			End If
		Next
	End Sub

	''' <summary>
	''' Clicks the first Input element whose value is value.
	''' </summary>
	Public Shared Sub ClickInputElement(ByVal document As HTMLDocument, ByVal value As String)
		For Each element As HTMLInputElement In document.getElementsByTagName("Input")
			If element.value = value Then
				element.click()
				Exit For
			End If
		Next
	End Sub
End Class
