Option Explicit On

Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

''' <summary>
''' Counts the postbacks of its page and shows the count in a span.
''' </summary>
Public Class PostbackCounter1

    Inherits WebControl


    ' Propertie zur Verwaltung des internen Status (ViewState) des Steuerelements implementieren. 
    ' Ziel ist es, jedesmal, wenn eine Seite neu beschickt wird, einen internen Zähler zu erhöhen.
    ' Der Zähler soll gespeichert werden, damit er nicht pro Request neu bei 1 beginnt. 
    Public Property AnzahlPostBacks() As Int32
        Get
            ' ViewState keeps the count across round trips. A missing entry, as on the first
            ' request, reads as 0.
            Dim o As Object = ViewState("AnzahlPostBacks")
            If o Is Nothing Then Return 0
            Return CType(o, Int32)
        End Get
        Set(ByVal Value As Int32)
            ViewState("AnzahlPostBacks") = Value
        End Set
    End Property


    Protected Overrides Sub Render(ByVal Ausgabe As System.Web.UI.HtmlTextWriter)
        AddAttributesToRender(Ausgabe)
        Ausgabe.RenderBeginTag("span")
        Ausgabe.Write("Anzahl PostBacks = " & AnzahlPostBacks)
        Ausgabe.RenderEndTag()
    End Sub

    ''' <summary>
    ''' Counts only postbacks, so the first request shows 0 and each later round trip adds one.
    ''' </summary>
    Private Sub PostBackZaehler_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Parent.Page.IsPostBack Then
            AnzahlPostBacks += 1
        End If
    End Sub

End Class
