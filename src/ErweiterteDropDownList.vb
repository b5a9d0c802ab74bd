' Extends the ASP.NET drop-down list so it renders with a caption label above, left of or right of
' it. The label text, placement and two CSS class names are held in plain fields. Render builds a
' new Label from them each time and writes it before or after the list's own markup.
Option Explicit On

Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.ComponentModel

Public Class ErweiterteDropDownList

    Inherits DropDownList

    ''' <summary>
    ''' The members carry implicit values Oben = 0, Rechts = 1 and Links = 2; the default placement
    ''' is Links.
    ''' </summary>
    Public Enum LabelPositionsType
        Oben
        Rechts
        Links
    End Enum

    Private _Label As String = "Label"
    Private _LabelPosition As LabelPositionsType = LabelPositionsType.Links
    ''' <summary>
    ''' Nothing by default; VB compares Nothing as equal to "", so an unset style counts as empty in
    ''' Render.
    ''' </summary>
    Private _LabelStyle As String
    Private _DropDownListStyle As String


    <Category("Darstellung"), Browsable(True)> _
    Public Property Label() As String
        Get
            Return _Label
        End Get
        Set(ByVal Value As String)
            _Label = Value
        End Set
    End Property

    <Category("Darstellung"), Browsable(True)> _
    Public Property LabelPosition() As LabelPositionsType
        Get
            Return _LabelPosition
        End Get
        Set(ByVal Value As LabelPositionsType)
            _LabelPosition = Value
        End Set
    End Property

    <Category("Darstellung"), Browsable(True)> _
    Public Property LabelStyle() As String
        Get
            Return _LabelStyle
        End Get
        Set(ByVal Value As String)
            _LabelStyle = Value
        End Set
    End Property

    <Category("Darstellung"), Browsable(True)> _
    Public Property DropDownListStyle() As String
        Get
            Return _DropDownListStyle
        End Get
        Set(ByVal Value As String)
            _DropDownListStyle = Value
        End Set
    End Property

    Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)

        ' Label ausgeben
        Dim objErweiterteDropDownListLabel As New Label
        objErweiterteDropDownListLabel.Text = _Label

        ' Style ausgeben
        If _LabelStyle <> "" Then
            objErweiterteDropDownListLabel.CssClass = _LabelStyle
        End If

        ' For a defined value exactly one of the three placement checks matches: Oben and Links
        ' write the label before the list and Rechts after it, with a break or a non-breaking
        ' space between them.
        If LabelPosition = LabelPositionsType.Oben Then
            objErweiterteDropDownListLabel.RenderControl(writer)
            writer.Write("<br>")
        End If

        If (LabelPosition = LabelPositionsType.Links) Then
            objErweiterteDropDownListLabel.RenderControl(writer)
            writer.Write("&nbsp;")
        End If

        ' Copied onto the control's own CssClass just before the base renders, so the rendered
        ' select element carries the class.
        If Not _DropDownListStyle = "" Then
            CssClass = _DropDownListStyle
        End If

        ' ZwischenMethode aufrufen
        MyBase.Render(writer)

        If LabelPosition = LabelPositionsType.Rechts Then
            writer.Write("&nbsp;")
            objErweiterteDropDownListLabel.RenderControl(writer)
        End If

    End Sub
End Class
