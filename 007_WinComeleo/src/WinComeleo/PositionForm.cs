/*
 * A Windows Forms dialog that keeps its controls in private fields and exposes mode, ID and flag
 * properties that callers set and read. The constructor first builds the controls with
 * InitializeComponent, then replaces the title, label and button texts with entries read by fixed
 * index from the shared Orders.LangArr text array. The properties are plain get/set wrappers over
 * backing fields and carry no logic of their own.
 */
using System.ComponentModel;
using System.Windows.Forms;

namespace WinComeleo
{
	public partial class PositionForm : Form
	{
		#region Private vars
		private Orders.FormModes mFormMode;
		private WinComeleo.Utils.AuftragsArt mAuftragsart;
		private bool mMultiSelected;
		private bool pic22;
		/// <summary>
		/// Unlike the other state, this is a public field rather than a property, so callers read
		/// and assign it directly.
		/// </summary>
		public WinComeleo.Components.ArtikelsListItem myItem;
		private IContainer components;
		private TextBox ME01;
		private Label GR01;
		private TextBox PR01;
		private GroupBox groupBox1;
		private Label GR18;
		private TextBox PR18;
		private TextBox ME18;
		private Label GR17;
		private TextBox PR17;
		private TextBox ME17;
		private Label GR16;
		private TextBox PR16;
		private TextBox ME16;
		private Label GR13;
		private TextBox PR13;
		private TextBox ME13;
		private Label GR14;
		private TextBox PR14;
		private TextBox ME14;
		private Label GR15;
		private TextBox PR15;
		private TextBox ME15;
		private Label GR12;
		private TextBox PR12;
		private TextBox ME12;
		private Label GR11;
		private TextBox PR11;
		private TextBox ME11;
		private Label GR10;
		private TextBox PR10;
		private TextBox ME10;
		private Label GR09;
		private TextBox PR09;
		private TextBox ME09;
		private Label GR08;
		private TextBox PR08;
		private TextBox ME08;
		private Label GR07;
		private TextBox PR07;
		private TextBox ME07;
		private Label GR04;
		private TextBox PR04;
		private TextBox ME04;
		private Label GR05;
		private TextBox PR05;
		private TextBox ME05;
		private Label GR06;
		private TextBox PR06;
		private TextBox ME06;
		private Label GR03;
		private TextBox PR03;
		private TextBox ME03;
		private Label GR02;
		private TextBox PR02;
		private TextBox ME02;
		private TextBox txtBemerkung;
		private Label label20;
		private TextBox txtKundenartikel;
		private Label label19;
		private Label label21;
		private ComboBox cbLfzKW;
		private Button button2;
		private Button button1;
		private DateTimePicker dateTimePickerAb;
		private DateTimePicker dateTimePickerBis;
		private wincomeleoDataSetTableAdapters.LieferKWTableAdapter lieferKWTableAdapter;
		private BindingSource lieferkwSource;
		private wincomeleoDataSet wincomeleoDataSet;
		private Label lblEKPrice;
        private Label lblCurrency;
        private ValidationTextBox txtEKPrice;
		private Label lblRabattarten;
		private CheckBox checkBoxRabattArt01;
		private CheckBox checkBoxRabattArt02;
		private CheckBox checkBoxRabattArt03;
		private CheckBox checkBoxRabattArt04;
		private CheckBox checkBoxRabattArt05;
		private Label rabattArt01;
		private Label rabattArt02;
		private Label rabattArt03;
		private Label rabattArt04;
		private Label rabattArt05;
		private ValidationTextBox rabattWert01;
		private ValidationTextBox rabattWert02;
		private ValidationTextBox rabattWert03;
		private ValidationTextBox rabattWert04;
		private ValidationTextBox rabattWert05;
		private Label rabattProzent01;
		private Label rabattProzent02;
		private Label rabattProzent03;
		private Label rabattProzent04;
		private Label rabattProzent05;
        private PictureBox picBoxPositionsDetail;
        private PictureBox picBox2PositionsDetail;
        private Label lblInfoZeile5;
        private Label lblInfoZeile4;
        private Label lblInfoZeile3;
        private Label lblInfoZeile2;
        private Label lblInfoZeile1;
        private Label lblUberGR;
        private Label uGR18;
        private Label uGR17;
        private Label uGR16;
        private Label uGR13;
        private Label uGR14;
        private Label uGR15;
        private Label uGR12;
        private Label uGR11;
        private Label uGR10;
        private Label uGR09;
        private Label uGR08;
        private Label uGR07;
        private Label uGR04;
        private Label uGR05;
        private Label uGR06;
        private Label uGR03;
        private Label uGR02;
        private Label uGR01;
        private Panel panel2;
        private CheckBox cbWerbeKennzeichen;
		private Label LA18;
        private Label LA17;
        private Label LA16;
        private Label LA13;
        private Label LA14;
        private Label LA15;
        private Label LA12;
        private Label LA11;
        private Label LA10;
        private Label LA09;
        private Label LA08;
        private Label LA07;
        private Label LA04;
        private Label LA05;
        private Label LA06;
        private Label LA03;
        private Label LA02;
        private Label LA01;
        private Label PricePositionLbl;
        private Label QuantitiesPositionLbl;
        private Label SizePositionLbl;
        private ComboBox KundenartikelComboBox;
		#endregion Private vars

