/*
 * Holds the settings of one order type as plain get/set properties: its ID and text, the text ID
 * used to look up a language-specific label, the names of its article, price list and sales price
 * list tables with their client-side counterparts, and a set of integer options. No property
 * validates or converts its value, and only AuftragsartTextNLS computes anything.
 */
namespace WinComeleo.Utils
{
  public class AuftragsArt {
    /// <summary>
    /// String fields start as empty strings, so their getters return empty rather than null unless
    /// a caller assigns null.
    /// </summary>
    private string m_AuftragsArtText = string.Empty;
    private int m_AuftragsArtID;
    /// <summary>
    /// Starts at 0 like any int field, so AuftragsartTextNLS reads entry 0 of Orders.LangArr until
    /// this is set.
    /// </summary>
    private int	m_AuftragsartTextID;
    private string m_ArtikelTabelle = string.Empty;
    private string m_PreislistenTabelle = string.Empty;
    private string m_PreislistenVKTabelle = string.Empty;
    private string m_ClientArtikelTable = string.Empty;
    private string m_ClientPreislisteTable = string.Empty;
    private string m_ClientPreislisteVKTable = string.Empty;
    /// <summary>
    /// These options start at -1 until a caller sets them; nothing in this class reads or
    /// interprets their values.
    /// </summary>
    private int m_PosDateFormat = -1;
    private int m_UseLfzKW = -1;
    private int m_UseSortiment = -1;
    private int m_UseVerfuegbarkeit = -1;
    private int m_UseProduktbereiche = -1;
    private int m_UsePreislisteFromDate = -1;
    private string m_DefaultKundePreisliste = string.Empty;

    public int AuftragsArtID {
      get {
        return(m_AuftragsArtID);
      }
      set {
        m_AuftragsArtID = value;
      }
    }

    public string AuftragsArtText {
      get {
        return (m_AuftragsArtText);
      }
      set {
        m_AuftragsArtText = value;
      }
    }

    public int AuftragsartTextID {
      get {
        return m_AuftragsartTextID;
      }
      set {
        m_AuftragsartTextID = value;
      }
    }

    /// <summary>
    /// Looks up Orders.LangArr at index AuftragsartTextID on every read and keeps no copy, so a
    /// change to either shows on the next read. There is no setter, so the label can only change
    /// through AuftragsartTextID or LangArr.
    /// </summary>
    public string AuftragsartTextNLS {
      get {
        return(Orders.LangArr[m_AuftragsartTextID]);
      }
    }

    public string ArtikelTabelle {
      get {
        return (m_ArtikelTabelle);
      }
      set {
        m_ArtikelTabelle = value;
      }
    }

    public string PreislistenTabelle {
      get {
        return (m_PreislistenTabelle);
      }
      set {
        m_PreislistenTabelle = value;
      }
    }

    public string PreislistenVKTabelle {
      get {
        return (m_PreislistenVKTabelle);
      }
      set {
        m_PreislistenVKTabelle = value;
      }
    }

    public string ClientArtikelTable {
      get {
        return m_ClientArtikelTable;
      }
      set {
        m_ClientArtikelTable = value;
      }
    }
    public string ClientPreislisteTable {
      get {
        return m_ClientPreislisteTable;
      }
      set {
        m_ClientPreislisteTable = value;
      }
    }
    public string ClientPreislisteVKTable {
      get {
        return m_ClientPreislisteVKTable;
      }
      set {
        m_ClientPreislisteVKTable = value;
      }
    }

    public int PosDateFormat {
      get {
        return(m_PosDateFormat);
      }
      set {
        m_PosDateFormat = value;
      }
    }

    public int UseLfzKW {
      get {
        return(m_UseLfzKW);
      }
      set {
        m_UseLfzKW = value;
      }
    }

    public int UseSortiment {
      get {
        return(m_UseSortiment);
      }
     set {
        m_UseSortiment = value;
      }
    }

     public int UseVerfuegbarkeit {
      get {
        return(m_UseVerfuegbarkeit);
      }
      set {
        m_UseVerfuegbarkeit = value;
      }
    }

     public int UseProduktbereiche {
      get {
        return(m_UseProduktbereiche);
      }
      set {
        m_UseProduktbereiche = value;
      }
    }

    public int UsePreislisteFromDate {
      get {
        return(m_UsePreislisteFromDate);
      }
      set {
        m_UsePreislisteFromDate = value;
      }
    }

    public string DefaultKundePreisliste {
      get {
        return m_DefaultKundePreisliste;
      }
      set {
        m_DefaultKundePreisliste = value;
      }
    }
 }
}
