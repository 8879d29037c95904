' STAND-IN: the mshtml interop types of Internet Explorer, which do not exist on Linux. Only the
' interfaces and members that Form1 and HtmlUtil call are declared, and nothing implements them:
' there is no page engine here. On Windows the real interop assembly takes this one's place;
' under Mono, WebBrowser loads no page and its Document stays Nothing, so no document of these
' types is reached.

''' <summary>
''' The members that every element of the page shares.
''' </summary>
Public Interface IHTMLElement
	ReadOnly Property innerText As String
	ReadOnly Property innerHTML As String
	ReadOnly Property outerHTML As String
	ReadOnly Property parentElement As IHTMLElement
	Sub click()
	Sub scrollIntoView()
End Interface

''' <summary>
''' Elements found by tag name or by name; For Each walks them in page order.
''' </summary>
Public Interface IHTMLElementCollection
	Inherits IEnumerable
	ReadOnly Property length As Integer
	Function item(ByVal index As Object) As Object
End Interface

''' <summary>
''' The page that WebBrowser1 shows.
''' </summary>
Public Interface DispHTMLDocument
	ReadOnly Property title As String
	ReadOnly Property url As String
	ReadOnly Property body As IHTMLElement
	Function getElementById(ByVal id As String) As IHTMLElement
	Function getElementsByName(ByVal name As String) As IHTMLElementCollection
	Function getElementsByTagName(ByVal tagName As String) As IHTMLElementCollection
End Interface

Public Interface HTMLDocument
	Inherits DispHTMLDocument
End Interface

Public Interface HTMLAnchorElement
	Inherits IHTMLElement
End Interface

Public Interface HTMLInputElement
	Inherits IHTMLElement
	Property value As String
End Interface

Public Interface HTMLTextAreaElement
	Inherits IHTMLElement
	Property value As String
End Interface

''' <summary>
''' A drop-down list: item(i) is its i-th option and value that of the selected option.
''' </summary>
Public Interface HTMLSelectElement
	Inherits IHTMLElement
	ReadOnly Property value As String
	ReadOnly Property length As Integer
	Property selectedIndex As Integer
	Function item(ByVal index As Object) As Object
End Interface

Public Interface HTMLDivElement
	Inherits IHTMLElement
End Interface
