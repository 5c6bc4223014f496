' Stand-in for the outside NavWebControl menu control: a WebControl that renders the items given
' to add_nav_item as links, in that order, with the colours and font given. The mode, number,
' effect, image and sound arguments are taken and not used.
Imports System.Collections.Generic
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace NavWebControl

    Public Class NavBar
        Inherits WebControl

        Private ReadOnly _items As New List(Of String())

        Public Sub add_nav_item(ByVal text As String, ByVal url As String, ByVal height As Integer, ByVal width As Integer,
                                ByVal mode As String, ByVal background As String, ByVal hover As String, ByVal font_color As String,
                                ByVal font_name As String, ByVal target As String, ByVal number As Integer, ByVal effect As String,
                                ByVal image As String, ByVal sound As String)
            _items.Add(New String() {text, url, height.ToString(), width.ToString(), background, hover, font_color, font_name, target})
        End Sub

        Protected Overrides Sub RenderContents(ByVal writer As HtmlTextWriter)
            For Each item As String() In _items
                writer.AddAttribute(HtmlTextWriterAttribute.Href, item(1))
                If item(8) <> "" Then writer.AddAttribute(HtmlTextWriterAttribute.Target, item(8))
                writer.AddAttribute(HtmlTextWriterAttribute.Style, String.Format(
                    "display:inline-block;height:{0}px;width:{1}px;background-color:{2};color:{4};font-family:{5}", item(2), item(3), item(4), item(5), item(6), item(7)))
                writer.AddAttribute("onmouseover", "this.style.backgroundColor='" & item(5) & "'")
                writer.AddAttribute("onmouseout", "this.style.backgroundColor='" & item(4) & "'")
                writer.RenderBeginTag(HtmlTextWriterTag.A)
                writer.WriteEncodedText(item(0))
                writer.RenderEndTag()
            Next
        End Sub
    End Class

End Namespace
