' Composite control that places a label and a text box side by side or stacked, following
' LabelAusrichtung. The Text, label text and alignment are plain fields, not ViewState.
' CreateChildControls replaces the two field instances with fresh controls seeded from those
' fields. Once the children exist, the Text getter reads the box, so it returns whatever the page
' has loaded into it. Render calls EnsureChildControls first, so the children exist even if
' nothing asked for them earlier.
Imports System.ComponentModel
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

<DefaultProperty("Text"), ToolboxData("<{0}:ZusammengesetzteTextBox runat=server></{0}:ZusammengesetzteTextBox>")> _
Public Class ZusammengesetzteTextBox
    Inherits WebControl
    Implements INamingContainer

    Private C_Label As New System.Web.UI.WebControls.Label
    Private C_TextBox As New System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' The initial box text, shown until Text is set.
    ''' </summary>
    Private _Text As String = "<Bitte eingeben>"
    Private _Label As String
    Private _LabelAusrichtung As LabelAusrichtungsArten

    ''' <summary>
    ''' No explicit values are given, so oben is 0. An unset _LabelAusrichtung therefore puts the
    ''' label above the box.
    ''' </summary>
    Public Enum LabelAusrichtungsArten As Integer
        oben
        unten
        rechts
        links
    End Enum
    <DefaultValue("<Bitte eingeben>"), Category("Daten"), _
              Description("Der eingegebene Text des Steuerelemente")> _
    Public Property Text() As String
        Get
            ' Once the children exist, the box holds the posted input.
            If ChildControlsCreated Then Return C_TextBox.Text
            ' Before the children exist, this returns the stored value, by default "<Bitte
            ' eingeben>".
            Return _Text
        End Get
        Set(ByVal value As String)
            _Text = value
            ' Writing to the current box as well means a value set after CreateChildControls still
            ' reaches the rendered TextBox.
            C_TextBox.Text = value
        End Set
    End Property
    Public Property Label() As String
        Get
            Return _Label
        End Get
        Set(ByVal value As String)
            _Label = value
        End Set

    End Property
    Public Property LabelAusrichtung() As LabelAusrichtungsArten
        Get
            Return _LabelAusrichtung
        End Get
        Set(ByVal Wert As LabelAusrichtungsArten)
            _LabelAusrichtung = Wert
        End Set
    End Property
    Protected Overrides Sub CreateChildControls()

        ' New instances replace the ones made at construction. Text set before this point reaches
        ' the new box only through _Text.
        C_Label = New System.Web.UI.WebControls.Label
        C_TextBox = New System.Web.UI.WebControls.TextBox

        C_Label.Text = _Label
        C_TextBox.Text = _Text

        ' Children are added here, before the page loads the posted data into the box, so the
        ' layout follows LabelAusrichtung as it stands when they are created.
        If Me.LabelAusrichtung = LabelAusrichtungsArten.links Then
            Me.Controls.Add(C_Label)
            Me.Controls.Add(New LiteralControl("&nbsp;"))
            Me.Controls.Add(C_TextBox)
        ElseIf Me.LabelAusrichtung = LabelAusrichtungsArten.rechts Then
            Me.Controls.Add(C_TextBox)
            Me.Controls.Add(New LiteralControl("&nbsp;"))
            Me.Controls.Add(C_Label)
        ElseIf Me.LabelAusrichtung = LabelAusrichtungsArten.oben Then
            Me.Controls.Add(C_Label)
            Me.Controls.Add(New LiteralControl("<br>"))
            Me.Controls.Add(C_TextBox)
        ElseIf Me.LabelAusrichtung = LabelAusrichtungsArten.unten Then
            Me.Controls.Add(C_TextBox)
            Me.Controls.Add(New LiteralControl("<br>"))
            Me.Controls.Add(C_Label)
        End If
    End Sub
    Protected Overrides Sub Render(ByVal writer As System.Web.UI.HtmlTextWriter)
        ' Builds the children before the base Render, which writes the outer tag and then the
        ' children.
        Me.EnsureChildControls()
        ' The base Render writes WebControl's outer tag with its attributes and then the children
        ' built above.
        MyBase.Render(writer)

    End Sub
End Class
