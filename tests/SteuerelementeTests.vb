Imports System.Globalization
Imports System.Threading

''' <summary>
''' Renders each control with RenderControl, as the page does, and checks its HTML.
''' </summary>
Public Class SteuerelementeTests

    ''' <summary>
    ''' Renders the control that Neu makes for each alignment value and compares it with the
    ''' expected layout, in which {0} stands for the caption and {1} for the input. The automatic names
    ''' of unnamed text boxes are left out: they depend on the order of the children.
    ''' </summary>
    Private Shared Sub PruefeAusrichtungen(ByVal Neu As Func(Of Integer, Control), ByVal Erwartet() As String, ByVal B As String, ByVal T As String, Optional ByVal Huelle As String = "{0}")
        For Ausrichtung As Integer = 0 To Erwartet.Length - 1
            ' The pattern removes " name" when it is bare or when it holds an automatic name. For
            ' example, ` name="z$ctl01"` is removed because it matches ctl plus digits with an
            ' optional "z$" prefix. ` name="t"` stays, because the optional group fails and the
            ' lookahead then meets "=" instead of a space, slash or ">".
            Dim Ergebnis As String = Text.RegularExpressions.Regex.Replace(Html(Neu(Ausrichtung)), " name(=""(\w+\$)?ctl\d+"")?(?=[ />])", "")
            ' Huelle wraps the filled layout and defaults to "{0}", which leaves it unchanged. For
            ' example, with layout "{1}&nbsp;{0}" the input comes first, then &nbsp;, then the
            ' caption span.
            Assert.Equal(String.Format(Huelle, String.Format(Erwartet(Ausrichtung), B, T)), Ergebnis)
        Next
    End Sub

    Private Shared Function Html(ByVal C As Control) As String
        ' FindControl builds the children first, as the page's PreRender does.
        C.FindControl("-")
        Dim S As New StringWriter
        C.RenderControl(New HtmlTextWriter(S))
        ' Line breaks are reduced to LF, so the expected strings can use vbLf whatever newline the
        ' writer emits.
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
        ' de-DE fixes the day-first short date and the German long date with "März". The Finally
        ' block restores the previous culture for later tests on this thread.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
        Try
            Dim D As New DatumZeitAnzeige
            D.DatumZeit = New Date(2024, 3, 5, 14, 7, 9)
            ' The expected strings all show the assigned DatumZeit, which they can only do while
            ' SystemDatumZeit is off.
            Assert.False(D.SystemDatumZeit)
            ' By default the short date and the time without seconds are joined by &nbsp;.
            Assert.Equal("<span>05.03.2024&nbsp;14:07</span>", Html(D))
            D.Nebeneinander = False
            D.DatumsAnzeige = DatumZeitAnzeige.DatumFormatType.Langformat
            D.UhrzeitFormat = DatumZeitAnzeige.UhrzeitFormatType.Langformat
            ' Turning Nebeneinander off puts <br> between the parts. The long time format adds
            ' seconds.
            Assert.Equal("<span>Dienstag, 5. März 2024<br>14:07:09</span>", Html(D))
            D.DatumsAnzeige = DatumZeitAnzeige.DatumFormatType.Keine
            ' Keine drops the date and its separator, leaving only the time.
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
        ' The lambda receives the alignment index. Three layouts are given, so indices 0 to 2 are
        ' checked.
        PruefeAusrichtungen(Function(A)
                                Dim L As New ErweiterteDropDownList With {.ID = "d", .Label = "Land", .LabelStyle = "titel", .DropDownListStyle = "liste", .LabelPosition = A}
                                L.Items.Add("CH")
                                Return L
                            End Function, {"{0}<br>{1}", "{1}&nbsp;{0}", "{0}&nbsp;{1}"}, "<span class=""titel"">Land</span>",
                            "<select name=""d"" id=""d"" class=""liste"">" & vbLf & vbTab & "<option value=""CH"">CH</option>" & vbLf & vbLf & "</select>")
    End Sub

    <Fact>
    Public Sub ErweiterteTextbox2_Beschriftungspositionen()
        ' Four layouts are checked here. Index 1 puts the input above the caption with <br>.
        PruefeAusrichtungen(Function(A) New ErweiterteTextbox2 With {.ID = "t", .Text = "x", .Label = "Fon", .LabelStyle = "titel", .TextboxStyle = "feld", .LabelPosition = A},
                            {"{0}<br>{1}", "{1}<br>{0}", "{1}&nbsp;{0}", "{0}&nbsp;{1}"}, "<span class=""titel"">Fon</span>", "<input type=""text"" value=""x"" name=""t"" id=""t"" class=""feld"" />")
    End Sub

    <Fact>
    Public Sub BeschrifteteTextBox2_Beschriftungspositionen()
        ' The expected input has no name, because its automatic ctl name is stripped before
        ' comparing.
        PruefeAusrichtungen(Function(A) New BeschrifteteTextBox2 With {.ID = "b", .Beschriftung = "Ort", .BeschriftungsStyle = "titel", .TextBoxText = "Bern", .TextBoxStyle = "feld", .BeschriftungsAusrichtung = A},
                            {"{0} {1}", "{0}<br>{1}", "{1} {0}", "{1}<br>{0}"}, "<span class=""titel"">Ort</span>", "<input type=""text"" value=""Bern"" class=""feld"" />")
    End Sub

    <Fact>
    Public Sub ZusammengesetzteTextBox_Beschriftungspositionen()
        PruefeAusrichtungen(Function(A) New ZusammengesetzteTextBox With {.ID = "z", .Label = "Str", .Text = "Weg 1", .LabelAusrichtung = A},
                            {"{0}<br>{1}", "{1}<br>{0}", "{1}&nbsp;{0}", "{0}&nbsp;{1}"}, "<span>Str</span>", "<input type=""text"" value=""Weg 1"" />", "<span id=""z"">{0}</span>")
        ' With nothing set, the default text is rendered with its "<" encoded as &lt;.
        Assert.Contains("value=""&lt;Bitte eingeben>""", Html(New ZusammengesetzteTextBox))
    End Sub

    <Fact>
    Public Sub GesendeteEingabe_ErreichtTextEigenschaften()
        Dim Z As New ZusammengesetzteTextBox
        Dim B As New BeschrifteteTextBox2 With {.TextBoxText = "Bern"}
        ' "ctl01" is the automatic ID of the second child, so the lookup depends on the children's
        ' order. The cast requires that child to handle post data.
        For Each Feld As IPostBackDataHandler In {Z.FindControl("ctl01"), B.FindControl("ctl01")}
            ' As the page does: the posted value is loaded, then the change is raised.
            If Feld.LoadPostData("f", New Specialized.NameValueCollection From {{"f", "Genf"}}) Then Feld.RaisePostDataChangedEvent()
        Next
        ' The value posted to the inner box must reach the outer Text and TextBoxText properties.
        Assert.Equal("Genf", Z.Text)
        Assert.Equal("Genf", B.TextBoxText)
    End Sub

    <Fact>
    Public Sub ErweiterteTextBox_LayoutOhnePflichtfeld()
        ' With EingabeErforderlich off, no warning appears. The inner box keeps its explicit ID,
        ' so the name e$text1 and the id e_text1 survive the regex.
        PruefeAusrichtungen(Function(A) New ErweiterteTextBox With {.ID = "e", .Beschriftung = "PLZ", .Text = "123", .EingabeErforderlich = False, .EingabeFehltWarnung = "Fehlt!", .BeschriftungAusrichtung = A},
                            {"{0}&nbsp;{1}", "{1}&nbsp;{0}", "{0}<br>{1}", "{1}<br>{0}"}, "<span>PLZ</span>", "<input type=""text"" value=""123"" name=""e$text1"" id=""e_text1"" />", "<span id=""e"">{0}</span>")
        ' Without a Beschriftung, the caption shows "Beschriftung" in a span nested inside the
        ' outer one.
        Assert.StartsWith("<span><span>Beschriftung</span>", Html(New ErweiterteTextBox With {.EingabeErforderlich = False}))
    End Sub

    <Fact>
    Public Sub MeineTextBox_SchreibtBeschriftungUndText()
        ' No markup is expected: the caption and the text are written directly one after the
        ' other.
        Assert.Equal("TitelInhalt", Html(New MeineTextBox With {.Beschriftung = "Titel", .Text = "Inhalt"}))
    End Sub

    <Fact>
    Public Sub BeschrifteteListBox_BeschriftungTraegtNurIhreKlasse()
        ' CssClass must land on the select only, while the caption span carries only
        ' BeschriftungsStyle. Size 4 is expected on the select.
        PruefeAusrichtungen(Function(A) New BeschrifteteListBox With {.ID = "l1", .CssClass = "liste", .BeschriftungsStyle = "titel", .Beschriftung = "Farbe", .BeschriftungsAusrichtung = A},
                            {"{0} {1}", "{0}<br>{1}", "{1} {0}", "{1}<br>{0}"}, "<span class=""titel"">Farbe</span>", "<select name=""l1"" size=""4"" id=""l1"" class=""liste"">" & vbLf & vbLf & "</select>")
    End Sub

    <Fact>
    Public Sub BeschrifteteTextBox_Beschriftungspositionen()
        ' The name "n" is an explicit ID rather than an automatic name, so it stays in the output.
        PruefeAusrichtungen(Function(A) New BeschrifteteTextBox With {.ID = "n", .Text = "Max", .Beschriftung = "Name", .BeschriftungsStyle = "titel", .BeschriftungsAusrichtung = A},
                            {"{0} {1}", "{0}<br>{1}", "{1} {0}", "{1}<br>{0}"}, "<span class=""titel"">Name</span>", "<input type=""text"" value=""Max"" name=""n"" id=""n"" />")
    End Sub

End Class
