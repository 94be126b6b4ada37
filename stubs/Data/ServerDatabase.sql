-- Stand-in for the SQL Server database CS<Kunde>, which can't be had here: the tables the program, the download and
-- the report classes read, with a small sample. Win_* and View* are per-login views (BenutzerID, VertreterID added).
-- Column types are the SQL Server names DownloadForm.GetTable knows. Built by ServerDatabase.Build.
PRAGMA journal_mode = WAL;

-- Logins, representatives and their assignment (Gewaehlt = ticked in the download dialog)
CREATE TABLE Win_Benutzer (BenutzerID int, BenutzerName nvarchar(50), BenutzerPasswort nvarchar(50), BenutzerVollName nvarchar(100),
  IstGesperrt bit, EinProdBerProAuftrag bit, PreiseAendern bit, VerfuegbarkeitsCheckErzwingen bit, ZeigeLfzBis bit, BildFarbenformat int);
INSERT INTO Win_Benutzer VALUES (1, 'anna', 'anna-pw', 'Anna Adler', 0, 0, 1, 0, 1, 4), (2, 'bert', 'bert-pw', 'Bert Berger', 1, 0, 0, 0, 1, 4);
CREATE VIEW Benutzer AS SELECT * FROM Win_Benutzer;
CREATE TABLE Vertreter (VertreterID int, Name1 nvarchar(100), Email nvarchar(100), Telefon nvarchar(30));
INSERT INTO Vertreter VALUES (1, 'Max Muster', 'max@example.com', '+49 40 123456'), (2, 'Lea Lorenz', 'lea@example.com', '+43 1 654321');
CREATE TABLE Win_BenutzerVertreter (BenutzerID int, VertreterID int, Gewaehlt bit, LetzterDownloadStart datetime);
INSERT INTO Win_BenutzerVertreter VALUES (1, 1, 1, NULL), (1, 2, 0, NULL);
CREATE VIEW Win_VertreterBenutzer AS SELECT * FROM Win_BenutzerVertreter;
CREATE VIEW Win_Vertreter AS SELECT bv.BenutzerID, bv.Gewaehlt, v.* FROM Vertreter v JOIN Win_BenutzerVertreter bv ON bv.VertreterID = v.VertreterID;

-- Settings (isZippedDownload reads the first two columns of Settings) and texts
CREATE TABLE Settings (SettingName nvarchar(100), SettingValue nvarchar(255), SettingHeader nvarchar(100));
INSERT INTO Settings VALUES ('ZippedDownload', '0', 'Download'), ('ShowVKPreis', '1', 'Anzeige'), ('ShowEKPreis', '1', 'Anzeige'),
  ('KopfTerminAbFilter', '0', 'Filter'), ('EnableLieferKWUsing', '0', 'Liefertermine'), ('UseArtikel_Groessentexte', '1', 'Positionen'),
  ('SignatureNeeded', '0', 'Senden'), ('FilterColumn1Name', 'ProduktbereichText', 'Filter'), ('FilterColumn2Name', 'Artikelgruppe', 'Filter'),
  ('FilterColumn3Name', 'Farbe', 'Filter');
