Option Explicit On

Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.ComponentModel

''' <summary>
''' Makes FuenfPostBacks the event that the designer wires up by default.
''' </summary>
<DefaultEvent("FuenfPostBacks")> _
Public Class PostbackCounter2

    Inherits System.Web.UI.WebControls.WebControl

    ' Propertie zur Verwaltung des internen Status (ViewState) des Steuerelements implementieren. 
    ' Ziel ist es, jedesmal, wenn eine Seite neu beschickt wird, einen internen Zähler zu erhöhen.
    ' Der Zähler soll gespeichert werden, damit er nicht pro Request neu bei 1 beginnt. 

    Public Property AnzahlPostBacks() As Int32
        Get
            Dim o As Object = ViewState("AnzahlPostBacks")
            If o Is Nothing Then Return 0
            Return CType(o, Int32)
        End Get
        Set(ByVal Value As Int32)
            ViewState("AnzahlPostBacks") = Value
        End Set
    End Property

    ' Dieser Event feuert, wenn das Page-Objekt isPostback=True und die Page-Zähler (AnzahlPostbacks)
    ' den Wert 5 hat.
    Public Event FuenfPostBacks As System.EventHandler

    ''' <summary>
    ''' Raised from Load only when the count equals exactly 10.
    ''' </summary>
    Public Event ZehnPostBacks As System.EventHandler

    Private Sub PostBackZaehler_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Wenn die Page erneut geladen wird, muss das Page-Objekt isPostBack=True haben
        ' Wenn das der Fall ist, soll AnzahlPostBacks erhöht werden
        If Parent.Page.IsPostBack Then
            ' The increment must come before the checks below, so that the events see the count
            ' including this round trip.
            AnzahlPostBacks += 1
        End If

        ' Wenn die es dann 5 sind, soll der Event FuenfPostbacks gefeuert werden,
        ' bei 10 der ZehnPostbacks-Event.
        If AnzahlPostBacks = 5 Then
            ' The checks test for equality, so each event fires on one request only. Past 10 the
            ' count keeps growing and neither event fires again.
            RaiseEvent FuenfPostBacks(Me, e)
        End If
        If AnzahlPostBacks = 10 Then
            RaiseEvent ZehnPostBacks(Me, e)
        End If
    End Sub

    Protected Overrides Sub Render(ByVal Ausgabe As System.Web.UI.HtmlTextWriter)
        AddAttributesToRender(Ausgabe)
        ' RenderBeginTag writes the attributes queued by AddAttributesToRender, so they must be
        ' added first.
        Ausgabe.RenderBeginTag("span")
        Ausgabe.Write("Anzahl PostBacks = " & AnzahlPostBacks)
        Ausgabe.RenderEndTag()
    End Sub

End Class
