''' <summary>
''' Code-behind of Default.aspx: shows PostbackCounter2's events in the label Meldung.
''' </summary>
Public Class Startseite
    Inherits System.Web.UI.Page

    Protected Meldung As Label

    Protected Sub FuenfPostBacks_Erreicht(ByVal sender As Object, ByVal e As EventArgs)
        Meldung.Text = "Fuenf PostBacks erreicht!"
    End Sub

    Protected Sub ZehnPostBacks_Erreicht(ByVal sender As Object, ByVal e As EventArgs)
        Meldung.Text = "Zehn PostBacks erreicht!"
    End Sub

End Class