CREATE VIEW Win_Settings AS SELECT bv.BenutzerID, bv.VertreterID, s.* FROM Settings s, Win_BenutzerVertreter bv;
CREATE TABLE TextTable (ID int, LANG nvarchar(5), TEXT nvarchar(255));
INSERT INTO TextTable VALUES
  (20, 'GE', 'Abbrechen'), (20, 'EN', 'Cancel'), (21, 'GE', 'OK'), (21, 'EN', 'OK'), (36, 'GE', 'Fehler'), (36, 'EN', 'Error'),
  (39, 'GE', 'Aufträge'), (39, 'EN', 'Orders'), (41, 'GE', 'Daten herunterladen'), (41, 'EN', 'Download data'),
  (42, 'GE', 'Bilder herunterladen'), (42, 'EN', 'Download images'), (85, 'GE', 'Hinweis'), (85, 'EN', 'Note'),
  (88, 'GE', 'Mengen'), (88, 'EN', 'Quantities'), (89, 'GE', 'Position'), (89, 'EN', 'Position'), (95, 'GE', 'Lieferbar ab'), (95, 'EN', 'Available from'),
  (110, 'GE', 'Produktbereich'), (110, 'EN', 'Product range'), (111, 'GE', 'Artikelgruppe'), (111, 'EN', 'Article group'), (123, 'GE', 'Preise'), (123, 'EN', 'Prices'), (138, 'GE', 'Der Druck ist fehlgeschlagen.'), (138, 'EN', 'Printing failed.'),
  (148, 'GE', 'Bemerkung'), (148, 'EN', 'Remark'), (149, 'GE', 'EK gesamt'), (149, 'EN', 'Total cost'), (150, 'GE', 'Kundenartikel'), (150, 'EN', 'Customer article'),
  (161, 'GE', 'Name'), (161, 'EN', 'Name'), (167, 'GE', 'Land'), (167, 'EN', 'Country'), (168, 'GE', 'PLZ/Ort'), (168, 'EN', 'Postcode/City'),
  (169, 'GE', 'Straße'), (169, 'EN', 'Street'), (171, 'GE', 'USt-ID'), (171, 'EN', 'VAT ID'), (172, 'GE', 'Telefon'), (172, 'EN', 'Phone'),
  (173, 'GE', 'E-Mail'), (173, 'EN', 'E-mail'), (174, 'GE', 'Mobil'), (174, 'EN', 'Mobile'), (175, 'GE', 'Telefax'), (175, 'EN', 'Fax'),
  (176, 'GE', 'Liefername 1'), (176, 'EN', 'Delivery name 1'), (177, 'GE', 'Lieferbemerkung'), (177, 'EN', 'Delivery remark'),
  (178, 'GE', 'Lieferland'), (178, 'EN', 'Delivery country'), (179, 'GE', 'Liefername 2'), (179, 'EN', 'Delivery name 2'),
  (181, 'GE', 'Lieferstraße'), (181, 'EN', 'Delivery street'), (182, 'GE', 'Rechnungsname 1'), (182, 'EN', 'Invoice name 1'),
  (183, 'GE', 'Rechnungsbemerkung'), (183, 'EN', 'Invoice remark'), (184, 'GE', 'Rechnungsland'), (184, 'EN', 'Invoice country'),
  (185, 'GE', 'Rechnungsname 2'), (185, 'EN', 'Invoice name 2'), (187, 'GE', 'Rechnungsstraße'), (187, 'EN', 'Invoice street'),
  (196, 'GE', 'Kundennr.'), (196, 'EN', 'Customer no.'), (324, 'GE', 'Kundenauftrag'), (324, 'EN', 'Customer order'),
  (333, 'GE', 'Rabatt ändern'), (333, 'EN', 'Change discount'), (345, 'GE', 'Datum ändern'), (345, 'EN', 'Change date'),
  (346, 'GE', 'Artikel'), (346, 'EN', 'Article'), (351, 'GE', 'Größen'), (351, 'EN', 'Sizes'), (421, 'GE', 'VK gesamt'), (421, 'EN', 'Total price'),
  (422, 'GE', 'Menge gesamt'), (422, 'EN', 'Total quantity'), (424, 'GE', 'EK'), (424, 'EN', 'Cost'), (438, 'GE', 'Seite'), (438, 'EN', 'Page'),
  (439, 'GE', 'von'), (439, 'EN', 'of'), (473, 'GE', 'Rabatt'), (473, 'EN', 'Discount'), (487, 'GE', 'Summen'), (487, 'EN', 'Totals'),
  (493, 'GE', 'Seite'), (493, 'EN', 'Page'), (603, 'GE', 'Vertreter'), (603, 'EN', 'Representatives'), (604, 'GE', 'Herunterladen'), (604, 'EN', 'Download'),
  (607, 'GE', 'Neuer Auftrag'), (607, 'EN', 'New order'), (608, 'GE', 'Auftrag '), (608, 'EN', 'Order '), (609, 'GE', ' - Positionen'), (609, 'EN', ' - positions'),
  (610, 'GE', 'Stk'), (610, 'EN', 'Pcs'), (618, 'GE', 'Frage'), (618, 'EN', 'Question'), (624, 'GE', 'Drucken'), (624, 'EN', 'Print'),
  (699, 'GE', 'Positionsbemerkung'), (699, 'EN', 'Position remark'), (713, 'GE', 'Export'), (713, 'EN', 'Export'),
  (714, 'GE', 'Keine Daten zum Exportieren.'), (714, 'EN', 'No data to export.'), (715, 'GE', 'Export speichern'), (715, 'EN', 'Save export'),
  (716, 'GE', 'Exportdateien'), (716, 'EN', 'Export files'), (717, 'GE', 'Export abgebrochen.'), (717, 'EN', 'Export cancelled.'),
  (718, 'GE', 'Export fehlgeschlagen'), (718, 'EN', 'Export failed'), (719, 'GE', 'Die Datei konnte nicht geschrieben werden.'), (719, 'EN', 'The file could not be written.'),
  (720, 'GE', 'Export fertig'), (720, 'EN', 'Export done'), (721, 'GE', 'Der Export ist fehlgeschlagen.'), (721, 'EN', 'The export failed.'),
  (722, 'GE', 'Export erstellt. Datei öffnen?'), (722, 'EN', 'Export written. Open the file?'),
  (764, 'GE', 'Ein unterschriebener Auftrag kann nicht gelöscht werden.'), (764, 'EN', 'A signed order cannot be deleted.'),
  (765, 'GE', 'Auftrag wirklich löschen?'), (765, 'EN', 'Delete the order?'), (766, 'GE', 'Mit Positionen einfügen?'), (766, 'EN', 'Paste with positions?'),
  (767, 'GE', 'Ein unterschriebener Auftrag kann nicht geöffnet werden.'), (767, 'EN', 'A signed order cannot be opened.'),
  (910, 'GE', 'Der Gesamtrabatt darf 100 % nicht übersteigen.'), (910, 'EN', 'The total discount must not exceed 100 %.'),
  (1563, 'GE', 'Auftragsstatistik'), (1563, 'EN', 'Order statistics'), (1564, 'GE', 'Menge'), (1564, 'EN', 'Quantity'),
  (1565, 'GE', 'EK'), (1565, 'EN', 'Cost'), (1567, 'GE', 'VK'), (1567, 'EN', 'Price'), (1568, 'GE', 'VK'), (1568, 'EN', 'Price'),
  (2007, 'GE', 'Werbemittel'), (2007, 'EN', 'Advertising material'),
  (3006, 'GE', 'Sind Sie sicher, dass Sie alle gewählten Aufträge senden möchten?'), (3006, 'EN', 'Send all selected orders?');
