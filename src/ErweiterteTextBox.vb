' Composite input that pairs a caption label with a text box and, optionally, a required-field
' validator. The label and box are field instances: Beschriftung and Text read and write them
' directly, while the layout and validation settings live in ViewState. Each setter resets
' ChildControlsCreated so the next EnsureChildControls rebuilds the layout with the new value. The
' Controls override calls EnsureChildControls, so any access to the children, including from the
' designer, builds them first.
Imports System.Web.UI
Imports System.Web.UI.WebControls


<System.ComponentModel.Designer(GetType(ErweiterteTextBoxDesign))> _
Public Class ErweiterteTextBox
    Inherits WebControl
    Implements INamingContainer
    Private C_Text As New System.Web.UI.WebControls.TextBox
    Private C_Beschriftung As New System.Web.UI.WebControls.Label With {.Text = "Beschriftung"}
    ' Mögliche Ausrichtungen des Textes und seiner Beschriftung
    Public Enum Ausrichtung As Byte
        links = 0   ' Beschriftung links des Eingabefeldes
        rechts = 1  ' Beschriftung rechts des Eingabefeldes
        oben = 2    ' Beschriftung oberhalb des Eingabefeldes
        unten = 3   ' Beschriftung unterhalb des Eingabefeldes
    End Enum
    ' Richtung in der die Fehlermeldung kommt.
    Public Enum WarnungAusrichtung As Byte
        rechts = 0  ' neben dem Textfeld (Label)
        unten = 1   ' unter dem Textfeld (Label)
    End Enum
    <System.ComponentModel.Category("Darstellung"), System.ComponentModel.DefaultValue("Beschriftung")> _
    Public Property Beschriftung() As String ' Anschriff des Textfeldes
        Get
            ' The caption lives in the label itself, so it changes as soon as it is set, before
            ' any rebuild.
            Return C_Beschriftung.Text
        End Get
        Set(ByVal Wert As String)
            C_Beschriftung.Text = Wert
            ChildControlsCreated = False
        End Set
    End Property
    <System.ComponentModel.Category("Darstellung"), System.ComponentModel.DefaultValue(Ausrichtung.links)> _
    Public Property BeschriftungAusrichtung() As Ausrichtung
        Get
            ' An unset entry converts to zero, which is links, matching the DefaultValue.
            Return ViewState("BeschriftungAusrichtung")
        End Get
        Set(ByVal Wert As Ausrichtung)
            ViewState("BeschriftungAusrichtung") = Wert
            ChildControlsCreated = False
        End Set
    End Property
    <System.ComponentModel.Description("Der eigentliche Text"), System.ComponentModel.Category("Daten")> _
    Public Property Text() As String
        Get
            Return C_Text.Text
        End Get
        Set(ByVal Wert As String)
            C_Text.Text = Wert
            ChildControlsCreated = False
        End Set
    End Property
    <System.ComponentModel.Category("Darstellung"), _
    System.ComponentModel.Description("Gibt an ob die Eingabe erforderlich ist"), _
    System.ComponentModel.DefaultValue(True)> _
    Public Property EingabeErforderlich() As Boolean
        Get
            ' With no stored value the field counts as required, so a validator is added by
            ' default.
            If IsNothing(ViewState("EingabeErforderlich")) Then
                Return True
            Else
                Return ViewState("EingabeErforderlich")
            End If
        End Get
        Set(ByVal Wert As Boolean)
            ViewState("EingabeErforderlich") = Wert
            ChildControlsCreated = False
        End Set
    End Property
    <System.ComponentModel.Category("Darstellung"), _
    System.ComponentModel.Description("Text der als Warnung ausgegeben wird falls eingabe nicht erfolgte.")> _
    Public Property EingabeFehltWarnung() As String
        Get
            ' If this was never set, the validator's Text is Nothing.
            Return ViewState("EingabeFehltWarnung")
        End Get
        Set(ByVal Wert As String)
            ViewState("EingabeFehltWarnung") = Wert
            ChildControlsCreated = False
        End Set
    End Property
    <System.ComponentModel.Category("Darstellung"), _
    System.ComponentModel.Description("An welcher Position soll die Warnung ausgegeben werden.")> _
    Public Property WarnungPosition() As WarnungAusrichtung
        Get
            ' An unset entry gives zero, which is rechts, so the warning follows on the same line.
            Return ViewState("WarnungPosition")
        End Get
        Set(ByVal Wert As WarnungAusrichtung)
            ViewState("WarnungPosition") = Wert
            ChildControlsCreated = False
        End Set
    End Property
    Public Overrides ReadOnly Property Controls() As System.Web.UI.ControlCollection
        Get
            ' Building the children here means Add, FindControl and rendering all see the full
            ' layout.
            EnsureChildControls()
            Return MyBase.Controls
        End Get
    End Property
    Protected Overrides Sub CreateChildControls()
        ' Höchsteinmal ausführen, Stellt sicher das Verlorengegangene Werte der Eigenschaften wiederhergestellt werden.
        C_Beschriftung.Text = Me.Beschriftung
        ' The fixed ID is what the validator's ControlToValidate refers to. INamingContainer
        ' scopes it, so several instances on one page do not clash.
        C_Text.ID = "text1"
        C_Text.Text = Me.Text
        ' Wonach richt sich die Anordnung der Controls ?
        If Me.BeschriftungAusrichtung = Ausrichtung.links Then
            ' Beschriftungstext links
            Controls.Add(C_Beschriftung)
            ' &nbsp; keeps the label and box on one line; the above and below layouts use <br>.
            Controls.Add(New LiteralControl("&nbsp;"))
            Controls.Add(C_Text)
        ElseIf Me.BeschriftungAusrichtung = Ausrichtung.oben Then
            ' Beschriftungstext oben
            Controls.Add(C_Beschriftung)
            Controls.Add(New LiteralControl("<br>"))
            Controls.Add(C_Text)
        ElseIf Me.BeschriftungAusrichtung = Ausrichtung.rechts Then
            ' Beschriftungstext rechts
            Controls.Add(C_Text)
            Controls.Add(New LiteralControl("&nbsp;"))
            Controls.Add(C_Beschriftung)
        ElseIf Me.BeschriftungAusrichtung = Ausrichtung.unten Then
            ' Beschriftungstext unten
            Controls.Add(C_Text)
            Controls.Add(New LiteralControl("<br>"))
            Controls.Add(C_Beschriftung)
        End If

        ' The separator and the validator are added only when input is required, so with False the
        ' control ends right after the label and box.
        If Me.EingabeErforderlich = True Then
            ' Warnung dannn wenn keine Eingabe erfolgt ist.
            If Me.WarnungPosition = WarnungAusrichtung.rechts Then
                Controls.Add(New LiteralControl("&nbsp;"))
            Else
                Controls.Add(New LiteralControl("<br>"))
            End If
            ' A new validator is created on each rebuild, so only the one added in this pass is in
            ' Controls.
            Dim RFV As New RequiredFieldValidator
            RFV.ControlToValidate = "text1"
            ' Dynamic display takes up layout space only while the warning is shown.
            RFV.Display = ValidatorDisplay.Dynamic
            RFV.Text = Me.EingabeFehltWarnung
            Controls.Add(RFV)
        End If
    End Sub
End Class
