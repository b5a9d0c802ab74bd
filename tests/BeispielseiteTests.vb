''' <summary>
''' Round trips through Beispiel/Default.aspx, served by fastcgi-mono-server4 behind nginx.
''' </summary>
Public Class BeispielseiteTests
    Implements IClassFixture(Of Beispielserver)

    <Fact>
    Public Sub CountingButton_ZaehltKlicks()
        ' Each test builds its own Besucher, whose constructor issues the first GET, so every test
        ' starts from a fresh page and its own hidden fields.
        Dim B As New Besucher
        Assert.Contains("name=""Zaehlknopf"" value=""[0]""", B.Seite)
        ' The page from this first post is discarded. The next post sends "[1]" and expects "[2]"
        ' back, so the rendered value must be one above the posted one.
        B.Senden("Zaehlknopf", "[0]")
        Assert.Contains("name=""Zaehlknopf"" value=""[2]""", B.Senden("Zaehlknopf", "[1]"))
    End Sub

    <Fact>
    Public Sub PostbackCounter1_ZaehltPostBacks()
        Dim B As New Besucher
        B.Senden()
        ' The Besucher's initial GET is not expected to count: two posts must give 2. The
        ' assertion also fixes the markup between the Zaehler1 and Zaehler2 spans.
        Assert.Contains("<span id=""Zaehler1"" class=""titel"">Anzahl PostBacks = 2</span></p>" & vbLf & "    <p><span id=""Zaehler2"">", B.Senden())
    End Sub

    <Fact>
    Public Sub PostbackCounter2_MeldetFuenfUndZehnPostBacks()
        Dim B As New Besucher
        For N As Integer = 1 To 10
            Dim Seite As String = B.Senden()
            Assert.Contains("<span id=""Zaehler2"">Anzahl PostBacks = " & N & "</span>", Seite)
            ' Equal against N = 5 requires the message on the fifth page and its absence on each
            ' of the other nine, and likewise for ten below.
            Assert.Equal(N = 5, Seite.Contains("Fuenf PostBacks erreicht!"))
            Assert.Equal(N = 10, Seite.Contains("Zehn PostBacks erreicht!"))
        Next
    End Sub

    <Fact>
    Public Sub ErweiterteTextBox_WarntBeiFehlenderEingabe()
        Dim B As New Besucher
        ' Posting an empty PLZ must bring the warning. A later post with a value must echo it into
        ' Plz$text1 and drop the warning.
        Assert.Contains("Bitte eine PLZ eingeben!", B.Senden("Zaehlknopf", "[0]", "Plz$text1", ""))
        Dim Seite As String = B.Senden("Zaehlknopf", "[1]", "Plz$text1", "12345")
        Assert.Contains("value=""12345"" name=""Plz$text1""", Seite)
        Assert.DoesNotContain("Bitte eine PLZ eingeben!", Seite)
    End Sub

    <Fact>
    Public Sub TextBoxen_BehaltenEingabe()
        Dim B As New Besucher
        ' Each posted value must come back as the value of the input with that name.
        Dim Seite As String = B.Senden("Name", "Max", "Ort$ctl01", "Genf", "Strasse$ctl01", "Ring 2")
        Assert.Contains("<span class=""titel"">Name</span> <input type=""text"" value=""Max"" name=""Name"" id=""Name"" />", Seite)
        Assert.Contains("<input type=""text"" value=""Genf"" name=""Ort$ctl01"" />", Seite)
        Assert.Contains("<input type=""text"" value=""Ring 2"" name=""Strasse$ctl01"" />", Seite)
    End Sub

End Class