-- What the PDF layouts of the sample's customers read (COMELEO, PROX, RENVALIA, JOKER, HUBERHOLDING30/40,
-- ALDEFEN30, the totals and the statistics): headings, labels, the month names and the size rows of the
-- HUBERHOLDING layout (1501-1510 the sizes of grid 1, 1511-1520 those of grid 2)
INSERT INTO TextTable VALUES
  (105, 'GE', 'Bezeichnung'), (105, 'EN', 'Description'), (113, 'GE', 'Menge'), (113, 'EN', 'Quantity'),
  (160, 'GE', 'Kundennummer'), (160, 'EN', 'Customer no.'), (215, 'GE', 'Vertreter'), (215, 'EN', 'Representative'),
  (309, 'GE', 'USt-IdNr.'), (309, 'EN', 'VAT ID'), (325, 'GE', 'Auftrag'), (325, 'EN', 'Order'), (372, 'GE', 'Datum'), (372, 'EN', 'Date'),
  (417, 'GE', 'Unterschrift'), (417, 'EN', 'Signature'), (445, 'GE', 'Pos.'), (445, 'EN', 'Pos.'), (446, 'GE', 'Farbe'), (446, 'EN', 'Colour'),
  (449, 'GE', 'Lieferung'), (449, 'EN', 'Delivery'), (460, 'GE', 'MwSt.'), (460, 'EN', 'VAT'), (461, 'GE', 'Gesamtbetrag'), (461, 'EN', 'Total amount'),
  (465, 'GE', 'Warenwert'), (465, 'EN', 'Goods value'), (471, 'GE', 'Lieferanschrift'), (471, 'EN', 'Delivery address'),
  (480, 'GE', 'Liefertermin'), (480, 'EN', 'Delivery date'), (740, 'GE', 'Auftragsbestätigung'), (740, 'EN', 'Order confirmation'),
  (741, 'GE', 'Auftrag Nr.'), (741, 'EN', 'Order no.'), (742, 'GE', 'Ihre Bestellnr.'), (742, 'EN', 'Your order no.'),
  (744, 'GE', 'Menge'), (744, 'EN', 'Quantity'), (745, 'GE', 'Stück'), (745, 'EN', 'Pieces'),
  (1000, 'GE', 'Auftragsbestätigung'), (1000, 'EN', 'Order confirmation'), (1001, 'GE', 'Datum'), (1001, 'EN', 'Date'),
  (1002, 'GE', 'Auftrag Nr.'), (1002, 'EN', 'Order no.'), (1003, 'GE', 'Liefertermin'), (1003, 'EN', 'Delivery'),
  (1004, 'GE', 'Gesamt'), (1004, 'EN', 'Total'), (1005, 'GE', 'Positionen'), (1005, 'EN', 'Positions'),
  (1050, 'GE', 'Januar'), (1050, 'EN', 'January'), (1051, 'GE', 'Februar'), (1051, 'EN', 'February'), (1052, 'GE', 'März'), (1052, 'EN', 'March'),
  (1053, 'GE', 'April'), (1053, 'EN', 'April'), (1054, 'GE', 'Mai'), (1054, 'EN', 'May'), (1055, 'GE', 'Juni'), (1055, 'EN', 'June'),
  (1056, 'GE', 'Juli'), (1056, 'EN', 'July'), (1057, 'GE', 'August'), (1057, 'EN', 'August'), (1058, 'GE', 'September'), (1058, 'EN', 'September'),
  (1059, 'GE', 'Oktober'), (1059, 'EN', 'October'), (1060, 'GE', 'November'), (1060, 'EN', 'November'), (1061, 'GE', 'Dezember'), (1061, 'EN', 'December'),
  (1500, 'GE', 'Größen'), (1500, 'EN', 'Sizes'), (1501, 'GE', 'S'), (1501, 'EN', 'S'), (1502, 'GE', 'M'), (1502, 'EN', 'M'), (1503, 'GE', 'L'), (1503, 'EN', 'L'),
  (1504, 'GE', 'XL'), (1504, 'EN', 'XL'), (1505, 'GE', 'XXL'), (1505, 'EN', 'XXL'), (1511, 'GE', '46'), (1511, 'EN', '46'), (1512, 'GE', '48'), (1512, 'EN', '48'),
  (1513, 'GE', '50'), (1513, 'EN', '50'), (1514, 'GE', '52'), (1514, 'EN', '52'), (2500, 'GE', 'Termin'), (2500, 'EN', 'Date'),
  (2501, 'GE', 'Größen'), (2501, 'EN', 'Sizes'), (5013, 'GE', 'Summe'), (5013, 'EN', 'Total');
CREATE VIEW Win_TextTable AS SELECT bv.BenutzerID, bv.VertreterID, t.* FROM TextTable t, Win_BenutzerVertreter bv;
CREATE TABLE Defaultlanguage (Kundeland nvarchar(5), Kundesprache nvarchar(5));
INSERT INTO Defaultlanguage VALUES ('DE', 'GE'), ('AT', 'GE');
CREATE TABLE KundenTexte (KundenID nvarchar(10), LANG nvarchar(5), [Row] int, Texte nvarchar(255));
INSERT INTO KundenTexte VALUES ('0', 'GE', 1, 'Muster Mode GmbH'), ('0', 'GE', 2, 'Hafenstraße 1, 20457 Hamburg'), ('0', 'GE', 3, 'Zahlbar in 30 Tagen netto'),
  ('0', 'GE', 4, 'Tel. +49 40 000000'), ('0', 'GE', 5, 'info@mustermode.example'), ('0', 'GE', 6, 'www.mustermode.example'),
  ('0', 'GE', 7, 'USt-IdNr. DE000000000'), ('0', 'GE', 8, 'Amtsgericht Hamburg HRB 00000'), ('0', 'GE', 9, 'Lieferung frei Haus ab 500 EUR Warenwert'),
  ('0', 'GE', 10, 'Es gelten unsere Allgemeinen Geschäftsbedingungen.');
CREATE VIEW Win_KundenTexte AS SELECT bv.BenutzerID, bv.VertreterID, t.* FROM KundenTexte t, Win_BenutzerVertreter bv;

-- Order types: both read the articles of Win_Artikel (locally Lager and Win_Artikel) and their price lists
CREATE TABLE AuftragsArten (AuftragsArtID int, AuftragsArtText nvarchar(50), AuftragsartTextID int, ArtikelTabelle nvarchar(50), PreislistenTabelle nvarchar(50),
  PreislistenVKTabelle nvarchar(50), ClientArtikelTable nvarchar(50), ClientPreislisteTable nvarchar(50), ClientPreislisteVKTable nvarchar(50), PosDateFormat int,
  UseLfzKW int, UseSortiment int, UseVerfuegbarkeit int, UseProduktbereiche int, UsePreislisteFromDate int, DefaultKundePreisliste nvarchar(10), SortIndex int);