		#region Properties
		/// <summary>
		/// Pass-through to mFormMode. Assigning it runs no other code, so it does not by itself
		/// change any control.
		/// </summary>
		public Orders.FormModes FormMode
		{
			get{return mFormMode;}
			set{mFormMode = value;}
		}

		/// <summary>
		/// Reads -1 until a caller assigns a value, because of the initializer on mAuftragsartID.
		/// </summary>
		public int AuftragsartID
		{
			get{return mAuftragsartID;}
			set{mAuftragsartID = value;}
		}

		/// <summary>
		/// Stores the AuftragsArt object separately from AuftragsartID. Setting one never updates
		/// the other.
		/// </summary>
		public WinComeleo.Utils.AuftragsArt AuftragsArt
		{
			get{return mAuftragsart;}
			set{mAuftragsart = value;}
		}

		/// <summary>
		/// Plain flag. The setter does nothing beyond storing the value.
		/// </summary>
		public bool MultiSelected
		{
			get{return mMultiSelected;}
			set{mMultiSelected = value;}
		}

		/// <summary>
		/// Starts as true through the mChangeDate initializer, so it stays true unless a caller
		/// sets it to false.
		/// </summary>
		public bool ChangeDate
		{
			get{return mChangeDate;}
			set{mChangeDate = value;}
		}

		/// <summary>
		/// Starts as true through the mChangeRabatt initializer, so it stays true unless a caller
		/// clears it.
		/// </summary>
		public bool ChangeRabatt
		{
			get{return mChangeRabatt;}
			set{mChangeRabatt = value;}
		}

		/// <summary>
		/// Like AuftragsartID, it reads -1 until a caller assigns it.
		/// </summary>
		public int KundenID
		{
			get{return mKundenID;}
			set{mKundenID = value;}
		}

		/// <summary>
		/// Field initializers run before the constructor body, so these defaults are already in
		/// place when InitializeComponent executes.
		/// </summary>
		private int mAuftragsartID = -1;
		private bool mChangeDate = true;
		private bool mChangeRabatt = true;
		private int mKundenID = -1;
		#endregion

		#region Constructors and Destructor
		public PositionForm()
		{
			// Must come first because it creates the Label and Button instances. Setting Text on
			// those fields before this call would dereference null and throw
			// NullReferenceException.
			InitializeComponent();

            // Each caption comes from a fixed index into Orders.LangArr, so editing the array's
            // order changes which text appears where.
            PricePositionLbl.Text = Orders.LangArr[123];
            QuantitiesPositionLbl.Text = Orders.LangArr[88];
            SizePositionLbl.Text = Orders.LangArr[351];
            label19.Text = Orders.LangArr[150];
			// Entry 148 is assigned first as a fallback. If LangArr[699] is null, label20 keeps
			// the entry 148 text.
			label20.Text = Orders.LangArr[148];
			// Entry 699 replaces the fallback only when it is non-null. An empty string still
			// counts as present and would overwrite the fallback.
			if (Orders.LangArr[699] != null) {
				label20.Text = Orders.LangArr[699];
			}
			label21.Text = Orders.LangArr[345];
			// button1 and button2 take entries 21 and 20 respectively, in reverse index order.
			button1.Text = Orders.LangArr[21];
			button2.Text = Orders.LangArr[20];
			// Sets the form's title bar text.
			this.Text = Orders.LangArr[89];
			lblEKPrice.Text = Orders.LangArr[149];
			// This is the last localized caption. The remaining controls keep whatever text
			// InitializeComponent gave them.
			lblRabattarten.Text = Orders.LangArr[333];
		}

		#endregion
	}
}
