' Button that counts its own clicks in ViewState and shows the count in brackets as its caption.
Option Explicit On
Option Strict On

Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.ComponentModel

<ToolboxData("<{0}:CountingButton runat=""server"" zaehler=""0""></{0}:CountingButton>"), _
DefaultProperty("Zaehler")> _
Public Class CountingButton
    Inherits System.Web.UI.WebControls.Button

    Public Property Zaehler() As Integer
        Get
            Return CType(Val(ViewState("CountingButton")), Integer)
        End Get
        Set(ByVal Value As Integer)
            ViewState("CountingButton") = Value
            ' The caption follows every assignment: Zaehler = 3 makes the text "[3]".
            Me.Text = "[" & Zaehler.ToString() & "]"
        End Set
    End Property

    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        ' Incremented before the base raises Click, so Click handlers already see the new count.
        Zaehler += 1
        MyBase.OnClick(e)
    End Sub

    Public Sub New()
        MyBase.New()
        Me.Text = "[" & Zaehler.ToString() & "]"
    End Sub
End Class
