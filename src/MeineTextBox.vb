' Web control that renders only its caption followed by its text, each held in a plain field set
' through a bindable property.
Option Explicit On
Option Strict On

Imports System
Imports System.ComponentModel
Imports System.Web
Imports System.Web.UI

<ToolboxData("<{0}:MeineTextBox runat=server></{0}:MeineTextBox>"), _
DefaultProperty("Text")> _
Public Class MeineTextBox
    Inherits System.Web.UI.WebControls.WebControl

    Private _text As String
    Private _beschriftung As String

    <Bindable(True), _
    Category("Appearance"), _
    DefaultValue("")> _
    Property Text() As String

        Get
            Return _text
        End Get
        Set(ByVal Value As String)
            _text = Value
        End Set

    End Property

    <Bindable(True), _
    Category("Appearance"), _
    DefaultValue("")> _
    Property Beschriftung() As String

        Get
            Return _beschriftung
        End Get
        Set(ByVal Value As String)
            _beschriftung = Value
        End Set

    End Property

    Protected Overrides Sub Render(ByVal output As System.Web.UI.HtmlTextWriter)
        ' Overriding Render skips the WebControl begin and end tags, so no element or attributes
        ' wrap the output; Beschriftung "Name:" and Text "Max" produce exactly "Name:Max".
        output.Write(Beschriftung)
        output.Write(Text)
    End Sub

End Class
