Option Strict Off
Option Explicit On

Partial Public Class DataSetConfirmAuftraege
    Inherits Global.System.Data.DataSet
    
    Partial Public Class AuftragspositionenDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnAuftragspositionID = New Global.System.Data.DataColumn("AuftragspositionID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAuftragspositionID)
            Me.columnAuftragsID = New Global.System.Data.DataColumn("AuftragsID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAuftragsID)
            Me.columnArtikel = New Global.System.Data.DataColumn("Artikel", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnArtikel)
            Me.columnArtikelgruppe = New Global.System.Data.DataColumn("Artikelgruppe", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnArtikelgruppe)
            Me.columnProduktbereichID = New Global.System.Data.DataColumn("ProduktbereichID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnProduktbereichID)
            Me.columnProduktbereichText = New Global.System.Data.DataColumn("ProduktbereichText", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnProduktbereichText)
            Me.columnBezeichnung1 = New Global.System.Data.DataColumn("Bezeichnung1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBezeichnung1)
            Me.columnBezeichnung2 = New Global.System.Data.DataColumn("Bezeichnung2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBezeichnung2)
            Me.columnBezeichnung3 = New Global.System.Data.DataColumn("Bezeichnung3", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBezeichnung3)
            Me.columnBezeichnung4 = New Global.System.Data.DataColumn("Bezeichnung4", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBezeichnung4)
            Me.columnFarbnummer = New Global.System.Data.DataColumn("Farbnummer", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFarbnummer)
            Me.columnFarbe = New Global.System.Data.DataColumn("Farbe", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFarbe)
            Me.columnEinheit = New Global.System.Data.DataColumn("Einheit", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEinheit)
            Me.columnBild = New Global.System.Data.DataColumn("Bild", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBild)
            Me.columnEKPreis = New Global.System.Data.DataColumn("EKPreis", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEKPreis)
            Me.columnVKPreis = New Global.System.Data.DataColumn("VKPreis", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVKPreis)
            Me.columnArtikelbemerkung = New Global.System.Data.DataColumn("Artikelbemerkung", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnArtikelbemerkung)
            Me.columnGR01 = New Global.System.Data.DataColumn("GR01", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGR01)
            Me.columnGR02 = New Global.System.Data.DataColumn("GR02", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGR02)
            Me.columnGR03 = New Global.System.Data.DataColumn("GR03", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGR03)
            Me.columnGR04 = New Global.System.Data.DataColumn("GR04", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGR04)
            Me.columnGR05 = New Global.System.Data.DataColumn("GR05", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGR05)
            Me.columnGR06 = New Global.System.Data.DataColumn("GR06", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGR06)
            Me.columnGR07 = New Global.System.Data.DataColumn("GR07", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGR07)
            Me.columnGR08 = New Global.System.Data.DataColumn("GR08", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGR08)
            Me.columnGR09 = New Global.System.Data.DataColumn("GR09", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGR09)
            Me.columnGR10 = New Global.System.Data.DataColumn("GR10", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGR10)
            Me.columnGR11 = New Global.System.Data.DataColumn("GR11", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGR11)
            Me.columnGR12 = New Global.System.Data.DataColumn("GR12", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGR12)
            Me.columnGR13 = New Global.System.Data.DataColumn("GR13", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGR13)
            Me.columnGR14 = New Global.System.Data.DataColumn("GR14", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGR14)
            Me.columnGR15 = New Global.System.Data.DataColumn("GR15", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGR15)
            Me.columnGR16 = New Global.System.Data.DataColumn("GR16", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGR16)
            Me.columnGR17 = New Global.System.Data.DataColumn("GR17", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGR17)
            Me.columnGR18 = New Global.System.Data.DataColumn("GR18", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGR18)
            Me.columnSollLfzAb = New Global.System.Data.DataColumn("SollLfzAb", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSollLfzAb)
            Me.columnSollLfzBis = New Global.System.Data.DataColumn("SollLfzBis", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSollLfzBis)
            Me.columnLfzAb = New Global.System.Data.DataColumn("LfzAb", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLfzAb)
            Me.columnLfzBis = New Global.System.Data.DataColumn("LfzBis", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLfzBis)
            Me.columnKundenartikel = New Global.System.Data.DataColumn("Kundenartikel", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnKundenartikel)
            Me.columnPositionsbemerkung = New Global.System.Data.DataColumn("Positionsbemerkung", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPositionsbemerkung)
            Me.columnAuftragspositionText01 = New Global.System.Data.DataColumn("AuftragspositionText01", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAuftragspositionText01)
            Me.columnAuftragspositionText02 = New Global.System.Data.DataColumn("AuftragspositionText02", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAuftragspositionText02)
            Me.columnAuftragspositionText03 = New Global.System.Data.DataColumn("AuftragspositionText03", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAuftragspositionText03)
            Me.columnAuftragspositionText04 = New Global.System.Data.DataColumn("AuftragspositionText04", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAuftragspositionText04)
            Me.columnAuftragspositionText05 = New Global.System.Data.DataColumn("AuftragspositionText05", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAuftragspositionText05)
            Me.columnTerminAusVerfuegbarkeit = New Global.System.Data.DataColumn("TerminAusVerfuegbarkeit", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTerminAusVerfuegbarkeit)
            Me.columnSortiment = New Global.System.Data.DataColumn("Sortiment", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSortiment)
            Me.columnAnzahlSortimente = New Global.System.Data.DataColumn("AnzahlSortimente", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAnzahlSortimente)
            Me.columnME01 = New Global.System.Data.DataColumn("ME01", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnME01)
            Me.columnME02 = New Global.System.Data.DataColumn("ME02", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnME02)
            Me.columnME03 = New Global.System.Data.DataColumn("ME03", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnME03)
            Me.columnME04 = New Global.System.Data.DataColumn("ME04", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnME04)
            Me.columnME05 = New Global.System.Data.DataColumn("ME05", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnME05)
            Me.columnME06 = New Global.System.Data.DataColumn("ME06", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnME06)
            Me.columnME07 = New Global.System.Data.DataColumn("ME07", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnME07)
            Me.columnME08 = New Global.System.Data.DataColumn("ME08", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnME08)
            Me.columnME09 = New Global.System.Data.DataColumn("ME09", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnME09)
            Me.columnME10 = New Global.System.Data.DataColumn("ME10", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnME10)
            Me.columnME11 = New Global.System.Data.DataColumn("ME11", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnME11)
            Me.columnME12 = New Global.System.Data.DataColumn("ME12", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnME12)
            Me.columnME13 = New Global.System.Data.DataColumn("ME13", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnME13)
            Me.columnME14 = New Global.System.Data.DataColumn("ME14", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnME14)
            Me.columnME15 = New Global.System.Data.DataColumn("ME15", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnME15)
            Me.columnME16 = New Global.System.Data.DataColumn("ME16", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnME16)
            Me.columnME17 = New Global.System.Data.DataColumn("ME17", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnME17)
            Me.columnME18 = New Global.System.Data.DataColumn("ME18", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnME18)
            Me.columnLagerID = New Global.System.Data.DataColumn("LagerID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLagerID)
            Me.columnLagerText = New Global.System.Data.DataColumn("LagerText", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLagerText)
            Me.columnBild02 = New Global.System.Data.DataColumn("Bild02", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBild02)
            Me.columnBild03 = New Global.System.Data.DataColumn("Bild03", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBild03)
            Me.columnGR19 = New Global.System.Data.DataColumn("GR19", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGR19)
            Me.columnLfzID = New Global.System.Data.DataColumn("LfzID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLfzID)
            Me.columnLfzText = New Global.System.Data.DataColumn("LfzText", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLfzText)
            Me.columnLfzKW = New Global.System.Data.DataColumn("LfzKW", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLfzKW)
            Me.columnME19 = New Global.System.Data.DataColumn("ME19", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnME19)
            Me.columnPR01 = New Global.System.Data.DataColumn("PR01", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPR01)
            Me.columnPR02 = New Global.System.Data.DataColumn("PR02", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPR02)
            Me.columnPR03 = New Global.System.Data.DataColumn("PR03", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPR03)
            Me.columnPR04 = New Global.System.Data.DataColumn("PR04", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPR04)
            Me.columnPR05 = New Global.System.Data.DataColumn("PR05", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPR05)
            Me.columnPR06 = New Global.System.Data.DataColumn("PR06", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPR06)
            Me.columnPR07 = New Global.System.Data.DataColumn("PR07", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPR07)
            Me.columnPR08 = New Global.System.Data.DataColumn("PR08", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPR08)
            Me.columnPR09 = New Global.System.Data.DataColumn("PR09", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPR09)
            Me.columnPR10 = New Global.System.Data.DataColumn("PR10", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPR10)
            Me.columnPR11 = New Global.System.Data.DataColumn("PR11", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPR11)
            Me.columnPR12 = New Global.System.Data.DataColumn("PR12", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPR12)
            Me.columnPR13 = New Global.System.Data.DataColumn("PR13", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPR13)
            Me.columnPR14 = New Global.System.Data.DataColumn("PR14", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPR14)
            Me.columnPR15 = New Global.System.Data.DataColumn("PR15", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPR15)
            Me.columnPR16 = New Global.System.Data.DataColumn("PR16", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPR16)
            Me.columnPR17 = New Global.System.Data.DataColumn("PR17", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPR17)
            Me.columnPR18 = New Global.System.Data.DataColumn("PR18", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPR18)
            Me.columnPR19 = New Global.System.Data.DataColumn("PR19", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPR19)
            Me.columnTotalCount = New Global.System.Data.DataColumn("TotalCount", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTotalCount)
            Me.columnTotalEKWert = New Global.System.Data.DataColumn("TotalEKWert", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTotalEKWert)
            Me.columnTotalVKWert = New Global.System.Data.DataColumn("TotalVKWert", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTotalVKWert)
            Me.columnVK01 = New Global.System.Data.DataColumn("VK01", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVK01)
            Me.columnVK02 = New Global.System.Data.DataColumn("VK02", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVK02)
            Me.columnVK03 = New Global.System.Data.DataColumn("VK03", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVK03)
            Me.columnVK04 = New Global.System.Data.DataColumn("VK04", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVK04)
            Me.columnVK05 = New Global.System.Data.DataColumn("VK05", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVK05)
            Me.columnVK06 = New Global.System.Data.DataColumn("VK06", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVK06)
            Me.columnVK07 = New Global.System.Data.DataColumn("VK07", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVK07)
            Me.columnVK08 = New Global.System.Data.DataColumn("VK08", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVK08)
            Me.columnVK09 = New Global.System.Data.DataColumn("VK09", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVK09)
            Me.columnVK10 = New Global.System.Data.DataColumn("VK10", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVK10)
            Me.columnVK11 = New Global.System.Data.DataColumn("VK11", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVK11)
            Me.columnVK12 = New Global.System.Data.DataColumn("VK12", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVK12)
            Me.columnVK13 = New Global.System.Data.DataColumn("VK13", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVK13)
            Me.columnVK14 = New Global.System.Data.DataColumn("VK14", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVK14)
            Me.columnVK15 = New Global.System.Data.DataColumn("VK15", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVK15)
            Me.columnVK16 = New Global.System.Data.DataColumn("VK16", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVK16)
            Me.columnVK17 = New Global.System.Data.DataColumn("VK17", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVK17)
            Me.columnVK18 = New Global.System.Data.DataColumn("VK18", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVK18)
            Me.columnVK19 = New Global.System.Data.DataColumn("VK19", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVK19)
            Me.columnRabatt1Type = New Global.System.Data.DataColumn("Rabatt1Type", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRabatt1Type)
            Me.columnRabatt1Text = New Global.System.Data.DataColumn("Rabatt1Text", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRabatt1Text)
            Me.columnRabatt1Value = New Global.System.Data.DataColumn("Rabatt1Value", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRabatt1Value)
            Me.columnRabatt2Type = New Global.System.Data.DataColumn("Rabatt2Type", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRabatt2Type)
            Me.columnRabatt2Text = New Global.System.Data.DataColumn("Rabatt2Text", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRabatt2Text)
            Me.columnRabatt2Value = New Global.System.Data.DataColumn("Rabatt2Value", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRabatt2Value)
            Me.columnRabatt3Type = New Global.System.Data.DataColumn("Rabatt3Type", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRabatt3Type)
            Me.columnRabatt3Text = New Global.System.Data.DataColumn("Rabatt3Text", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRabatt3Text)
            Me.columnRabatt3Value = New Global.System.Data.DataColumn("Rabatt3Value", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRabatt3Value)
            Me.columnRabatt4Type = New Global.System.Data.DataColumn("Rabatt4Type", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRabatt4Type)
            Me.columnRabatt4Text = New Global.System.Data.DataColumn("Rabatt4Text", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRabatt4Text)
            Me.columnRabatt4Value = New Global.System.Data.DataColumn("Rabatt4Value", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRabatt4Value)
            Me.columnRabatt5Type = New Global.System.Data.DataColumn("Rabatt5Type", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRabatt5Type)
            Me.columnRabatt5Text = New Global.System.Data.DataColumn("Rabatt5Text", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRabatt5Text)
            Me.columnRabatt5Value = New Global.System.Data.DataColumn("Rabatt5Value", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRabatt5Value)
            Me.columnAuftragspositionID.AutoIncrement = true
            Me.columnAuftragspositionID.AllowDBNull = false
            Me.columnAuftragspositionID.ReadOnly = true
            Me.columnAuftragsID.AllowDBNull = false
            Me.columnTotalCount.ReadOnly = true
            Me.columnTotalEKWert.ReadOnly = true
            Me.columnTotalVKWert.ReadOnly = true
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewAuftragspositionenRow() As AuftragspositionenRow
            Return CType(Me.NewRow,AuftragspositionenRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New AuftragspositionenRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(AuftragspositionenRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitExpressions()
            Me.TotalCountColumn.Expression = "(ME01+ME02+ME03+ME04+ME05+ME06+ME07+ME08+ME09+ME10+ME11+ME12+ME13+ME14+ME15+" & _ 
                "ME16+ME17+ME18+ME19)*AnzahlSortimente"
            Me.TotalEKWertColumn.Expression = "((ME01*PR01+ME02*PR02+ME03*PR03+ME04*PR04+ME05*PR05+ME06*PR06+ME07*PR07+ME08*PR0"& _ 
                "8+ME09*PR09+ME10*PR10+ME11*PR11+ME12*PR12+ME13*PR13+ME14*PR14+ME15*PR15+ME16*PR"& _ 
                "16+ME17*PR17+ME18*PR18+ME19*PR19)*AnzahlSortimente)+(((ME01+ME02+ME03+ME04+ME05"& _ 
                "+ME06+ME07+ME08+ME09+ME10+ME11+ME12+ME13+ME14+ME15+ME16+ME17+ME18+ME19)*AnzahlSortim"& _ 
                "ente)*EKPreis)"
            Me.TotalVKWertColumn.Expression = "(ME01+ME02+ME03+ME04+ME05+ME06+ME07+ME08+ME09+ME10+ME11+ME12+ME13+ME14+ME15+" & _ 
                "ME16+ME17+ME18+ME19)*AnzahlSortimente*VKPreis"
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent AuftragspositionenRowChanged(Me, New AuftragspositionenRowChangeEvent(CType(e.Row,AuftragspositionenRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent AuftragspositionenRowChanging(Me, New AuftragspositionenRowChangeEvent(CType(e.Row,AuftragspositionenRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent AuftragspositionenRowDeleted(Me, New AuftragspositionenRowChangeEvent(CType(e.Row,AuftragspositionenRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent AuftragspositionenRowDeleting(Me, New AuftragspositionenRowChangeEvent(CType(e.Row,AuftragspositionenRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveAuftragspositionenRow(ByVal row As AuftragspositionenRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence
            Dim ds As DataSetConfirmAuftraege = New DataSetConfirmAuftraege
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "AuftragspositionenDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream
                Try 
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    dsSchema.Write(s1)
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                        s2.SetLength(0)
                        schema.Write(s2)
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0
                            
                            Do While ((s1.Position <> s1.Length)  _
                                        AndAlso (s1.ReadByte = s2.ReadByte))
                                
                                
                            Loop
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If
                        
                    Loop
                Finally
                    If (Not (s1) Is Nothing) Then
                        s1.Close
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close
                    End If
                End Try
            End If
            xs.Add(dsSchema)
            Return type
        End Function
    End Class
    
End Class
