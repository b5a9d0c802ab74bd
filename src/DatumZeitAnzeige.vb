' Writes a date, a time or both as text inside a span, using either the current system time or a
' fixed value. SystemDatumZeit and DatumZeit switch each other: setting a fixed time turns off the
' system clock, and turning the clock on resets the fixed value. Render picks the time source,
' then writes the date part, a separator and the time part, following the two format enums and
' Nebeneinander. Date and time strings follow the current culture's short and long patterns.
Imports System.ComponentModel
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls


''' <summary>
''' Asks for partial output caching for 10 seconds, varying by every query parameter, and links
''' DatumZeitAnzeigeDesign as the design-time designer.
''' </summary>
<PartialCaching(10, "*", "", ""), _
Designer(GetType(DatumZeitAnzeigeDesign))> _
Public Class DatumZeitAnzeige
    Inherits WebControl
    Public Enum UhrzeitFormatType As Byte
        Keine = 0
        Kurzformat = 1
        Langformat = 2
    End Enum
    Public Enum DatumFormatType As Byte
        Keine = 0
        Kurzformat = 1
        Langformat = 2
    End Enum

    ''' <summary>
    ''' The default True makes Render use Now until DatumZeit is assigned.
    ''' </summary>
    Private _SystemDatumZeit As Boolean = True
    Private _DatumZeit As DateTime
    Private _Nebeneinander As Boolean = True
    Private _UhrzeitFormat As UhrzeitFormatType = UhrzeitFormatType.Kurzformat
    Private _DatumFormat As DatumFormatType = DatumFormatType.Kurzformat

    <Bindable(False), Category("Darstellung"), DefaultValue(True), Description("Gibt an ob automatisch die aktuelle Systemzeit verwendet werden soll, oder der manuell gesetzte Wert.")> _
    Public Property SystemDatumZeit() As Boolean
        Get
            Return _SystemDatumZeit
        End Get
        Set(ByVal Wert As Boolean)
            ' Setting DatumZeit calls back into this setter with False, which sets the field to
            ' False for a moment. The next line then stores True, so the end state is the system
            ' clock with DatumZeit at MinValue.
            If Wert Then DatumZeit = System.DateTime.MinValue
            _SystemDatumZeit = Wert
        End Set
    End Property

    <Category("Daten"), Description("Datums- und Zeitwert"), Bindable(True)> _
    Public Property DatumZeit() As DateTime
        Get
            Return _DatumZeit
        End Get
        Set(ByVal Wert As DateTime)
            ' Assigning any time, even MinValue, switches the control to that fixed value.
            SystemDatumZeit = False
            _DatumZeit = Wert
        End Set
    End Property

    <Category("Darstellung"), DefaultValue(True), Description("Gibt die Ausrichtung von Datum und Uhrzeit zueinander an.")> _
    Public Property Nebeneinander() As Boolean
        Get
            Return _Nebeneinander
        End Get
        Set(ByVal Wert As Boolean)
            _Nebeneinander = Wert
        End Set
    End Property

    <Category("Darstellung"), DefaultValue(UhrzeitFormatType.Kurzformat), Description("Format der Uhrzeit")> _
    Public Property UhrzeitFormat() As UhrzeitFormatType
        Get
            Return _UhrzeitFormat
        End Get
        Set(ByVal Wert As UhrzeitFormatType)
            _UhrzeitFormat = Wert
        End Set
    End Property

    <Category("Darstellung"), DefaultValue(DatumFormatType.Kurzformat), Description("Anzeigeformat des Datums")> _
    Public Property DatumsAnzeige() As DatumFormatType
        Get
            Return _DatumFormat
        End Get
        Set(ByVal Wert As DatumFormatType)
            _DatumFormat = Wert
        End Set
    End Property

    Protected Overrides Sub Render(ByVal Ausgabe As System.Web.UI.HtmlTextWriter)
        Dim DieZeit As Date
        If SystemDatumZeit Then
            DieZeit = Now
        Else
            DieZeit = DatumZeit
        End If

        ' WriteBeginTag leaves the tag open, so the closing ">" is written by hand. No attributes
        ' are written between the two.
        Ausgabe.WriteBeginTag("span")
        Ausgabe.Write(">"c)
        If DatumsAnzeige = DatumFormatType.Kurzformat Then
            Ausgabe.Write(DieZeit.ToShortDateString)
        ElseIf DatumsAnzeige = DatumFormatType.Langformat Then
            Ausgabe.Write(DieZeit.ToLongDateString)
        End If

        ' The separator appears only when both parts are shown. Example: a short date with a long
        ' time and Nebeneinander False gives the date, then <br>, then the long time.
        If DatumsAnzeige <> DatumFormatType.Keine And UhrzeitFormat <> UhrzeitFormatType.Keine Then
            If Nebeneinander Then
                Ausgabe.Write("&nbsp;")
            Else
                Ausgabe.Write("<br>")
            End If
        End If

        If UhrzeitFormat = UhrzeitFormatType.Kurzformat Then
            Ausgabe.Write(DieZeit.ToShortTimeString)
        ElseIf UhrzeitFormat = UhrzeitFormatType.Langformat Then
            Ausgabe.Write(DieZeit.ToLongTimeString)
        End If

        Ausgabe.WriteEndTag("span")
    End Sub
End Class