INSERT INTO AuftragsArten VALUES
  (1, 'Sofortauftrag', 329, 'Win_Artikel', 'Win_ArtikelPreislisten', 'Win_ArtikelPreislistenVK', 'Lager', 'Win_ArtikelPreislisten', 'Win_ArtikelPreislistenVK', 0, 0, 0, 1, 1, 0, 'A', 1),
  (2, 'Terminauftrag', 330, 'Win_Artikel', 'Win_ArtikelPreislisten', 'Win_ArtikelPreislistenVK', 'Win_Artikel', 'Win_ArtikelPreislisten', 'Win_ArtikelPreislistenVK', 0, 0, 0, 0, 1, 0, 'A', 2);
CREATE VIEW Win_AuftragsArten AS SELECT bv.BenutzerID, bv.VertreterID, a.* FROM AuftragsArten a, Win_BenutzerVertreter bv;
-- Received orders: the 69 columns of an order (the program reads the discount version off their number) and its positions
CREATE TABLE Auftraege (AuftragsID int, MandantID int, MandantText nvarchar(255), BenutzerID int, BenutzerVollName nvarchar(255), VertreterID nvarchar(255), VertreterVollName nvarchar(255), Auftragsdatum datetime, AuftragsartID int, AuftragsartText nvarchar(255), AuftragLagerID int, AuftragLagerText nvarchar(255), Saison nvarchar(255), Kundenauftrag nvarchar(255), Valuta int, TerminAb datetime, TerminBis datetime, NichtLiefernVor datetime, Signatur nvarchar(255), Provision decimal(18,4), VersandartID int, VersandartText nvarchar(255), Bemerkung nvarchar(255), AuftragsText01 nvarchar(255), AuftragsText02 nvarchar(255), AuftragsText03 nvarchar(255), AuftragsText04 nvarchar(255), AuftragsText05 nvarchar(255), StatusID int, StatusText nvarchar(255), ProduktbereichID int, ProduktbereichText nvarchar(255), KundenID int, KundePreisliste nvarchar(255), KundeWaehrung nvarchar(255), KundeRabatt decimal(18,4), KundeName1 nvarchar(255), KundeName2 nvarchar(255), KundeName3 nvarchar(255), KundeStrasse nvarchar(255), KundePLZ nvarchar(255), KundeOrt nvarchar(255), KundeLaendercode nvarchar(255), KundeLand nvarchar(255), KundeTelefon nvarchar(255), KundeMobil nvarchar(255), KundeTelefax nvarchar(255), KundeEmail nvarchar(255), KundeUstID nvarchar(255), KundeZahlungsbedingung1 nvarchar(255), KundeZahlungsbedingung2 nvarchar(255), KundeZahlungsbedingung3 nvarchar(255), KundeBemerkung nvarchar(255), RechnungName1 nvarchar(255), RechnungName2 nvarchar(255), RechnungStrasse nvarchar(255), RechnungPLZ nvarchar(255), RechnungOrt nvarchar(255), RechnungLand nvarchar(255), RechnungBemerkung nvarchar(255), LieferName1 nvarchar(255), LieferName2 nvarchar(255), LieferStrasse nvarchar(255), LieferPLZ nvarchar(255), LieferOrt nvarchar(255), LieferLand nvarchar(255), LieferBemerkung nvarchar(255), Rabatt decimal(18,4), Signaturdaten image);
CREATE TABLE Auftragspositionen (BenutzerID int, AuftragspositionID int, AuftragsID int, Artikel nvarchar(30), Artikelgruppe nvarchar(30), ProduktbereichID int, Bezeichnung1 nvarchar(255), Farbnummer int, Farbe nvarchar(50), EKPreis decimal(18,4), VKPreis decimal(18,4), LfzAb datetime, LfzBis datetime, LfzKW nvarchar(10), Kundenartikel nvarchar(50), Positionsbemerkung nvarchar(255), AnzahlSortimente int, ME01 int, ME02 int, ME03 int, ME04 int, ME05 int, ME06 int, ME07 int, ME08 int, ME09 int, ME10 int, ME11 int, ME12 int, ME13 int, ME14 int, ME15 int, ME16 int, ME17 int, ME18 int, ME19 int, PR01 decimal(18,4), PR02 decimal(18,4), PR03 decimal(18,4), PR04 decimal(18,4), PR05 decimal(18,4), PR06 decimal(18,4), PR07 decimal(18,4), PR08 decimal(18,4), PR09 decimal(18,4), PR10 decimal(18,4), PR11 decimal(18,4), PR12 decimal(18,4), PR13 decimal(18,4), PR14 decimal(18,4), PR15 decimal(18,4), PR16 decimal(18,4), PR17 decimal(18,4), PR18 decimal(18,4), PR19 decimal(18,4), Rabatt1Type nvarchar(5), Rabatt1Value decimal(18,4), Rabatt2Type nvarchar(5), Rabatt2Value decimal(18,4), Rabatt3Type nvarchar(5), Rabatt3Value decimal(18,4), Rabatt4Type nvarchar(5), Rabatt4Value decimal(18,4), Rabatt5Type nvarchar(5), Rabatt5Value decimal(18,4));

