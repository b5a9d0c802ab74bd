' Extends the ASP.NET text box with a caption label that renders beside, above or below the input.
' The label is built once in CreateChildControls and kept in a field. Render first calls
' EnsureChildControls so the label exists, then applies the CSS class, and finally picks a
' separator and an order from the placement.
Option Explicit On

Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.ComponentModel

Public Class BeschrifteteTextBox

    Inherits TextBox

    Public Enum Ausrichtung As Byte
        Links = 0 ' mit Beschriftung zur linken Seite der TextBox
        Oben = 1 ' mit Beschriftung oberhalb der Textbox
        Rechts = 2 ' mit Beschriftung zur rechten Seite der TextBox
        Unten = 3 ' mit Beschriftung unterhalb der Textbox
    End Enum

    ''' <summary>
    ''' Set only by CreateChildControls; Render relies on EnsureChildControls having run it before
    ''' the label is used.
    ''' </summary>
    Private C_BeschriftungsLabel As Label
    Private C_BeschriftungsText As String = "Beschriftung"
    Private C_BeschriftungsStyle As String = ""
    Private C_BeschriftungsAusrichtung As Ausrichtung = Ausrichtung.Links

    <Description("Die Beschriftung der Textbox"), _
    Category("Darstellung")> _
    Public Property Beschriftung() As String
        <DebuggerStepThrough()> Get
            Return C_BeschriftungsText
        End Get
        <DebuggerStepThrough()> Set(ByVal Value As String)
            C_BeschriftungsText = Value
        End Set
    End Property

    <Description("Die Cascading StyleSheet Klasse für die Beschriftung"), _
    Category("Darstellung")> _
    Public Property BeschriftungsStyle() As String
        <DebuggerStepThrough()> Get
            Return C_BeschriftungsStyle
        End Get
        <DebuggerStepThrough()> Set(ByVal Value As String)
            C_BeschriftungsStyle = Value
        End Set
    End Property

    <Description("Die Ausrichtung der Beschriftung im Verhältnis zur TextBox"), _
    Category("Darstellung"), _
    DefaultValue("Links")> _
    Public Property BeschriftungsAusrichtung() As Ausrichtung
        <DebuggerStepThrough()> Get
            Return C_BeschriftungsAusrichtung
        End Get
        <DebuggerStepThrough()> Set(ByVal Value As Ausrichtung)
            C_BeschriftungsAusrichtung = Value
        End Set
    End Property

    Protected Overrides Sub Render(ByVal Ausgabe As System.Web.UI.HtmlTextWriter)

        Me.EnsureChildControls()
        ' The class is applied at render time, so a BeschriftungsStyle set at any point before
        ' rendering still reaches the label.
        If BeschriftungsStyle <> "" Then C_BeschriftungsLabel.CssClass = BeschriftungsStyle
        Dim Trenner As String = " "
        ' Example: Unten gives Trenner "<br>" and, through the Else branch, writes the text box,
        ' then the break, then the label.
        If BeschriftungsAusrichtung = Ausrichtung.Oben Or BeschriftungsAusrichtung = Ausrichtung.Unten Then Trenner = "<br>"
        ' Any value other than Links or Oben takes the Else branch, including a Byte outside the
        ' enum, and puts the label after the text box.
        If BeschriftungsAusrichtung = Ausrichtung.Links Or BeschriftungsAusrichtung = Ausrichtung.Oben Then
            C_BeschriftungsLabel.RenderControl(Ausgabe)
            Ausgabe.Write(Trenner)
            MyBase.Render(Ausgabe)
        Else
            MyBase.Render(Ausgabe)
            Ausgabe.Write(Trenner)
            C_BeschriftungsLabel.RenderControl(Ausgabe)
        End If

    End Sub

    Protected Overrides Sub CreateChildControls()
        ' The label text is copied here only once; a Beschriftung assigned after the children
        ' exist does not reach the label unless they are recreated.
        C_BeschriftungsLabel = New Label
        C_BeschriftungsLabel.Text = Beschriftung
        Me.Controls.AddAt(0, C_BeschriftungsLabel)
    End Sub

End Class
