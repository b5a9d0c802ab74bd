' Extends the ASP.NET text box so it renders with a caption label above, below, left of or right
' of the input. The label text, placement and two CSS class names sit in plain fields, while
' Symbol is kept in ViewState. Render builds a fresh Label each time and writes it before or after
' the base text box, depending on placement. It applies the text box class just before the base
' renders.
Option Explicit On

Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.ComponentModel

<DefaultProperty("Text")> _
Public Class ErweiterteTextbox2
    Inherits TextBox

    ''' <summary>
    ''' The implicit values are Oben = 0, Unten = 1, Rechts = 2 and Links = 3; placement defaults to
    ''' Links.
    ''' </summary>
    Public Enum LabelPositionsType
        Oben
        Unten
        Rechts
        Links
    End Enum

    Private _Label As String = "Label"
    Private _LabelPosition As LabelPositionsType = LabelPositionsType.Links
    Private _LabelStyle As String
    Private _TextboxStyle As String

    <Category("Customized"), Browsable(True)> _
    Public Property Label() As String
        Get
            Return _Label
        End Get
        Set(ByVal Value As String)
            _Label = Value
        End Set
    End Property

    <Category("Customized"), Browsable(True)> _
    Public Property LabelPosition() As LabelPositionsType
        Get
            Return _LabelPosition
        End Get
        Set(ByVal Value As LabelPositionsType)
            _LabelPosition = Value
        End Set
    End Property

    <Category("Customized"), Browsable(True)> _
    Public Property LabelStyle() As String
        Get
            Return _LabelStyle
        End Get
        Set(ByVal Value As String)
            _LabelStyle = Value
        End Set
    End Property

    <Category("Customized"), Browsable(True)> _
    Public Property TextboxStyle() As String
        Get
            Return _TextboxStyle
        End Get
        Set(ByVal Value As String)
            _TextboxStyle = Value
        End Set
    End Property

    ''' <summary>
    ''' The designer offers its image URL editor for this value.
    ''' </summary>
    <Category("Customized"), _
    Browsable(True), _
    Editor("System.Web.UI.Design.ImageUrlEditor", GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property Symbol() As String
        Get
            ' Returns Nothing until a value has been stored under "Symbol".
            Return ViewState("Symbol")
        End Get
        Set(ByVal Value As String)
            ViewState("Symbol") = Value
            ' Marks the child controls as not created, so the next EnsureChildControls call
            ' rebuilds them.
            ChildControlsCreated = False
        End Set
    End Property

    Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)

        ' Label ausgeben
        Dim objErweiterteTextBoxLabel As New Label
        objErweiterteTextBoxLabel.Text = _Label

        ' Style ausgeben
        If _LabelStyle <> "" Then
            objErweiterteTextBoxLabel.CssClass = _LabelStyle
        End If

        ' For a defined placement exactly one of the four checks writes the label: Oben and Links
        ' put it before the text box with <br> or &nbsp;, and Unten and Rechts put it after.
        If LabelPosition = LabelPositionsType.Oben Then
            objErweiterteTextBoxLabel.RenderControl(writer)
            writer.Write("<br>")
        End If

        If (LabelPosition = LabelPositionsType.Links) Then
            objErweiterteTextBoxLabel.RenderControl(writer)
            writer.Write("&nbsp;")
        End If

        If Not _TextboxStyle = "" Then
            CssClass = _TextboxStyle
        End If

        ' ZwischenMethode aufrufen
        MyBase.Render(writer)

        If LabelPosition = LabelPositionsType.Unten Then
            writer.Write("<br>")
            objErweiterteTextBoxLabel.RenderControl(writer)
        End If

        If LabelPosition = LabelPositionsType.Rechts Then
            writer.Write("&nbsp;")
            objErweiterteTextBoxLabel.RenderControl(writer)
        End If

    End Sub

End Class
