' Writes the Text value inside a marquee element.
Imports System.ComponentModel
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls


<DefaultProperty("Text"), ToolboxData("<{0}:Marquee runat=server></{0}:Marquee>")> _
Public Class Marquee
    Inherits WebControl

    ''' <summary>
    ''' A plain field, so Text is not kept across postbacks.
    ''' </summary>
    Private _text As String
    <DefaultValue(""), Bindable(True), Category("Appearance")> _
    Public Property Text() As String
        Get
            Return _text
        End Get
        Set(ByVal value As String)
            _text = value
        End Set
    End Property
    ''' <summary>
    ''' Writes the markup directly instead of calling the base Render, so WebControl styles and
    ''' attributes do not appear. A Nothing Text gives an empty element.
    ''' </summary>
    Protected Overrides Sub Render(ByVal output As System.Web.UI.HtmlTextWriter)
        output.Write("<marquee>" + Me.Text + "</marquee>")
    End Sub

End Class