-- Articles: two articles, three colours, sizes, stock (LA), delivery dates and weeks
CREATE TABLE Artikel (Artikel nvarchar(30), Artikelgruppe nvarchar(30), Farbnummer int, Farbe nvarchar(50),
  Bezeichnung1 nvarchar(100), Bezeichnung2 nvarchar(100) DEFAULT '', Bezeichnung3 nvarchar(100) DEFAULT '', Bezeichnung4 nvarchar(100) DEFAULT '',
  ArtikelText01 nvarchar(255) DEFAULT '', ArtikelText02 nvarchar(255) DEFAULT '', ArtikelText03 nvarchar(255) DEFAULT '', ArtikelText04 nvarchar(255) DEFAULT '', ArtikelText05 nvarchar(255) DEFAULT '',
  ProduktbereichID int, ProduktbereichText nvarchar(50), Suchfilter1 nvarchar(50), Suchfilter2 nvarchar(50), Suchfilter3 nvarchar(50), SuchfilterBarcode nvarchar(20) DEFAULT '',
  Saison nvarchar(10), LfzAb datetime, LfzBis datetime, LfzKW nvarchar(10), LfzText nvarchar(50), GroessenrasterID int,
  GR01 nvarchar(10) DEFAULT '', GR02 nvarchar(10) DEFAULT '', GR03 nvarchar(10) DEFAULT '', GR04 nvarchar(10) DEFAULT '', GR05 nvarchar(10) DEFAULT '',
  GR06 nvarchar(10) DEFAULT '', GR07 nvarchar(10) DEFAULT '', GR08 nvarchar(10) DEFAULT '', GR09 nvarchar(10) DEFAULT '', GR10 nvarchar(10) DEFAULT '',
  GR11 nvarchar(10) DEFAULT '', GR12 nvarchar(10) DEFAULT '', GR13 nvarchar(10) DEFAULT '', GR14 nvarchar(10) DEFAULT '', GR15 nvarchar(10) DEFAULT '',
  GR16 nvarchar(10) DEFAULT '', GR17 nvarchar(10) DEFAULT '', GR18 nvarchar(10) DEFAULT '', GR19 nvarchar(10) DEFAULT '',
  LA01 int DEFAULT 0, LA02 int DEFAULT 0, LA03 int DEFAULT 0, LA04 int DEFAULT 0, LA05 int DEFAULT 0, LA06 int DEFAULT 0, LA07 int DEFAULT 0, LA08 int DEFAULT 0, LA09 int DEFAULT 0,
  LA10 int DEFAULT 0, LA11 int DEFAULT 0, LA12 int DEFAULT 0, LA13 int DEFAULT 0, LA14 int DEFAULT 0, LA15 int DEFAULT 0, LA16 int DEFAULT 0, LA17 int DEFAULT 0, LA18 int DEFAULT 0,
  LAAnzahlSortimente int DEFAULT 1, Sortiment nvarchar(50) DEFAULT '', AnzahlSortimente int DEFAULT 0, Einheit nvarchar(10), Verkaufseinheit int, Mindestmenge int,
  EKPreis decimal(10,2), VKPreis decimal(10,2), Bild nvarchar(50), Bild02 nvarchar(50) DEFAULT '', Bild03 nvarchar(50) DEFAULT '');
INSERT INTO Artikel (Artikel, Artikelgruppe, Farbnummer, Farbe, Bezeichnung1, ArtikelText03, ProduktbereichID, ProduktbereichText, Suchfilter1, Suchfilter2, Suchfilter3,
  SuchfilterBarcode, Saison, LfzAb, LfzBis, LfzKW, LfzText, GroessenrasterID, GR01, GR02, GR03, GR04, GR05, LA01, LA02, LA03, LA04, LA05, Einheit, Verkaufseinheit, Mindestmenge, EKPreis, VKPreis, Bild) VALUES
  ('A100', 'A100', 10, 'weiss', 'Shirt Basic', 'Baumwolle', 1, 'Oberteile', 'Damen', 'Shirts', 'Sommer', '4000000000017', 'S30', '2030-01-07 00:00:00', '2030-03-29 00:00:00', '203002', 'KW 02/2030', 1, 'S', 'M', 'L', 'XL', 'XXL', 5, 8, 8, 4, 2, 'Stk', 1, 5, 8.50, 19.95, 'A100_10'),
  ('A100', 'A100', 20, 'schwarz', 'Shirt Basic', 'Baumwolle', 1, 'Oberteile', 'Damen', 'Shirts', 'Sommer', '4000000000024', 'S30', '2030-01-07 00:00:00', '2030-03-29 00:00:00', '203002', 'KW 02/2030', 1, 'S', 'M', 'L', 'XL', 'XXL', 0, 3, 6, 2, 0, 'Stk', 1, 5, 8.50, 19.95, 'A100_20'),
  ('B200', 'B200', 30, 'navy', 'Chino Hose', 'Stretch', 2, 'Hosen', 'Herren', 'Hosen', 'Winter', '', 'W30', '2030-04-01 00:00:00', '2030-06-28 00:00:00', '203014', 'KW 14/2030', 2, '46', '48', '50', '52', '', 2, 4, 4, 2, 0, 'Stk', 2, 0, 21.00, 49.90, 'B200_30');
CREATE VIEW Win_Artikel AS SELECT bv.BenutzerID, bv.VertreterID, a.* FROM Artikel a, Win_BenutzerVertreter bv;
CREATE TABLE Artikel_Groessentexte (Artikel nvarchar(30), GR01 nvarchar(50), GR02 nvarchar(50), GR03 nvarchar(50), GR04 nvarchar(50), GR05 nvarchar(50), GR06 nvarchar(50), GR07 nvarchar(50), GR08 nvarchar(50), GR09 nvarchar(50), GR10 nvarchar(50), GR11 nvarchar(50), GR12 nvarchar(50), GR13 nvarchar(50), GR14 nvarchar(50), GR15 nvarchar(50), GR16 nvarchar(50), GR17 nvarchar(50), GR18 nvarchar(50), GR19 nvarchar(50));
INSERT INTO Artikel_Groessentexte (Artikel, GR01, GR02, GR03, GR04, GR05) VALUES ('A100', 'Small', 'Medium', 'Large', 'X-Large', 'XX-Large');
CREATE TABLE Verkaufseinheiten (Artikel nvarchar(30), VE01 int DEFAULT 1, VE02 int DEFAULT 1, VE03 int DEFAULT 1, VE04 int DEFAULT 1, VE05 int DEFAULT 1, VE06 int DEFAULT 1,
  VE07 int DEFAULT 1, VE08 int DEFAULT 1, VE09 int DEFAULT 1, VE10 int DEFAULT 1, VE11 int DEFAULT 1, VE12 int DEFAULT 1, VE13 int DEFAULT 1, VE14 int DEFAULT 1,
  VE15 int DEFAULT 1, VE16 int DEFAULT 1, VE17 int DEFAULT 1, VE18 int DEFAULT 1, VE19 int DEFAULT 1);
