Imports System.Globalization
Imports System.Threading

''' <summary>
''' Renders each control with RenderControl, as the page does, and checks its HTML.
''' </summary>
Public Class SteuerelementeTests

    ''' <summary>
    ''' Leaves out the automatic names of unnamed text boxes, which depend on the order of the children.
    ''' </summary>
    Private Shared Function HtmlOhneAutoNamen(ByVal C As Control) As String
        Return Text.RegularExpressions.Regex.Replace(Html(C), " name(=""(\w+\$)?ctl\d+"")?", "")
    End Function

    Private Shared Function Html(ByVal C As Control) As String
        ' FindControl builds the children first, as the page's PreRender does.
        C.FindControl("-")
        Dim S As New StringWriter
        C.RenderControl(New HtmlTextWriter(S))
        Return S.ToString().Replace(vbCrLf, vbLf)
    End Function

    <Fact>
    Public Sub EinfachesControl_SchreibtTextInSpan()
        Dim C As New EinfachesControl With {.ID = "e1", .CssClass = "k", .Text = "Hallo"}
        Assert.Equal("<span id=""e1"" class=""k"">Hallo</span>", Html(C))
    End Sub

    <Fact>
    Public Sub Marquee_SchreibtText()
        Assert.Equal("<marquee>Lauf</marquee>", Html(New Marquee With {.Text = "Lauf"}))
    End Sub

    <Fact>
    Public Sub DatumZeitAnzeige_FormateUndTrenner()
        Dim Vorher As CultureInfo = Thread.CurrentThread.CurrentCulture
        Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
        Try
            Dim D As New DatumZeitAnzeige
            D.DatumZeit = New Date(2024, 3, 5, 14, 7, 9)
            Assert.False(D.SystemDatumZeit)
            Assert.Equal("<span>05.03.2024<br>14:07</span>", Html(D))
            D.Nebeneinander = True
            D.DatumsAnzeige = DatumZeitAnzeige.DatumFormatType.Langformat
            D.UhrzeitFormat = DatumZeitAnzeige.UhrzeitFormatType.Langformat
            Assert.Equal("<span>Dienstag, 5. März 2024&nbsp;14:07:09</span>", Html(D))
            D.DatumsAnzeige = DatumZeitAnzeige.DatumFormatType.Keine
            Assert.Equal("<span>14:07:09</span>", Html(D))
            D.DatumsAnzeige = DatumZeitAnzeige.DatumFormatType.Kurzformat
            D.UhrzeitFormat = DatumZeitAnzeige.UhrzeitFormatType.Keine
            Assert.Equal("<span>05.03.2024</span>", Html(D))
        Finally
            Thread.CurrentThread.CurrentCulture = Vorher
        End Try
    End Sub

    <Fact>
    Public Sub ErweiterteDropDownList_Beschriftungspositionen()
        Dim L As New ErweiterteDropDownList With {.ID = "d", .Label = "Land", .LabelStyle = "titel", .DropDownListStyle = "liste"}
        L.Items.Add("CH")
        Dim Liste As String = "<select name=""d"" id=""d"" class=""liste"">" & vbLf & vbTab & "<option value=""CH"">CH</option>" & vbLf & vbLf & "</select>"
        Dim Beschriftung As String = "<span class=""titel"">Land</span>"
        L.LabelPosition = ErweiterteDropDownList.LabelPositionsType.Oben
        Assert.Equal(Beschriftung & "<br>" & Liste, Html(L))
        L.LabelPosition = ErweiterteDropDownList.LabelPositionsType.Links
        Assert.Equal(Beschriftung & "&nbsp;" & Liste, Html(L))
        L.LabelPosition = ErweiterteDropDownList.LabelPositionsType.Rechts
        Assert.Equal(Liste & "&nbsp;" & Beschriftung, Html(L))
    End Sub

    <Fact>
    Public Sub ErweiterteTextbox2_Beschriftungspositionen()
        Dim T As New ErweiterteTextbox2 With {.ID = "t", .Text = "x", .Label = "Tel", .LabelStyle = "titel", .TextboxStyle = "feld"}
        Dim Box As String = "<input type=""text"" value=""x"" name=""t"" id=""t"" class=""feld"" />"
        Dim Beschriftung As String = "<span class=""titel"">Tel</span>"
        T.LabelPosition = ErweiterteTextbox2.LabelPositionsType.Oben
        Assert.Equal(Beschriftung & "<br>" & Box, Html(T))
        T.LabelPosition = ErweiterteTextbox2.LabelPositionsType.Links
        Assert.Equal(Beschriftung & "&nbsp;" & Box, Html(T))
        T.LabelPosition = ErweiterteTextbox2.LabelPositionsType.Unten
        Assert.Equal(Box & "<br>" & Beschriftung, Html(T))
        T.LabelPosition = ErweiterteTextbox2.LabelPositionsType.Rechts
        Assert.Equal(Box & "&nbsp;" & Beschriftung, Html(T))
    End Sub

    <Fact>
    Public Sub BeschrifteteTextBox2_Beschriftungspositionen()
        Dim Erwartet() As String = {"B T", "B<br>T", "T B", "T<br>B"}
        For Ausrichtung As Integer = 0 To 3
            Dim C As New BeschrifteteTextBox2 With {.ID = "b", .Beschriftung = "Ort", .BeschriftungsStyle = "titel", .TextBoxText = "Bern", .TextBoxStyle = "feld"}
            C.BeschriftungsAusrichtung = Ausrichtung
            Assert.Equal(Erwartet(Ausrichtung).Replace("B", "<span class=""titel"">Ort</span>").Replace("T", "<input type=""text"" value=""Bern"" class=""feld"" />"), HtmlOhneAutoNamen(C))
        Next
    End Sub

    <Fact>
    Public Sub ZusammengesetzteTextBox_Beschriftungspositionen()
        Dim Erwartet() As String = {"B<br>T", "T<br>B", "T&nbsp;B", "B&nbsp;T"}
        For Ausrichtung As Integer = 0 To 3
            Dim C As New ZusammengesetzteTextBox With {.ID = "z", .Label = "Str", .Text = "Weg 1"}
            C.LabelAusrichtung = Ausrichtung
            Assert.Equal("<span id=""z"">" & Erwartet(Ausrichtung).Replace("B", "<span>Str</span>").Replace("T", "<input type=""text"" value=""Weg 1"" />") & "</span>", HtmlOhneAutoNamen(C))
        Next
    End Sub

    <Fact>
    Public Sub ErweiterteTextBox_LayoutOhnePflichtfeld()
        Dim Erwartet() As String = {"B&nbsp;T", "T&nbsp;B", "B<br>T", "T<br>B"}
        For Ausrichtung As Integer = 0 To 3
            Dim C As New ErweiterteTextBox With {.ID = "e", .Beschriftung = "PLZ", .Text = "123", .EingabeErforderlich = False, .EingabeFehltWarnung = "Fehlt!"}
            C.BeschriftungAusrichtung = Ausrichtung
            Assert.Equal("<span id=""e"">" & Erwartet(Ausrichtung).Replace("B", "<span>PLZ</span>").Replace("T", "<input type=""text"" value=""123"" name=""e$text1"" id=""e_text1"" />") & "</span>", Html(C))
        Next
    End Sub

    <Fact>
    Public Sub MeineTextBox_SchreibtBeschriftungUndText()
        Assert.Equal("TitelInhalt", Html(New MeineTextBox With {.Beschriftung = "Titel", .Text = "Inhalt"}))
    End Sub

    <Fact>
    Public Sub BeschrifteteListBox_BeschriftungTraegtNurIhreKlasse()
        Dim Erwartet() As String = {"B L", "B<br>L", "L B", "L<br>B"}
        For Ausrichtung As Integer = 0 To 3
            Dim C As New BeschrifteteListBox With {.ID = "l1", .CssClass = "liste", .BeschriftungsStyle = "titel", .Beschriftung = "Farbe"}
            C.BeschriftungsAusrichtung = Ausrichtung
            Assert.Equal(Erwartet(Ausrichtung).Replace("B", "<span class=""titel"">Farbe</span>").Replace("L", "<select name=""l1"" size=""4"" id=""l1"" class=""liste"">" & vbLf & vbLf & "</select>"), Html(C))
        Next
    End Sub

    <Fact>
    Public Sub BeschrifteteTextBox_Beschriftungspositionen()
        Dim Erwartet() As String = {"B T", "B<br>T", "T B", "T<br>B"}
        For Ausrichtung As Integer = 0 To 3
            Dim C As New BeschrifteteTextBox With {.ID = "n", .Text = "Max", .Beschriftung = "Name", .BeschriftungsStyle = "titel"}
            C.BeschriftungsAusrichtung = Ausrichtung
            Assert.Equal(Erwartet(Ausrichtung).Replace("B", "<span class=""titel"">Name</span>").Replace("T", "<input type=""text"" value=""Max"" name=""n"" id=""n"" />"), Html(C))
        Next
    End Sub

End Class
