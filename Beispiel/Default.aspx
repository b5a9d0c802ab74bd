<%@ Page Language="C#" Inherits="Beispiel.Startseite" %>
<%@ Register TagPrefix="zz" Namespace="ZalmeZo.WebSteuerelemente" Assembly="ZalmeZoWebSteuerelemente" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>ZalmeZo.WebSteuerelemente</title>
    <style>.titel { font-weight: bold; } .liste { width: 10em; }</style>
</head>
<body>
<form id="Formular" runat="server">
    <p><asp:Label ID="Meldung" runat="server" EnableViewState="false" ForeColor="Green" /></p>
    <p><zz:BeschrifteteListBox ID="Farben" runat="server" Beschriftung="Farbe" BeschriftungsStyle="titel" CssClass="liste" BeschriftungsAusrichtung="Oben">
        <asp:ListItem>Rot</asp:ListItem>
        <asp:ListItem>Gruen</asp:ListItem>
    </zz:BeschrifteteListBox></p>
    <p><zz:BeschrifteteTextBox ID="Name" runat="server" Beschriftung="Name" BeschriftungsStyle="titel" /></p>
    <p><zz:BeschrifteteTextBox2 ID="Ort" runat="server" Beschriftung="Ort" BeschriftungsStyle="titel" TextBoxText="Berlin" BeschriftungsAusrichtung="Oben" /></p>
    <p><zz:CountingButton ID="Zaehlknopf" runat="server" /></p>
    <p><zz:DatumZeitAnzeige ID="Jetzt" runat="server" DatumsAnzeige="Langformat" UhrzeitFormat="Langformat" Nebeneinander="true" /></p>
    <p><zz:EinfachesControl ID="Gruss" runat="server" Text="Hallo Welt" CssClass="titel" /></p>
    <p><zz:ErweiterteDropDownList ID="Land" runat="server" Label="Land" LabelStyle="titel" LabelPosition="Oben">
        <asp:ListItem>Deutschland</asp:ListItem>
        <asp:ListItem>Schweiz</asp:ListItem>
    </zz:ErweiterteDropDownList></p>
    <p><zz:ErweiterteTextBox ID="Plz" runat="server" Beschriftung="PLZ" EingabeFehltWarnung="Bitte eine PLZ eingeben!" ForeColor="Red" /></p>
    <p><zz:ErweiterteTextbox2 ID="Telefon" runat="server" Label="Telefon" LabelStyle="titel" LabelPosition="Rechts" /></p>
    <p><zz:Marquee ID="Laufschrift" runat="server" Text="Willkommen bei ZalmeZo" /></p>
    <p><zz:MeineTextBox ID="Meine" runat="server" Beschriftung="Titel: " Text="Inhalt" /></p>
    <p><zz:PostbackCounter1 ID="Zaehler1" runat="server" CssClass="titel" /></p>
    <p><zz:PostbackCounter2 ID="Zaehler2" runat="server" OnFuenfPostBacks="FuenfPostBacks_Erreicht" OnZehnPostBacks="ZehnPostBacks_Erreicht" /></p>
    <p><zz:ZusammengesetzteTextBox ID="Strasse" runat="server" Label="Strasse" Text="Hauptstr. 1" LabelAusrichtung="links" /></p>
</form>
</body>
</html>
