' Extends the ASP.NET list box so it renders together with a caption label placed left of, above,
' right of or below it. The caption text, CSS class and placement are kept in plain fields set
' through three properties. Render reads those fields to build a fresh Label on every render and
' writes it around the list box's own markup.
Option Explicit On

Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.ComponentModel

Public Class BeschrifteteListBox

    Inherits ListBox

    ''' <summary>
    ''' Byte-backed, so a value outside 0 to 3 can still be assigned; Render then matches no branch
    ''' and writes neither the caption nor the list box.
    ''' </summary>
    Public Enum Ausrichtung As Byte
        Links = 0
        Oben = 1
        Rechts = 2
        Unten = 3
    End Enum

    ''' <summary>
    ''' Rebuilt on every Render call and never added to Controls, so it carries no state from one
    ''' render to the next.
    ''' </summary>
    Private C_BeschriftungsLabel As Label

    Private C_BeschriftungsText As String = "Beschriftung"
    Private C_BeschriftungsStyle As String = ""
    Private C_BeschriftungsAusrichtung As Ausrichtung = Ausrichtung.Links


    <Description("Die Beschriftung der ListBox"), _
    Category("Darstellung")> _
    Public Property Beschriftung() As String
        Get
            Return C_BeschriftungsText
        End Get
        Set(ByVal Value As String)
            C_BeschriftungsText = Value
        End Set
    End Property

    <Description("Die Cascading StyleSheet Klasse für die Beschriftung"), _
    Category("Darstellung")> _
    Public Property BeschriftungsStyle() As String
        Get
            Return C_BeschriftungsStyle
        End Get
        Set(ByVal Value As String)
            C_BeschriftungsStyle = Value
        End Set
    End Property

    <Description("Die Ausrichtung der Beschriftung im Verhältnis zur TextBox"), _
    Category("Darstellung"), _
    DefaultValue("Links")> _
    Public Property BeschriftungsAusrichtung() As Ausrichtung
        Get
            Return C_BeschriftungsAusrichtung
        End Get
        Set(ByVal Value As Ausrichtung)
            C_BeschriftungsAusrichtung = Value
        End Set
    End Property

    Protected Overrides Sub Render(ByVal Ausgabe As System.Web.UI.HtmlTextWriter)
        C_BeschriftungsLabel = New Label
        C_BeschriftungsLabel.Text = Beschriftung

        ' With an empty style CssClass stays unset, so the label renders without a class.
        If BeschriftungsStyle <> "" Then
            C_BeschriftungsLabel.CssClass = BeschriftungsStyle
        End If

        ' Links and Rechts separate label and list box with one space, while Oben and Unten use a
        ' <br> so the two stack; Links and Oben write the label first, Rechts and Unten write it
        ' after the list box.
        If BeschriftungsAusrichtung = Ausrichtung.Links Then
            C_BeschriftungsLabel.RenderControl(Ausgabe)
            Ausgabe.Write(" "c)
            MyBase.Render(Ausgabe)
        ElseIf BeschriftungsAusrichtung = Ausrichtung.Oben Then
            C_BeschriftungsLabel.RenderControl(Ausgabe)
            Ausgabe.Write("<br>")
            MyBase.Render(Ausgabe)
        ElseIf BeschriftungsAusrichtung = Ausrichtung.Rechts Then
            MyBase.Render(Ausgabe)
            Ausgabe.Write(" "c)
            C_BeschriftungsLabel.RenderControl(Ausgabe)
        ElseIf BeschriftungsAusrichtung = Ausrichtung.Unten Then
            MyBase.Render(Ausgabe)
            Ausgabe.Write("<br>")
            C_BeschriftungsLabel.RenderControl(Ausgabe)
        End If
    End Sub

End Class
