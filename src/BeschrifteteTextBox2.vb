' Shows a caption label beside, above, below or to the right of a text box. The caption, both CSS
' class names, the alignment and the box text are stored in ViewState, so they are kept across
' postbacks. CreateChildControls builds a new Label and TextBox from these properties on each call
' and orders them with a separator literal, following BeschriftungsAusrichtung. The TextChanged
' handler copies the posted input back into TextBoxText. Render writes only the children, so
' WebControl's own outer tag and attributes are never written.
Imports System.Web.UI
Imports System.Web.UI.WebControls

Public Class BeschrifteteTextBox2
    Inherits System.Web.UI.WebControls.WebControl
    Implements INamingContainer
    Public Enum Ausrichtung As Byte
        Links = 0
        Oben = 1
        Rechts = 2
        Unten = 3
    End Enum
    <System.ComponentModel.Category("Darstellung"), _
    System.ComponentModel.Description("Die Beschriftung der Textbox")> _
    Public Property Beschriftung() As String
        Get
            ' ViewState returns Nothing for a key that was never set. The getter turns that into
            ' an empty string, so callers never receive Nothing.
            Dim tmp As String = ViewState("Beschriftung")
            If tmp Is Nothing Then
                Return String.Empty
            Else
                Return tmp
            End If
        End Get
        Set(ByVal value As String)
            ViewState("Beschriftung") = value
        End Set
    End Property
    <System.ComponentModel.Category("Darstellung"), _
    System.ComponentModel.Description("Die Cascading StyleSheet Klasse für die Beschriftung")> _
    Public Property BeschriftungsStyle() As String
        Get
            Dim tmp As String = ViewState("BeschriftungsStyle")
            If tmp Is Nothing Then
                Return String.Empty
            Else
                Return tmp
            End If
        End Get
        Set(ByVal Wert As String)
            ViewState("BeschriftungsStyle") = Wert
        End Set
    End Property
    <System.ComponentModel.Category("Darstellung"), _
    System.ComponentModel.Description("Die Ausrichtung der Beschriftung im Verhältnis zur TextBox"), _
    System.ComponentModel.DefaultValue("Links")> _
    Public Property BeschriftungsAusrichtung() As Ausrichtung
        Get
            ' There is no Nothing check here. An unset entry converts to the enum's zero value, so
            ' a fresh control reports Links.
            Return ViewState("BeschriftungsAusrichtung")
        End Get
        Set(ByVal Wert As Ausrichtung)
            ViewState("BeschriftungsAusrichtung") = Wert
        End Set
    End Property
    <System.ComponentModel.Category("Darstellung"), _
    System.ComponentModel.Description("Der Text der TextBox")> _
    Public Property TextBoxText() As String
        Get
            Dim tmp As String = ViewState("TextBoxText")
            If tmp Is Nothing Then
                Return String.Empty
            Else
                Return tmp
            End If
        End Get
        Set(ByVal Wert As String)
            ViewState("TextBoxText") = Wert
        End Set
    End Property
    <System.ComponentModel.Category("Darstellung"), _
    System.ComponentModel.Description("Der Style der TextBox")> _
    Public Property TextBoxStyle() As String
        Get
            Dim tmp As String = ViewState("TextBoxStyle")
            If tmp Is Nothing Then
                Return String.Empty
            Else
                Return tmp
            End If
        End Get
        Set(ByVal Wert As String)
            ViewState("TextBoxStyle") = Wert
        End Set
    End Property
    Protected Overrides Sub CreateChildControls()
        MyBase.CreateChildControls()
        Dim B As New Label
        B.Text = Beschriftung
        ' An empty class name leaves the label's CssClass untouched instead of setting it to "".
        If BeschriftungsStyle <> "" Then B.CssClass = BeschriftungsStyle
        Dim T As New TextBox
        T.Text = TextBoxText
        If TextBoxStyle <> "" Then T.CssClass = TextBoxStyle
        ' The posted input goes back into TextBoxText, so it is kept in ViewState.
        AddHandler T.TextChanged, Sub(Sender As Object, E As EventArgs) TextBoxText = T.Text

        ' Only the four named values add anything. Any other Byte stored in the property leaves
        ' the control with no children, so nothing renders.
        If BeschriftungsAusrichtung = Ausrichtung.Links Then
            Controls.Add(B)
            ' A space separates the parts when they sit side by side; the stacked layouts use <br>
            ' instead.
            Controls.Add(New LiteralControl(" "))
            Controls.Add(T)
        ElseIf BeschriftungsAusrichtung = Ausrichtung.Oben Then
            Controls.Add(B)
            Controls.Add(New LiteralControl("<br>"))
            Controls.Add(T)
        ElseIf BeschriftungsAusrichtung = Ausrichtung.Unten Then
            Controls.Add(T)
            Controls.Add(New LiteralControl("<br>"))
            Controls.Add(B)
        ElseIf BeschriftungsAusrichtung = Ausrichtung.Rechts Then
            Controls.Add(T)
            Controls.Add(New LiteralControl(" "))
            Controls.Add(B)
        End If
    End Sub
    ''' <summary>
    ''' The base Render would wrap the children in the WebControl tag. Calling RenderChildren alone
    ''' writes the label, separator and box with no wrapper.
    ''' </summary>
    Protected Overrides Sub Render(ByVal Ausgabe As System.Web.UI.HtmlTextWriter)
        RenderChildren(Ausgabe)
    End Sub

End Class
