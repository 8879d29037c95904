' Checks HtmlUtil's three calls against an in-memory page instead of a browser. FakeDocument holds
' a flat list of fake elements and answers getElementById, getElementsByName and
' getElementsByTagName from that list, through the same interfaces HtmlUtil gets from
' WebBrowser1's document. Each fake records what HtmlUtil does to it: a value written, a
' selectedIndex set or a click. The tests assert on those records. Members that HtmlUtil does not
' use are left as empty auto-properties.
Imports mshtml

''' <summary>
''' HtmlUtil's three calls, on a small page built here.
''' </summary>
Public Class HtmlUtilTests

    ''' <summary>
    ''' Base of every fake element. Id and Name are what the document searches by, and Text is what
    ''' innerText gives SetSelectOption to compare. click only sets Clicked, so a test can see which
    ''' element was clicked.
    ''' </summary>
    Private Class FakeElement
        Implements IHTMLElement
        Friend Id, Name, Text As String
        Friend Clicked As Boolean
        Public ReadOnly Property innerText As String Implements IHTMLElement.innerText
            Get
                Return Text
            End Get
        End Property
        Public ReadOnly Property innerHTML As String Implements IHTMLElement.innerHTML
        Public ReadOnly Property outerHTML As String Implements IHTMLElement.outerHTML
        Public ReadOnly Property parentElement As IHTMLElement Implements IHTMLElement.parentElement
        Public Sub click() Implements IHTMLElement.click
            Clicked = True
        End Sub
        Public Sub scrollIntoView() Implements IHTMLElement.scrollIntoView
        End Sub
    End Class

    Private Class FakeInput
        Inherits FakeElement
        Implements HTMLInputElement
        Public Property value As String Implements HTMLInputElement.value
    End Class

    Private Class FakeTextArea
        Inherits FakeElement
        Implements HTMLTextAreaElement
        Public Property value As String Implements HTMLTextAreaElement.value
    End Class

    Private Class FakeSelect
        Inherits FakeElement
        Implements HTMLSelectElement
        Friend Options As New List(Of FakeElement)
        Public ReadOnly Property value As String Implements HTMLSelectElement.value
            Get
                ' selectedIndex starts at -1, so value is "" until an option is picked; the select
                ' test relies on this to show that an unmatched text selects nothing.
                Return If(selectedIndex < 0, "", Options(selectedIndex).Text)
            End Get
        End Property
        Public ReadOnly Property length As Integer Implements HTMLSelectElement.length
            Get
                Return Options.Count
            End Get
        End Property
        Public Property selectedIndex As Integer = -1 Implements HTMLSelectElement.selectedIndex
        Public Function item(index As Object) As Object Implements HTMLSelectElement.item
            Return Options(CInt(index))
        End Function
    End Class

    Private Class FakeCollection
        Inherits List(Of FakeElement)
        Implements IHTMLElementCollection
        Public ReadOnly Property length As Integer Implements IHTMLElementCollection.length
            Get
                Return Count
            End Get
        End Property
        ''' <summary>
        ''' The Implements clause binds ItemAt to the interface's item; Me(CInt(index)) is List's
        ''' own indexer, so SetHtmlTextArea's item(0) gives the first match by name.
        ''' </summary>
        Public Function ItemAt(index As Object) As Object Implements IHTMLElementCollection.item
            Return Me(CInt(index))
        End Function
    End Class

    Private Class FakeDocument
        Implements HTMLDocument
        Private ReadOnly Elements As New FakeCollection
        Sub New(ParamArray elements() As FakeElement)
            Me.Elements.AddRange(elements)
        End Sub
        Public ReadOnly Property title As String Implements DispHTMLDocument.title
        Public ReadOnly Property url As String Implements DispHTMLDocument.url
        Public ReadOnly Property body As IHTMLElement Implements DispHTMLDocument.body
        ''' <summary>
        ''' Find gives Nothing when no element has the id, which is what sends SetHtmlTextArea on to
        ''' getElementsByName.
        ''' </summary>
        Public Function getElementById(id As String) As IHTMLElement Implements DispHTMLDocument.getElementById
            Return Elements.Find(Function(e) e.Id = id)
        End Function
        Public Function getElementsByName(name As String) As IHTMLElementCollection Implements DispHTMLDocument.getElementsByName
            Dim found As New FakeCollection
            found.AddRange(Elements.FindAll(Function(e) e.Name = name))
            Return found
        End Function
        ''' <summary>
        ''' The tag name is ignored because HtmlUtil only ever asks for "Input": every FakeInput is
        ''' returned in constructor order, and that is the page order ClickInputElement walks.
        ''' </summary>
        Public Function getElementsByTagName(tagName As String) As IHTMLElementCollection Implements DispHTMLDocument.getElementsByTagName
            Dim found As New FakeCollection
            found.AddRange(Elements.OfType(Of FakeInput))
            Return found
        End Function
    End Class

    <Fact>
    Public Sub SetHtmlTextAreaFillsTheFieldWithThatIdOrNameAndReportsAMissingOne()
        Dim login As New FakeInput With {.Name = "data[affiliater][login_id]"}
        Dim search As New FakeTextArea With {.Id = "search_data[item_name]"}
        ' login has only a name and search only an id, so the two True results cover both lookups.
        Dim page As New FakeDocument(New FakeSelect With {.Id = "select_data[media_id]"}, login, search)
        Assert.True(HtmlUtil.SetHtmlTextArea(page, "data[affiliater][login_id]", "id1"))
        Assert.True(HtmlUtil.SetHtmlTextArea(page, "search_data[item_name]", "バッグ"))
        Assert.Equal({"id1", "バッグ"}, {login.value, search.value})
        ' Neither an id nor a name matches: getElementById gives Nothing, the name search is
        ' empty, and the result is False.
        Assert.False(HtmlUtil.SetHtmlTextArea(page, "data[affiliater][password]", "pass1"))
        ' The select is found by its id, but it is neither an input nor a text area, so nothing is
        ' written and the result is False.
        Assert.False(HtmlUtil.SetHtmlTextArea(page, "select_data[media_id]", "x"))
    End Sub

    <Fact>
    Public Sub SetSelectOptionSelectsTheOptionWithThatText()
        Dim media As New FakeSelect With {.Id = "select_data[media_id]"}
        media.Options.AddRange({New FakeElement With {.Text = "選択してください"}, New FakeElement With {.Text = "インカムスリニューアル"}})
        Dim page As New FakeDocument(media)
        ' No option's text matches, so the loop ends without setting selectedIndex, and value
        ' stays "".
        HtmlUtil.SetSelectOption(page, "select_data[media_id]", "ほかのメディア")
        Assert.Equal("", media.value)
        HtmlUtil.SetSelectOption(page, "select_data[media_id]", "インカムスリニューアル")
        Assert.Equal(1, media.selectedIndex)
    End Sub

    <Fact>
    Public Sub ClickInputElementClicksTheFirstInputWithThatValue()
        ' Two inputs share 一覧へ戻る, so the test can show that Exit For stops at the first and leaves
        ' the third unclicked.
        Dim inputs() As FakeInput = {New FakeInput With {.value = "検索"}, New FakeInput With {.value = "一覧へ戻る"}, New FakeInput With {.value = "一覧へ戻る"}}
        Dim page As New FakeDocument(inputs)
        HtmlUtil.ClickInputElement(page, "←(1)メディア選択")
        Assert.DoesNotContain(inputs, Function(i) i.Clicked)
        HtmlUtil.ClickInputElement(page, "一覧へ戻る")
        Assert.Equal({False, True, False}, inputs.Select(Function(i) i.Clicked))
    End Sub
End Class
