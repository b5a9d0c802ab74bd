' Design-time preview for DatumZeitAnzeige. When neither a date nor a time would be shown it
' returns a placeholder, and when rendering fails it returns a placeholder with the exception
' message.
Imports System.Web.UI
Imports System.Web.UI.WebControls

Public Class DatumZeitAnzeigeDesign
    Inherits System.Web.UI.Design.ControlDesigner
    Public Overrides Function GetDesignTimeHtml() As String
        Dim C As DatumZeitAnzeige = DirectCast(Me.Component, DatumZeitAnzeige)
        ' With both formats set to Keine, Render would write only an empty span, so the designer
        ' shows a text hint instead.
        If C.DatumsAnzeige = DatumZeitAnzeige.DatumFormatType.Keine And C.UhrzeitFormat = DatumZeitAnzeige.UhrzeitFormatType.Keine Then Return GetEmptyDesignTimeHtml
        Dim Cs As ControlCollection = C.Controls
        Return MyBase.GetDesignTimeHtml
    End Function
    Protected Overrides Function GetEmptyDesignTimeHtml() As String
        Return CreatePlaceHolderDesignTimeHtml("Es wird weder Uhrzeit noch Datum angezeigt!")
    End Function
    Protected Overrides Function GetErrorDesignTimeHtml(ByVal e As System.Exception) As String
        Return CreatePlaceHolderDesignTimeHtml("Es ist ein Fehler Aufgetreten! " & e.Message)
    End Function
End Class
