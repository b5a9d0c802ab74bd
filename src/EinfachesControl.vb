' Writes the Text value inside a span that carries the control's rendered attributes.
Imports System.ComponentModel
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls


<DefaultProperty("Text"), ToolboxData("<{0}:EinfachesControl runat=server></{0}:EinfachesControl>")> _
Public Class EinfachesControl
    Inherits WebControl


    ''' <summary>
    ''' This is a plain field, not ViewState, so the value only lasts for the current request.
    ''' </summary>
    Private _text As String

    <Bindable(True), DefaultValue(""), Category("Appearance")> _
    Public Property Text() As String
        Get
            Return _text
        End Get
        Set(ByVal Value As String)
            _text = Value
        End Set
    End Property
    Protected Overrides Sub Render(ByVal ausgabe As System.Web.UI.HtmlTextWriter)
        ' Attributes must be added before RenderBeginTag so that they end up on the span.
        AddAttributesToRender(ausgabe)
        ausgabe.RenderBeginTag("span")
        ausgabe.Write(Me.Text)
        ausgabe.RenderEndTag()
    End Sub

End Class