INSERT INTO Verkaufseinheiten (Artikel, VE01, VE02, VE03, VE04) VALUES ('B200', 2, 2, 2, 2);
CREATE TABLE ArtikelEAN (article nvarchar(30), Farbnummer int, EANCODE nvarchar(20));
INSERT INTO ArtikelEAN VALUES ('B200', 30, '4000000000031');
CREATE VIEW Win_ArtikelEAN AS SELECT bv.BenutzerID, bv.VertreterID, e.* FROM ArtikelEAN e, Win_BenutzerVertreter bv;
CREATE TABLE UebersetzungGroessen (GroessenrasterID int, Reihenfolge int, Groesse nvarchar(10), GroesseText nvarchar(50));
INSERT INTO UebersetzungGroessen VALUES (2, 1, '46', 'W30'), (2, 2, '48', 'W32'), (2, 3, '50', 'W34'), (2, 4, '52', 'W36');
CREATE VIEW Win_UebersetzungGroessen AS SELECT bv.BenutzerID, bv.VertreterID, u.* FROM UebersetzungGroessen u, Win_BenutzerVertreter bv;

-- Product ranges, delivery weeks and delivery dates
CREATE TABLE Produktbereiche (ProduktbereichID int, AuftragsArtID int, ProduktbereichText nvarchar(50));
INSERT INTO Produktbereiche VALUES (1, 1, 'Oberteile'), (2, 1, 'Hosen'), (1, 2, 'Oberteile'), (2, 2, 'Hosen');
CREATE VIEW ViewProduktbereicheArtikel AS SELECT bv.BenutzerID, bv.VertreterID, p.* FROM Produktbereiche p, Win_BenutzerVertreter bv WHERE p.AuftragsArtID = 2;
CREATE VIEW ViewProduktbereicheLager AS SELECT bv.BenutzerID, bv.VertreterID, p.* FROM Produktbereiche p, Win_BenutzerVertreter bv WHERE p.AuftragsArtID = 1;
CREATE TABLE LieferKW (LieferKW nvarchar(10), LieferKWText nvarchar(50), Display nvarchar(80));
INSERT INTO LieferKW VALUES ('203002', 'KW 02/2030', '203002 - KW 02/2030'), ('203006', 'KW 06/2030', '203006 - KW 06/2030'), ('203014', 'KW 14/2030', '203014 - KW 14/2030');
CREATE VIEW Win_LieferKW AS SELECT bv.BenutzerID, bv.VertreterID, l.* FROM LieferKW l, Win_BenutzerVertreter bv;
CREATE TABLE ArtikelLieferKW (AuftragsArtID int, Artikel nvarchar(30), Artikelgruppe nvarchar(30), Farbnummer int, LieferKW nvarchar(10), LieferKWText nvarchar(50));
INSERT INTO ArtikelLieferKW VALUES (2, 'A100', 'A100', 10, '203002', 'KW 02/2030'), (2, 'A100', 'A100', 10, '203006', 'KW 06/2030'), (2, 'A100', 'A100', 20, '203006', 'KW 06/2030'),
  (2, 'B200', 'B200', 30, '203014', 'KW 14/2030');
CREATE VIEW ViewArtikelLieferKWFarbe AS SELECT bv.BenutzerID, bv.VertreterID, l.* FROM ArtikelLieferKW l, Win_BenutzerVertreter bv;
CREATE TABLE TAB_Liefertermine (LieferKW nvarchar(10), LfzAb datetime, LfzBis datetime);
INSERT INTO TAB_Liefertermine VALUES ('203002', '2030-01-07 00:00:00', '2030-01-11 00:00:00'), ('203006', '2030-02-04 00:00:00', '2030-02-08 00:00:00'),
  ('203014', '2030-04-01 00:00:00', '2030-04-05 00:00:00');
CREATE VIEW Win_TAB_Liefertermine AS SELECT bv.BenutzerID, bv.VertreterID, t.* FROM TAB_Liefertermine t, Win_BenutzerVertreter bv;

-- Price lists: key Preisliste = Artikel + the customer's price list (A or B); PR = price per size, EK = cost per size
CREATE TABLE ArtikelPreislisten (Preisliste nvarchar(30), Artikel nvarchar(30), Waehrung nvarchar(3), EKPreis decimal(10,2), VKPreis decimal(10,2),
  PR01 decimal(10,2) DEFAULT 0, PR02 decimal(10,2) DEFAULT 0, PR03 decimal(10,2) DEFAULT 0, PR04 decimal(10,2) DEFAULT 0, PR05 decimal(10,2) DEFAULT 0, PR06 decimal(10,2) DEFAULT 0,
  PR07 decimal(10,2) DEFAULT 0, PR08 decimal(10,2) DEFAULT 0, PR09 decimal(10,2) DEFAULT 0, PR10 decimal(10,2) DEFAULT 0, PR11 decimal(10,2) DEFAULT 0, PR12 decimal(10,2) DEFAULT 0,
  PR13 decimal(10,2) DEFAULT 0, PR14 decimal(10,2) DEFAULT 0, PR15 decimal(10,2) DEFAULT 0, PR16 decimal(10,2) DEFAULT 0, PR17 decimal(10,2) DEFAULT 0, PR18 decimal(10,2) DEFAULT 0,
  PR19 decimal(10,2) DEFAULT 0, EK01 decimal(10,2) DEFAULT 0, EK02 decimal(10,2) DEFAULT 0, EK03 decimal(10,2) DEFAULT 0, EK04 decimal(10,2) DEFAULT 0, EK05 decimal(10,2) DEFAULT 0,
  EK06 decimal(10,2) DEFAULT 0, EK07 decimal(10,2) DEFAULT 0, EK08 decimal(10,2) DEFAULT 0, EK09 decimal(10,2) DEFAULT 0, EK10 decimal(10,2) DEFAULT 0, EK11 decimal(10,2) DEFAULT 0,
  EK12 decimal(10,2) DEFAULT 0, EK13 decimal(10,2) DEFAULT 0, EK14 decimal(10,2) DEFAULT 0, EK15 decimal(10,2) DEFAULT 0, EK16 decimal(10,2) DEFAULT 0, EK17 decimal(10,2) DEFAULT 0,
  EK18 decimal(10,2) DEFAULT 0, EK19 decimal(10,2) DEFAULT 0);
