Imports System.Collections.Specialized
Imports System.Diagnostics
Imports System.Net
Imports System.Text.RegularExpressions

''' <summary>
''' Serves the built example with Beispiel/start on a port of its own while the tests run, and
''' stops it afterwards.
''' </summary>
Public Class Beispielserver
    Implements IDisposable

    Private Const Port As String = "8093"
    Public Const Adresse As String = "http://127.0.0.1:" & Port & "/Default.aspx"
    Private ReadOnly Start As Process

    Public Sub New()
        Dim Ordner As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(Ordner, "Beispiel", "start"))
            Ordner = Path.GetDirectoryName(Ordner.TrimEnd("/"c))
        Loop
        Start = Process.Start(New ProcessStartInfo("bash", Path.Combine(Ordner, "Beispiel", "start") & " " & Port) With {.UseShellExecute = False})
        For Versuch As Integer = 1 To 120
            Try
                Call New WebClient().DownloadString(Adresse)
                Exit Sub
            Catch Fehler As WebException
                Threading.Thread.Sleep(500)
            End Try
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Process.Start("kill", "-TERM " & Start.Id).WaitForExit()
        Start.WaitForExit(10000)
    End Sub

End Class

''' <summary>
''' One visitor of the example page: each Senden posts the form back with the page's own hidden
''' fields and the given inputs, as a browser does.
''' </summary>
Public Class Besucher

    Public Seite As String = New WebClient().DownloadString(Beispielserver.Adresse)

    Public Function Senden(ByVal ParamArray Eingaben() As String) As String
        Dim Felder As New NameValueCollection
        For Each Feld As Match In Regex.Matches(Seite, "<input type=""hidden"" name=""([^""]+)"" id=""[^""]*"" value=""([^""]*)""")
            Felder(Feld.Groups(1).Value) = Feld.Groups(2).Value
        Next
        For I As Integer = 0 To Eingaben.Length - 1 Step 2
            Felder(Eingaben(I)) = Eingaben(I + 1)
        Next
        Seite = Text.Encoding.UTF8.GetString(New WebClient().UploadValues(Beispielserver.Adresse, Felder))
        Return Seite
    End Function

End Class
