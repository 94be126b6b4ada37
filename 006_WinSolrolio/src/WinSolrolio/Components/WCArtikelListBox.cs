namespace WinSolrolio.Components
{
    /// <summary>
    /// Holds a designer container only and derives from no control, so it has nothing to show.
    /// </summary>
    internal class WCArtikelListBox
    {
        /// <summary> 
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// InitializeComponent is never called here, so components stays null.
        /// </summary>
        public WCArtikelListBox()
        {
        }

        #region Component Designer generated code

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
        }

        #endregion
    }
}