INSERT INTO ArtikelPreislisten (Preisliste, Artikel, Waehrung, EKPreis, VKPreis, PR01, PR02, PR03, PR04, PR05, EK01, EK02, EK03, EK04, EK05) VALUES
  ('A100A', 'A100', 'EUR', 8.50, 19.95, 19.95, 19.95, 19.95, 21.95, 21.95, 8.50, 8.50, 8.50, 9.50, 9.50),
  ('A100B', 'A100', 'EUR', 8.50, 17.95, 17.95, 17.95, 17.95, 19.95, 19.95, 8.50, 8.50, 8.50, 9.50, 9.50),
  ('B200A', 'B200', 'EUR', 21.00, 49.90, 49.90, 49.90, 49.90, 52.90, 0, 21.00, 21.00, 21.00, 22.00, 0),
  ('B200B', 'B200', 'EUR', 21.00, 44.90, 44.90, 44.90, 44.90, 47.90, 0, 21.00, 21.00, 21.00, 22.00, 0);
CREATE VIEW Win_ArtikelPreislisten AS SELECT bv.BenutzerID, bv.VertreterID, p.* FROM ArtikelPreislisten p, Win_BenutzerVertreter bv;
CREATE VIEW LagerPreislisten AS SELECT * FROM ArtikelPreislisten;
CREATE TABLE ArtikelPreislistenVK (Preisliste nvarchar(30), VKPreis decimal(10,2),
  VK01 decimal(10,2) DEFAULT 0, VK02 decimal(10,2) DEFAULT 0, VK03 decimal(10,2) DEFAULT 0, VK04 decimal(10,2) DEFAULT 0, VK05 decimal(10,2) DEFAULT 0, VK06 decimal(10,2) DEFAULT 0,
  VK07 decimal(10,2) DEFAULT 0, VK08 decimal(10,2) DEFAULT 0, VK09 decimal(10,2) DEFAULT 0, VK10 decimal(10,2) DEFAULT 0, VK11 decimal(10,2) DEFAULT 0, VK12 decimal(10,2) DEFAULT 0,
  VK13 decimal(10,2) DEFAULT 0, VK14 decimal(10,2) DEFAULT 0, VK15 decimal(10,2) DEFAULT 0, VK16 decimal(10,2) DEFAULT 0, VK17 decimal(10,2) DEFAULT 0, VK18 decimal(10,2) DEFAULT 0,
  VK19 decimal(10,2) DEFAULT 0);
INSERT INTO ArtikelPreislistenVK (Preisliste, VKPreis, VK01, VK02, VK03, VK04, VK05) VALUES
  ('A100A', 39.95, 39.95, 39.95, 39.95, 42.95, 42.95), ('A100B', 35.95, 35.95, 35.95, 35.95, 38.95, 38.95),
  ('B200A', 99.90, 99.90, 99.90, 99.90, 104.90, 0), ('B200B', 89.90, 89.90, 89.90, 89.90, 94.90, 0);
CREATE VIEW Win_ArtikelPreislistenVK AS SELECT bv.BenutzerID, bv.VertreterID, p.* FROM ArtikelPreislistenVK p, Win_BenutzerVertreter bv;
CREATE VIEW LagerPreislistenVK AS SELECT * FROM ArtikelPreislistenVK;
CREATE TABLE Preislisten (Preisliste nvarchar(10), PreislisteText nvarchar(50), Waehrung nvarchar(3));
INSERT INTO Preislisten VALUES ('A', 'Preisliste A (Deutschland)', 'EUR'), ('B', 'Preisliste B (Österreich)', 'EUR');
CREATE VIEW Win_Preislisten AS SELECT bv.BenutzerID, bv.VertreterID, p.* FROM Preislisten p, Win_BenutzerVertreter bv;

-- Customers of each representative, in Germany and Austria, and what goes with them
CREATE TABLE Kunden (KundenID int, VertreterID int, Suchname nvarchar(50), Name1 nvarchar(100), Name2 nvarchar(100), Strasse nvarchar(100), PLZ nvarchar(10),
  Ort nvarchar(50), Land nvarchar(50), Laendercode nvarchar(5), Telefon nvarchar(30), Email nvarchar(100), UstID nvarchar(20), Preisliste nvarchar(10),
  Waehrung nvarchar(3), Rabatt decimal(5,2), Zahlungsbedingung1 nvarchar(100), VersandartID int, LieferName1 nvarchar(100), LieferStrasse nvarchar(100),
  LieferPLZ nvarchar(10), LieferOrt nvarchar(50), LieferLand nvarchar(50), KundenText01 nvarchar(100), KundenText02 nvarchar(100), KundenText03 nvarchar(100));
