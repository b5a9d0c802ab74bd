' Reading Controls runs the control's EnsureChildControls, so the children exist before the base
' designer renders the preview.
Imports System.Web.UI
Imports System.Web.UI.WebControls

Public Class ErweiterteTextBoxDesign
    Inherits System.Web.UI.Design.ControlDesigner
    Public Overrides Function GetDesignTimeHtml() As String
        Dim C As Control = DirectCast(Me.Component, Control)
        Dim Cs As ControlCollection = C.Controls
        Return MyBase.GetDesignTimeHtml

    End Function
End Class