INSERT INTO Kunden VALUES
  (1001, 1, 'MODEHAUS NORD', 'Modehaus Nord GmbH', '', 'Jungfernstieg 5', '20354', 'Hamburg', 'Deutschland', 'DE', '+49 40 111111', 'einkauf@modehaus-nord.example', 'DE123456789', 'A', 'EUR', 0,
   '30 Tage netto', 1, 'Modehaus Nord Lager', 'Billstraße 80', '20539', 'Hamburg', 'Deutschland', '', '', ''),
  (1002, 1, 'ALPENBLICK', 'Boutique Alpenblick', 'Inh. Eva Egger', 'Mariahilfer Straße 10', '1060', 'Wien', 'Österreich', 'AT', '+43 1 222222', 'eva@alpenblick.example', 'ATU12345678', 'B', 'EUR', 3,
   '14 Tage 2 % Skonto', 2, '', '', '', '', '', '', '', 'keine Griffeinheiten'),
  (2001, 2, 'KAUFHAUS SUED', 'Kaufhaus Süd KG', '', 'Kaufingerstraße 20', '80331', 'München', 'Deutschland', 'DE', '+49 89 333333', 'info@kaufhaus-sued.example', 'DE987654321', 'A', 'EUR', 0,
   '30 Tage netto', 1, '', '', '', '', '', '', '', ''),
  (2002, 2, 'MODE GRAZ', 'Mode Graz', '', 'Herrengasse 3', '8010', 'Graz', 'Österreich', 'AT', '+43 316 444444', 'office@mode-graz.example', 'ATU87654321', 'B', 'EUR', 0,
   '30 Tage netto', 2, '', '', '', '', '', '', '', '');
ALTER TABLE Kunden ADD COLUMN Name3 nvarchar(100) DEFAULT '';
ALTER TABLE Kunden ADD COLUMN Mobil nvarchar(30) DEFAULT '';
ALTER TABLE Kunden ADD COLUMN Telefax nvarchar(30) DEFAULT '';
ALTER TABLE Kunden ADD COLUMN Zahlungsbedingung2 nvarchar(100) DEFAULT '';
ALTER TABLE Kunden ADD COLUMN Zahlungsbedingung3 nvarchar(100) DEFAULT '';
ALTER TABLE Kunden ADD COLUMN Bemerkung nvarchar(255) DEFAULT '';
ALTER TABLE Kunden ADD COLUMN LieferName2 nvarchar(100) DEFAULT '';
ALTER TABLE Kunden ADD COLUMN LieferBemerkung nvarchar(255) DEFAULT '';
ALTER TABLE Kunden ADD COLUMN RechnungName1 nvarchar(100) DEFAULT '';
ALTER TABLE Kunden ADD COLUMN RechnungName2 nvarchar(100) DEFAULT '';
ALTER TABLE Kunden ADD COLUMN RechnungStrasse nvarchar(100) DEFAULT '';
ALTER TABLE Kunden ADD COLUMN RechnungPLZ nvarchar(10) DEFAULT '';
ALTER TABLE Kunden ADD COLUMN RechnungOrt nvarchar(50) DEFAULT '';
ALTER TABLE Kunden ADD COLUMN RechnungLand nvarchar(50) DEFAULT '';
ALTER TABLE Kunden ADD COLUMN RechnungBemerkung nvarchar(255) DEFAULT '';
UPDATE Kunden SET RechnungName1 = Name1, RechnungName2 = Name2, RechnungStrasse = Strasse, RechnungPLZ = PLZ, RechnungOrt = Ort, RechnungLand = Land;
CREATE VIEW Win_Kunden AS SELECT bv.BenutzerID, k.* FROM Kunden k JOIN Win_BenutzerVertreter bv ON bv.VertreterID = k.VertreterID;
CREATE TABLE Laender (LandCode nvarchar(5), LandText nvarchar(50));
INSERT INTO Laender VALUES ('DE', 'Deutschland'), ('AT', 'Österreich');
CREATE VIEW Win_Laender AS SELECT bv.BenutzerID, bv.VertreterID, l.* FROM Laender l, Win_BenutzerVertreter bv;
CREATE TABLE LaenderMWST (LandCode nvarchar(5), MWST int);
INSERT INTO LaenderMWST VALUES ('DE', 19), ('AT', 20);
CREATE TABLE KundeLaendercode (KundeLaendercode nvarchar(5), Vat decimal(5,2));
INSERT INTO KundeLaendercode VALUES ('DE', 19), ('AT', 20);
CREATE TABLE Rabatte (KundenID int, Rabatt decimal(5,2));
INSERT INTO Rabatte VALUES (1002, 3);
CREATE VIEW Win_Rabatte AS SELECT bv.BenutzerID, bv.VertreterID, r.* FROM Rabatte r, Win_BenutzerVertreter bv;
CREATE TABLE KundeRabatt (KundenID int, AuftragsartID int, ProduktbereichID int, RabattType nvarchar(5), RabattText nvarchar(50), RabattValue decimal(5,2));
INSERT INTO KundeRabatt VALUES (1001, 2, 1, 'PR', 'Mengenrabatt', 5), (1002, 2, 2, 'PR', 'Aktionsrabatt', 10);
CREATE VIEW Win_KundeRabatt AS SELECT bv.BenutzerID, bv.VertreterID, r.* FROM KundeRabatt r, Win_BenutzerVertreter bv;
CREATE TABLE Auftragstexte (AuftragstextID int, Auftragstext nvarchar(255));
INSERT INTO Auftragstexte VALUES (1, 'Bitte Liefertermin bestätigen'), (2, 'Teillieferung erlaubt');
CREATE VIEW Win_Auftragstexte AS SELECT bv.BenutzerID, bv.VertreterID, t.* FROM Auftragstexte t, Win_BenutzerVertreter bv;
CREATE TABLE Versandarten (VersandartID int, VersandartText nvarchar(50));
INSERT INTO Versandarten VALUES (1, 'Spedition'), (2, 'Paketdienst');
CREATE VIEW Win_Versandarten AS SELECT bv.BenutzerID, bv.VertreterID, v.* FROM Versandarten v, Win_BenutzerVertreter bv;
