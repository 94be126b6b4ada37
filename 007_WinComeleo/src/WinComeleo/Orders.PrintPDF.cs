/*
 * Produces the confirmation PDF for one order and then opens it in the system's PDF viewer. The
 * work runs in three stages. First it picks the output folder from the stored PDFPrintingFolder
 * setting or a folder dialog. Next it chooses one report class by comparing the uppercased m_Kunde
 * with fixed client names. Finally, after a successful CreatePDF, it opens the path the report
 * gives back in GeneratedPDFFile. The method reads static state of Orders, such as m_Kunde, the
 * order dataset, the database login values and LangArr, so these must be set before the call, and
 * a null m_Kunde throws at the first name test after the folder is already chosen. Some branches
 * leave lasting changes on shared objects: the primary key of the KundenTexte table and the row
 * filter on the Auftraege default view.
 */
using System;
using System.Data;
using System.Diagnostics;
using System.Windows.Forms;
using System.IO;
using CrystalDecisions.Shared;
using ReportLibrary;

namespace WinComeleo
{
    public static partial class Orders
    {        
        /// <summary>
        /// Builds the confirmation PDF for one order with the report class picked by the client
        /// company name in m_Kunde, then opens the file. It returns early, with no file opened, if
        /// no folder is chosen or report generation fails.
        /// </summary>
        public static void PrintPDF(int OrderID)
        {
            // Gets the folder each chosen report writes into, and is passed unchanged to that
            // report as PDFFolder.
            string strPDFFolder = string.Empty;
            // The saved folder is used only if it still exists on disk. If it was deleted or
            // renamed, the folder dialog is shown again and the new choice overwrites the saved
            // value.
            string strPDFFolderReg = Global.RegRead("PDFPrintingFolder");
            // Built with a trailing backslash for the TALNODEX report. The SYNOZA, CYDENIA, OBROZA
            // and RENVETIA branches build the same path themselves without it.
            string strIMGFolder = Location + "\\" + Kunde + "\\";

            // The empty test comes first, and && skips the second part when it is true, so
            // DirectoryInfo is never built from an empty string, which its constructor rejects
            // with an exception. A non-empty path that is missing on disk only makes Exists false,
            // and the dialog below then runs.
            if (!string.IsNullOrEmpty(strPDFFolderReg) && new DirectoryInfo(strPDFFolderReg).Exists) 
            {
                // The stored text is used exactly as saved, with or without a trailing backslash,
                // so the reports get whatever form RegWrite last stored.
                strPDFFolder = strPDFFolderReg;
            }
            // Still empty here when nothing was saved or the saved folder is gone. The dialog then
            // runs once, and its result is saved for later calls.
            if (string.IsNullOrEmpty(strPDFFolder))
            {
                // The dialog is created only on this path, so a valid saved folder means the user
                // is never asked.
                var objFolderBrowserDialog = new FolderBrowserDialog();
                // With the root at the desktop, the folder tree starts there, and the user can
                // only browse folders under it.
                objFolderBrowserDialog.RootFolder = System.Environment.SpecialFolder.Desktop;
                // ShowDialog blocks until the dialog closes. Any result other than OK, such as
                // Cancel or closing the window, goes to the error branch.
                if (objFolderBrowserDialog.ShowDialog() == DialogResult.OK)
                {
                    // This path becomes both the folder for this call and the stored default for
                    // later calls.
                    strPDFFolder = objFolderBrowserDialog.SelectedPath;
                    // The setting is written only after a confirmed choice. Cancelling the dialog
                    // leaves the stored value as it was.
                    Global.RegWrite("PDFPrintingFolder", strPDFFolder);
                }
                else
                {
                    // Cancelling means there is nowhere to write the PDF, so the method stops
                    // before any report is created.
                    MessageBox.Show("Please, select a folder!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    // Leaving here means no report object is created and nothing is opened.
                    return;
                }
            }

            // Stays empty when no branch matches m_Kunde. The final check then skips opening a
            // file, and the user gets no message.
            string sFilename = string.Empty;            
            // This check and the ALDEFEN check below are separate if statements, not part of the
            // chain. After either of them runs, the RENVALIA chain is still evaluated, and its
            // final else is entered. Since none of the names there match LANVOTEC or ALDEFEN, sFilename
            // keeps the value set here.
            if (m_Kunde.ToUpper() == "LANVOTEC" || m_Kunde.ToUpper() == "LANVOTEC30")
            {
                // Each report branch follows the same order: create the report, set its inputs,
                // call CreatePDF, and read GeneratedPDFFile only after a true result. A new report
                // object is made on each call, so nothing set on one print carries over to the
                // next.
                var rptLaufdetail = new ReportLibrary.LANVOTECReportClass();
                // The same four connection values go to every report. They are static members of
                // Orders read at call time, so a change to them between calls applies to the next
                // print.
                rptLaufdetail.setLoginData(strDBUsername, strDBPassword, ServerAddress, ServerPort);
                rptLaufdetail.LangArr = LangArr;
                rptLaufdetail.PDFFolder = strPDFFolder;
                // Customer gets m_Kunde as stored, not the uppercased form used in the test. For
                // example, "Lanvotec30" matches here and the report receives "Lanvotec30".
                rptLaufdetail.Customer = m_Kunde;

                // Every branch stops on a false result, so a failed report never leaves an older
                // file name behind to be opened.
                if (!rptLaufdetail.CreatePDF(m_AuftragsDataset, OrderID))
                {
                    // The message box is modal, and returning right after it keeps sFilename
                    // empty, so the open step at the end never runs for a failed report.
                    MessageBox.Show("File generation process was failed!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    return;
                }
                // The path is read only after CreatePDF returned true, and it is the value later
                // given to the viewer.
                sFilename = rptLaufdetail.GeneratedPDFFile;                                        
            }     
            // The uppercasing makes the test ignore case. For example, "aldefen30" becomes
            // "ALDEFEN30" and matches, while "ALDEFEN40" matches no branch at all.
            if (m_Kunde.ToUpper() == "ALDEFEN" || m_Kunde.ToUpper() == "ALDEFEN30")
            {
                // Both ALDEFEN and ALDEFEN30 use the report class named for ALDEFEN30.
                var rptLaufdetail = new ReportLibrary.ALDEFEN30ReportClass();
                rptLaufdetail.setLoginData(strDBUsername, strDBPassword, ServerAddress, ServerPort);
                rptLaufdetail.LangArr = LangArr;
                // The report gets the shared KundenTexte table object itself. This branch does not
                // set its primary key, so a key is present only if an earlier call went through a
                // branch that sets one, since that key stays on the table.
                rptLaufdetail.dtKundenTexts = Database.DataSource.KundenTexte;
                rptLaufdetail.PDFFolder = strPDFFolder;
                rptLaufdetail.Customer = m_Kunde;

                // Nearly every branch passes m_AuftragsDataset with OrderID. The only exception is
                // the multi-client branch further down, which passes a derived dataset.
                if (!rptLaufdetail.CreatePDF(m_AuftragsDataset, OrderID))
                {
                    MessageBox.Show("File generation process was failed!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    return;
                }
                // When this branch succeeds, the RENVALIA test below still runs and reaches its
                // final else, but no later branch overwrites this value.
                sFilename = rptLaufdetail.GeneratedPDFFile;
            }
            // The else-if chain starts here. Every name below is tested only if RENVALIA did not
            // match, and the first matching branch wins.
            if (m_Kunde.ToUpper() == "RENVALIA" || m_Kunde.ToUpper() == "RENVALIA30")
            {
                // RENVALIA is a different name from RENVETIA, which is handled at the end of the
                // nested chain with a different report class and more inputs.
                var rptLaufdetail = new ReportLibrary.RENVALIAReportClass();
                rptLaufdetail.setLoginData(strDBUsername, strDBPassword, ServerAddress, ServerPort);
                rptLaufdetail.LangArr = LangArr;
                rptLaufdetail.PDFFolder = strPDFFolder;
                // Like the LANVOTEC branch, this report gets only the common inputs: login values,
                // LangArr, folder and customer name.
                rptLaufdetail.Customer = m_Kunde;

                if (!rptLaufdetail.CreatePDF(m_AuftragsDataset, OrderID))
                {
                    MessageBox.Show("File generation process was failed!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    return;
                }
                // A match here skips the whole rest of the chain, including the nested else block.
                sFilename = rptLaufdetail.GeneratedPDFFile;
            }   
            else if (m_Kunde.ToUpper() == "ZALSAVO30" || m_Kunde.ToUpper() == "DORROFEN")
            {
                // ZALSAVO30 and DORROFEN share this report class. A plain ZALSAVO without the
                // suffix is not listed anywhere, so it gets no report and no file is opened.
                var rptLaufdetail = new ReportLibrary.ZALSAVO30ReportClass();
                rptLaufdetail.setLoginData(strDBUsername, strDBPassword, ServerAddress, ServerPort);
                rptLaufdetail.LangArr = LangArr;
                rptLaufdetail.PDFFolder = strPDFFolder;
                rptLaufdetail.Customer = m_Kunde;

                if (!rptLaufdetail.CreatePDF(m_AuftragsDataset, OrderID))
                {
                    MessageBox.Show("File generation process was failed!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    return;
                }
                // The file name from this report goes straight to the open step, since the else-if
                // chain ends on a match.
                sFilename = rptLaufdetail.GeneratedPDFFile;
            }     
            else if (m_Kunde.ToUpper().Equals("SYVEZABV10"))
            {
                // Equals here is the same case-sensitive ordinal test as ==, applied to the
                // uppercased text, so "syvezabv10" matches. SYVEZABV03 and SYVEZABV04 are not
                // tested here and fall through to the multi-client branch.
                var rptLaufdetail = new ReportLibrary.SYVEZAReportClass();
                rptLaufdetail.setLoginData(strDBUsername, strDBPassword, ServerAddress, ServerPort);
                rptLaufdetail.LangArr = LangArr;
                rptLaufdetail.PDFFolder = strPDFFolder;
                rptLaufdetail.Customer = m_Kunde;

                if (!rptLaufdetail.CreatePDF(m_AuftragsDataset, OrderID))
                {
                    MessageBox.Show("File generation process was failed!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    return;
                }
                // This is the last branch before the nested chain. Names not matched so far are
                // all tested inside the else block.
                sFilename = rptLaufdetail.GeneratedPDFFile;
            }  
            else
            {
                // Every client not handled above is tested in this nested chain. The order of the
                // tests matters when a name appears in more than one list.
                if (m_Kunde.ToUpper() == "TALNODEX" ||
                    m_Kunde.ToUpper() == "TALNODEX30")
                {
                    // Apart from the four branches at the end of the chain, this is the only
                    // branch that sets ImageFolder on its report.
                    var rptLaufdetail = new ReportLibrary.TALNODEXReportClass();
                    rptLaufdetail.setLoginData(strDBUsername, strDBPassword, ServerAddress, ServerPort);
                    rptLaufdetail.LangArr = LangArr;
                    rptLaufdetail.PDFFolder = strPDFFolder;
                    rptLaufdetail.Customer = m_Kunde;
                    // This report takes the image path with the trailing backslash built at the
                    // top of the method.
                    rptLaufdetail.ImageFolder = strIMGFolder;
                    // The table is handed over before its key is set below. Both refer to the same
                    // object, so the key is already in place when CreatePDF runs.
                    rptLaufdetail.dtKundenTexts = Database.DataSource.KundenTexte;

                    // The primary key is set on the shared KundenTexte table before CreatePDF
                    // runs, and the report was given that same table object just above. Setting it
                    // throws if the Row column holds duplicate or null values. Columns["Row"]
                    // gives null if the column is missing, which also makes the assignment fail.
                    // The key stays on the table after this method returns.
                    Database.DataSource.KundenTexte.PrimaryKey = new DataColumn[] { Database.DataSource.KundenTexte.Columns["Row"] };

                    // CreatePDF runs after the primary key assignment. If that assignment throws,
                    // the method leaves with the exception and shows no message box.
                    if (!rptLaufdetail.CreatePDF(m_AuftragsDataset, OrderID))
                    {
                        MessageBox.Show("File generation process was failed!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                        return;
                    }
                    // Reached only on success. Ending this branch skips every other name test in
                    // the nested chain.
                    sFilename = rptLaufdetail.GeneratedPDFFile;                    

                }
                else if (m_Kunde.ToUpper() == "VALTETOR30" || m_Kunde.ToUpper() == "VALTETOR")
                {
                    // VALTETOR30 and VALTETOR share one report class. The order of the names
                    // inside the || test does not change the result.
                    var rptLaufdetail = new ReportLibrary.VALTETORReportClass();
                    rptLaufdetail.setLoginData(strDBUsername, strDBPassword, ServerAddress, ServerPort);
                    rptLaufdetail.LangArr = LangArr;
                    rptLaufdetail.PDFFolder = strPDFFolder;
                    rptLaufdetail.Customer = m_Kunde;

                    // The failure path is the same as in the other branches: message, return,
                    // nothing opened.
                    if (!rptLaufdetail.CreatePDF(m_AuftragsDataset, OrderID))
                    {
                        MessageBox.Show("File generation process was failed!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                        return;
                    }
                    sFilename = rptLaufdetail.GeneratedPDFFile;
                }
                else if (m_Kunde.ToUpper() == "PROX30" || m_Kunde.ToUpper() == "PROX")
                {
                    // The names are compared for exact equality, so a name such as PROX40, which
                    // is not listed, matches no branch and leaves sFilename empty.
                    var rptLaufdetail = new ReportLibrary.PROXReportClass();
                    rptLaufdetail.setLoginData(strDBUsername, strDBPassword, ServerAddress, ServerPort);
                    rptLaufdetail.LangArr = LangArr;
                    rptLaufdetail.PDFFolder = strPDFFolder;
                    rptLaufdetail.Customer = m_Kunde;

                    if (!rptLaufdetail.CreatePDF(m_AuftragsDataset, OrderID))
                    {
                        MessageBox.Show("File generation process was failed!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                        return;
                    }
                    sFilename = rptLaufdetail.GeneratedPDFFile;
                }
                else if (m_Kunde.ToUpper() == "BRISATRA30" || m_Kunde.ToUpper() == "BRISATRA" || m_Kunde.ToUpper() == "BRISATRA40")
                {
                    // BRISATRA40 is listed here and also in the multi-client list below. This test
                    // comes first, so BRISATRA40 gets BRISATRAReportClass, while BRISATRA40TEST,
                    // listed only below, gets the multi-client report.
                    var rptLaufdetail = new ReportLibrary.BRISATRAReportClass();
                    rptLaufdetail.setLoginData(strDBUsername, strDBPassword, ServerAddress, ServerPort);
                    rptLaufdetail.LangArr = LangArr;
                    rptLaufdetail.PDFFolder = strPDFFolder;
                    rptLaufdetail.Customer = m_Kunde;

                    if (!rptLaufdetail.CreatePDF(m_AuftragsDataset, OrderID))
                    {
                        MessageBox.Show("File generation process was failed!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                        return;
                    }
                    sFilename = rptLaufdetail.GeneratedPDFFile;
                }
                else if (m_Kunde.ToUpper() == "BELRIDEX30" || m_Kunde.ToUpper() == "BELRIDEX")
                {
                    // BELRIDEX40 is not in this test or any later list, so that name gets no
                    // report.
                    var rptLaufdetail = new ReportLibrary.BELRIDEXReportClass();
                    rptLaufdetail.setLoginData(strDBUsername, strDBPassword, ServerAddress, ServerPort);
                    rptLaufdetail.LangArr = LangArr;
                    rptLaufdetail.PDFFolder = strPDFFolder;
                    rptLaufdetail.Customer = m_Kunde;

                    if (!rptLaufdetail.CreatePDF(m_AuftragsDataset, OrderID))
                    {
                        MessageBox.Show("File generation process was failed!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                        return;
                    }
                    sFilename = rptLaufdetail.GeneratedPDFFile;
                }
                else if (m_Kunde.ToUpper() == "OGE30" || m_Kunde.ToUpper() == "OGE")
                {
                    // Only OGE30 and OGE reach this report.
                    var rptLaufdetail = new ReportLibrary.OGEReportClass();
                    rptLaufdetail.setLoginData(strDBUsername, strDBPassword, ServerAddress, ServerPort);
                    rptLaufdetail.LangArr = LangArr;
                    rptLaufdetail.PDFFolder = strPDFFolder;
                    rptLaufdetail.Customer = m_Kunde;

                    if (!rptLaufdetail.CreatePDF(m_AuftragsDataset, OrderID))
                    {
                        MessageBox.Show("File generation process was failed!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                        return;
                    }
                    sFilename = rptLaufdetail.GeneratedPDFFile;
                }
                else if (m_Kunde.ToUpper() == "LORRINOR30" || m_Kunde.ToUpper() == "LORRINOR")
                {
                    // This branch adds the Vertreter table to the common inputs but gets neither
                    // KundenTexte nor an image folder.
                    var rptLaufdetail = new ReportLibrary.LORRINORReportClass();
                    rptLaufdetail.setLoginData(strDBUsername, strDBPassword, ServerAddress, ServerPort);
                    rptLaufdetail.LangArr = LangArr;
                    // Vertreter is read in full from the database on every call, not cached
                    // between prints.
                    rptLaufdetail.Vertreter = Database.Execute("select * from Vertreter");
                    // The folder and customer are set after the Vertreter query. If that query
                    // throws, the method leaves before CreatePDF.
                    rptLaufdetail.PDFFolder = strPDFFolder;
                    rptLaufdetail.Customer = m_Kunde;

                    if (!rptLaufdetail.CreatePDF(m_AuftragsDataset, OrderID))
                    {
                        MessageBox.Show("File generation process was failed!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                        return;
                    }
                    sFilename = rptLaufdetail.GeneratedPDFFile;
                }
                else if (m_Kunde.ToUpper() == "HUBERTEST" || m_Kunde.ToUpper() == "HUBERTEST30" || m_Kunde.ToUpper() == "HUBERHOLDING30" || m_Kunde.ToUpper() == "HUBERHOLDING60" || m_Kunde.ToUpper() == "HUBERHOLDING60NAV")
                {
                    // The test and holding names with suffixes 30, 60 and 60NAV, plus plain
                    // HUBERTEST, use this class. The 40 and 50 variants go to the next branch.
                    var rptLaufdetail = new ReportLibrary.HUBERHOLDINGReportClass();
                    rptLaufdetail.setLoginData(strDBUsername, strDBPassword, ServerAddress, ServerPort);
                    rptLaufdetail.LangArr = LangArr;
                    // The same full Vertreter query as the LORRINOR branch, run again for this
                    // report.
                    rptLaufdetail.Vertreter = Database.Execute("select * from Vertreter");
                    // As in the ALDEFEN branch, the key on KundenTexte is not set here. It is
                    // present only if an earlier call in this session set it.
                    rptLaufdetail.dtKundenTexts = Database.DataSource.KundenTexte;
                    // The DataSet indexer by name gives null when no Auftragserweiterungen table
                    // exists, and the report then gets null instead of a table.
                    rptLaufdetail.dtAuftragserweiterungen = Orders.AuftragserweiterungenDataset.Tables["Auftragserweiterungen"];
                    rptLaufdetail.PDFFolder = strPDFFolder;
                    rptLaufdetail.Customer = m_Kunde;

                    if (!rptLaufdetail.CreatePDF(m_AuftragsDataset, OrderID))
                    {
                        MessageBox.Show("File generation process was failed!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                        return;
                    }
                    sFilename = rptLaufdetail.GeneratedPDFFile;
                }
                else if (m_Kunde.ToUpper() == "HUBERTEST40" || m_Kunde.ToUpper() == "HUBERHOLDING40" || m_Kunde.ToUpper() == "HUBERTEST50" || m_Kunde.ToUpper() == "HUBERHOLDING50")
                {
                    // The 40 and 50 variants of both the test and holding names share this class.
                    // It gets the same inputs as the branch above, plus the Kundenartikelnummer
                    // table.
                    var rptLaufdetail = new ReportLibrary.HUBERHOLDING40ReportClass();
                    rptLaufdetail.setLoginData(strDBUsername, strDBPassword, ServerAddress, ServerPort);
                    rptLaufdetail.LangArr = LangArr;
                    rptLaufdetail.Vertreter = Database.Execute("select * from Vertreter");
                    rptLaufdetail.dtKundenTexts = Database.DataSource.KundenTexte;
                    // Only this branch supplies the Kundenartikelnummer table. It is read in full
                    // on every call.
                    rptLaufdetail.dtKundenArtikelnummer = Database.Execute("select * from Kundenartikelnummer");
                    // This is the same table lookup as in the branch above, so a missing table
                    // again gives null.
                    rptLaufdetail.dtAuftragserweiterungen = Orders.AuftragserweiterungenDataset.Tables["Auftragserweiterungen"];
                    rptLaufdetail.PDFFolder = strPDFFolder;
                    rptLaufdetail.Customer = m_Kunde;

                    if (!rptLaufdetail.CreatePDF(m_AuftragsDataset, OrderID))
                    {
                        MessageBox.Show("File generation process was failed!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                        return;
                    }
                    sFilename = rptLaufdetail.GeneratedPDFFile;
                }                
                else if (m_Kunde.ToUpper() == "JALROZO30" || m_Kunde.ToUpper() == "JALROZO")
                {
                    // JALROZO40 and JALROZO40TEST are not here. They appear only in the
                    // multi-client list below.
                    var rptLaufdetail = new ReportLibrary.JALROZOReportClass();
                    rptLaufdetail.setLoginData(strDBUsername, strDBPassword, ServerAddress, ServerPort);
                    rptLaufdetail.LangArr = LangArr;
                    rptLaufdetail.PDFFolder = strPDFFolder;
                    rptLaufdetail.Customer = m_Kunde;

                    if (!rptLaufdetail.CreatePDF(m_AuftragsDataset, OrderID))
                    {
                        MessageBox.Show("File generation process was failed!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                        return;
                    }
                    sFilename = rptLaufdetail.GeneratedPDFFile;
                }
                else if (m_Kunde.ToUpper() == "GARDANIA30" || m_Kunde.ToUpper() == "GARDANIA")
                {
                    // GARDANIA gets only the common inputs.
                    var rptLaufdetail = new ReportLibrary.GARDANIAReportClass();
                    rptLaufdetail.setLoginData(strDBUsername, strDBPassword, ServerAddress, ServerPort);
                    rptLaufdetail.LangArr = LangArr;
                    rptLaufdetail.PDFFolder = strPDFFolder;
                    rptLaufdetail.Customer = m_Kunde;

                    if (!rptLaufdetail.CreatePDF(m_AuftragsDataset, OrderID))
                    {
                        MessageBox.Show("File generation process was failed!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                        return;
                    }
                    sFilename = rptLaufdetail.GeneratedPDFFile;
                }
                else if (m_Kunde.ToUpper() == "QUAVIVIO30" || m_Kunde.ToUpper() == "QUAVIVIO" || m_Kunde.ToUpper() == "QUAVIVIO40")
                {
                    // Unlike most 40 names, QUAVIVIO40 is matched here rather than in the
                    // multi-client list.
                    var rptLaufdetail = new ReportLibrary.QUAVIVIOReportClass();
                    rptLaufdetail.setLoginData(strDBUsername, strDBPassword, ServerAddress, ServerPort);
                    rptLaufdetail.LangArr = LangArr;
                    rptLaufdetail.PDFFolder = strPDFFolder;
                    rptLaufdetail.Customer = m_Kunde;

                    if (!rptLaufdetail.CreatePDF(m_AuftragsDataset, OrderID))
                    {
                        MessageBox.Show("File generation process was failed!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                        return;
                    }
                    sFilename = rptLaufdetail.GeneratedPDFFile;
                }
                else if (m_Kunde.ToUpper() == "PELBETIX30" || m_Kunde.ToUpper() == "PELBETIX")
                {
                    // PELBETIX40 and PELBETIX40TEST skip this branch and reach the multi-client
                    // report further down.
                    var rptLaufdetail = new ReportLibrary.PELBETIXReportClass();
                    rptLaufdetail.setLoginData(strDBUsername, strDBPassword, ServerAddress, ServerPort);
                    rptLaufdetail.LangArr = LangArr;
                    rptLaufdetail.PDFFolder = strPDFFolder;
                    rptLaufdetail.Customer = m_Kunde;

                    if (!rptLaufdetail.CreatePDF(m_AuftragsDataset, OrderID))
                    {
                        MessageBox.Show("File generation process was failed!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                        return;
                    }
                    sFilename = rptLaufdetail.GeneratedPDFFile;
                }
                else if (m_Kunde.ToUpper() == "SYVANOR30" || m_Kunde.ToUpper() == "SYVANOR")
                {
                    // SYVANOR40 and its TEST variant go to the multi-client branch. Only the 30
                    // and plain names reach this class.
                    var rptLaufdetail = new ReportLibrary.SYVANORReportClass();
                    rptLaufdetail.setLoginData(strDBUsername, strDBPassword, ServerAddress, ServerPort);
                    rptLaufdetail.LangArr = LangArr;
                    rptLaufdetail.PDFFolder = strPDFFolder;
                    rptLaufdetail.Customer = m_Kunde;

                    if (!rptLaufdetail.CreatePDF(m_AuftragsDataset, OrderID))
                    {
                        MessageBox.Show("File generation process was failed!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                        return;
                    }
                    sFilename = rptLaufdetail.GeneratedPDFFile;
                }
                else if (m_Kunde.ToUpper() == "TELVAZO30" || m_Kunde.ToUpper() == "TELVAZO")
                {
                    // TELVAZO has no 40 variant in any list.
                    var rptLaufdetail = new ReportLibrary.TELVAZOReportClass();
                    rptLaufdetail.setLoginData(strDBUsername, strDBPassword, ServerAddress, ServerPort);
                    rptLaufdetail.LangArr = LangArr;
                    rptLaufdetail.PDFFolder = strPDFFolder;
                    rptLaufdetail.Customer = m_Kunde;

                    if (!rptLaufdetail.CreatePDF(m_AuftragsDataset, OrderID))
                    {
                        MessageBox.Show("File generation process was failed!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                        return;
                    }
                    sFilename = rptLaufdetail.GeneratedPDFFile;
                }
                else if (m_Kunde.ToUpper() == "BO30" || m_Kunde.ToUpper() == "BO")
                {
                    // The match is exact, so "bo" becomes "BO" and matches, while BO40 and
                    // BO40TEST go to the multi-client branch.
                    var rptLaufdetail = new ReportLibrary.BOReportClass();
                    rptLaufdetail.setLoginData(strDBUsername, strDBPassword, ServerAddress, ServerPort);
                    rptLaufdetail.LangArr = LangArr;
                    rptLaufdetail.PDFFolder = strPDFFolder;
                    rptLaufdetail.Customer = m_Kunde;

                    if (!rptLaufdetail.CreatePDF(m_AuftragsDataset, OrderID))
                    {
                        MessageBox.Show("File generation process was failed!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                        return;
                    }
                    sFilename = rptLaufdetail.GeneratedPDFFile;
                }
                else if (m_Kunde.ToUpper() == "OBDATIA30" || m_Kunde.ToUpper() == "OBDATIA")
                {
                    // OBDATIA40 and OBDATIA40TEST are handled by the multi-client report, not this
                    // one.
                    var rptLaufdetail = new ReportLibrary.OBDATIAReportClass();
                    rptLaufdetail.setLoginData(strDBUsername, strDBPassword, ServerAddress, ServerPort);
                    rptLaufdetail.LangArr = LangArr;
                    rptLaufdetail.PDFFolder = strPDFFolder;
                    rptLaufdetail.Customer = m_Kunde;

                    if (!rptLaufdetail.CreatePDF(m_AuftragsDataset, OrderID))
                    {
                        MessageBox.Show("File generation process was failed!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                        return;
                    }
                    sFilename = rptLaufdetail.GeneratedPDFFile;
                }
                else if (m_Kunde.ToUpper() == "ZENVORIO30" || m_Kunde.ToUpper() == "ZENVORIO")
                {
                    // Only ZENVORIO30 and ZENVORIO reach this class.
                    var rptLaufdetail = new ReportLibrary.ZENVORIOReportClass();
                    rptLaufdetail.setLoginData(strDBUsername, strDBPassword, ServerAddress, ServerPort);
                    rptLaufdetail.LangArr = LangArr;
                    rptLaufdetail.PDFFolder = strPDFFolder;
                    rptLaufdetail.Customer = m_Kunde;

                    if (!rptLaufdetail.CreatePDF(m_AuftragsDataset, OrderID))
                    {
                        MessageBox.Show("File generation process was failed!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                        return;
                    }
                    sFilename = rptLaufdetail.GeneratedPDFFile;
                }
                else if (m_Kunde.ToUpper() == "VELVAVIK40"
                    || m_Kunde.ToUpper() == "VELVAVIK40TEST"
                    || m_Kunde.ToUpper() == "PELBETIX40"
                    || m_Kunde.ToUpper() == "PELBETIX40TEST"
                    || m_Kunde.ToUpper() == "BO40"
                    || m_Kunde.ToUpper() == "BO40TEST"
                    || m_Kunde.ToUpper() == "SYVANOR40"
                    || m_Kunde.ToUpper() == "SYVANOR40TEST"
                    || m_Kunde.ToUpper() == "OBDATIA40"
                    || m_Kunde.ToUpper() == "OBDATIA40TEST"
                    || m_Kunde.ToUpper() == "JALROZO40"
                    || m_Kunde.ToUpper() == "JALROZO40TEST"
                    || m_Kunde.ToUpper() == "BRISATRA40"
                    || m_Kunde.ToUpper() == "BRISATRA40TEST"
                    || m_Kunde.ToUpper() == "SYVEZABV03"
                    || m_Kunde.ToUpper() == "SYVEZABV03TEST"
                    || m_Kunde.ToUpper() == "SYVEZABV04"
                    || m_Kunde.ToUpper() == "SYVEZABV04TEST"
                    || m_Kunde.ToUpper() == "JOKER"
                    || m_Kunde.ToUpper() == "JOKERTEST"
                    || m_Kunde.ToUpper() == "IXRENO"
                    || m_Kunde.ToUpper() == "SHOE52TEST"
                    || m_Kunde.ToUpper() == "KEDS"
                    || m_Kunde.ToUpper() == "SYVEZABV03"
                    || m_Kunde.ToUpper() == "SYVEZABV04"
                    || m_Kunde.ToUpper() == "SYRORA")
                {
                    // Many clients share this single report class. The Customer value set below is
                    // the only input that tells them apart.
                    var rptLaufdetail = new ReportLibrary.TORRIMEXMULTIReportClass();
                    rptLaufdetail.setLoginData(strDBUsername, strDBPassword, ServerAddress, ServerPort);
                    rptLaufdetail.LangArr = LangArr;
                    rptLaufdetail.PDFFolder = strPDFFolder;
                    rptLaufdetail.Customer = m_Kunde;

                    // Only this branch builds its input with MakeDataSetWithVKPrices. OrderID goes
                    // both to that method and to CreatePDF. The derived dataset is created inside
                    // the condition, so it is built once per call and is not kept after it.
                    if (!rptLaufdetail.CreatePDF(MakeDataSetWithVKPrices(m_AuftragsDataset, OrderID), OrderID))
                    {
                        MessageBox.Show("File generation process was failed!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                        return;
                    }
                    // A name listed twice, such as SYVEZABV03, matches on its first entry. The
                    // repeat changes nothing.
                    sFilename = rptLaufdetail.GeneratedPDFFile;
                }
                else if (m_Kunde.ToUpper() == "LORLALOR30" || m_Kunde.ToUpper() == "LORLALOR")
                {
                    // These names are recognised but have no report, so the user gets an error,
                    // and the return keeps sFilename empty so nothing is opened.
                    MessageBox.Show("File generation process was failed!\n No LORLALORReportClass exists!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    return;
                }
                else if (m_Kunde.ToUpper().Equals("SYNOZA") || m_Kunde.ToUpper().Equals("SYNOZA30"))
                {
                    // The filter is set on the table's DefaultView, which is shared. It stays in
                    // place after this method returns, for any other code that reads that view.
                    // This branch reads AuftragsDataset while CreatePDF receives
                    // m_AuftragsDataset.
                    DataView dataView = AuftragsDataset.Tables["Auftraege"].DefaultView;
                    // OrderID is an int, so the filter text is always a plain number. For example,
                    // 1234 gives "AuftragsID=1234".
                    dataView.RowFilter = "AuftragsID=" + OrderID.ToString();  
                    
                    // The report is created only after the view filter is set, so the filter is
                    // already in place when CreatePDF runs.
                    var rptLaufdetail = new ReportLibrary.SYNOZAReportClass();
                    rptLaufdetail.setLoginData(strDBUsername, strDBPassword, ServerAddress, ServerPort);
                    rptLaufdetail.Vertreter = Database.Execute("select * from Vertreter");
                    rptLaufdetail.LangArr = LangArr;
                    rptLaufdetail.PDFFolder = strPDFFolder;
                    rptLaufdetail.Customer = m_Kunde;
                    // Built without a trailing backslash, unlike strIMGFolder above.
                    rptLaufdetail.ImageFolder = Location + "\\" + Kunde;
                    // The key is set before dtKundenTexts is assigned. Because both refer to the
                    // same table object, the report sees the key either way. The same throwing
                    // rules apply as in the TALNODEX branch.
                    Database.DataSource.KundenTexte.PrimaryKey = new DataColumn[] { Database.DataSource.KundenTexte.Columns["Row"] };
                    // The report gets the table only after its primary key is assigned, so a
                    // failed key assignment leaves this report without it and ends the method.
                    rptLaufdetail.dtKundenTexts = Database.DataSource.KundenTexte;

                    // The report gets m_AuftragsDataset, while the filter above was set on a view
                    // of AuftragsDataset.
                    if (!rptLaufdetail.CreatePDF(m_AuftragsDataset, OrderID))
                    {
                        MessageBox.Show("File generation process was failed!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                        return;
                    }
                    sFilename = rptLaufdetail.GeneratedPDFFile;
                }
                else if (m_Kunde.ToUpper().Equals("CYDENIA") || m_Kunde.ToUpper().Equals("CYDENIA30"))
                {
                    // Same shared-view filter as the SYNOZA branch, so it too stays in place after
                    // this call.
                    DataView dataView = AuftragsDataset.Tables["Auftraege"].DefaultView;
                    // For example, OrderID 57 gives the filter text "AuftragsID=57", so the view
                    // shows only that order's rows.
                    dataView.RowFilter = "AuftragsID=" + OrderID.ToString();

                    // This is the same setup as the SYNOZA branch except for the report class.
                    var rptLaufdetail = new ReportLibrary.CYDENIAReportClass();
                    rptLaufdetail.setLoginData(strDBUsername, strDBPassword, ServerAddress, ServerPort);
                    rptLaufdetail.Vertreter = Database.Execute("select * from Vertreter");
                    rptLaufdetail.LangArr = LangArr;
                    rptLaufdetail.PDFFolder = strPDFFolder;
                    rptLaufdetail.Customer = m_Kunde;
                    // The image path uses Kunde, while the name test uses m_Kunde.
                    rptLaufdetail.ImageFolder = Location + "\\" + Kunde;
                    // The same key assignment as in the TALNODEX and SYNOZA branches. Repeating it
                    // on a later call replaces the key with the same column.
                    Database.DataSource.KundenTexte.PrimaryKey = new DataColumn[] { Database.DataSource.KundenTexte.Columns["Row"] };
                    rptLaufdetail.dtKundenTexts = Database.DataSource.KundenTexte;

                    if (!rptLaufdetail.CreatePDF(m_AuftragsDataset, OrderID))
                    {
                        MessageBox.Show("File generation process was failed!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                        return;
                    }
                    sFilename = rptLaufdetail.GeneratedPDFFile;
                }
                else if (m_Kunde.ToUpper().Equals("OBROZA") || m_Kunde.ToUpper().Equals("OBROZA30"))
                {
                    // Same shared-view filter as the SYNOZA branch, so it too stays in place after
                    // this call.
                    DataView dataView = AuftragsDataset.Tables["Auftraege"].DefaultView;
                    // The filter replaces any earlier RowFilter on the shared view, including one
                    // left by another branch.
                    dataView.RowFilter = "AuftragsID=" + OrderID.ToString();

                    // The same steps as the CYDENIA branch, with OBROZAReportClass.
                    var rptLaufdetail = new ReportLibrary.OBROZAReportClass();
                    rptLaufdetail.setLoginData(strDBUsername, strDBPassword, ServerAddress, ServerPort);
                    rptLaufdetail.Vertreter = Database.Execute("select * from Vertreter");
                    rptLaufdetail.LangArr = LangArr;
                    rptLaufdetail.PDFFolder = strPDFFolder;
                    rptLaufdetail.Customer = m_Kunde;
                    // No trailing backslash here, unlike the TALNODEX branch.
                    rptLaufdetail.ImageFolder = Location + "\\" + Kunde;
                    // If the Row column holds duplicate or null values, this line throws before
                    // the report gets the table.
                    Database.DataSource.KundenTexte.PrimaryKey = new DataColumn[] { Database.DataSource.KundenTexte.Columns["Row"] };
                    rptLaufdetail.dtKundenTexts = Database.DataSource.KundenTexte;

                    if (!rptLaufdetail.CreatePDF(m_AuftragsDataset, OrderID))
                    {
                        MessageBox.Show("File generation process was failed!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                        return;
                    }
                    sFilename = rptLaufdetail.GeneratedPDFFile;
                }
                else if (m_Kunde.ToUpper().Equals("RENVETIA") || m_Kunde.ToUpper().Equals("RENVETIA30"))
                {
                    // Same shared-view filter as the SYNOZA branch, so it too stays in place after
                    // this call.
                    DataView dataView = AuftragsDataset.Tables["Auftraege"].DefaultView;
                    // The filter stays on the shared view after the method returns, even when
                    // CreatePDF fails.
                    dataView.RowFilter = "AuftragsID=" + OrderID.ToString();

                    // This is the last branch in the nested chain. A name that matches no test
                    // reaches the open step with sFilename still empty.
                    var rptLaufdetail = new ReportLibrary.RENVETIAReportClass();
                    rptLaufdetail.setLoginData(strDBUsername, strDBPassword, ServerAddress, ServerPort);
                    rptLaufdetail.Vertreter = Database.Execute("select * from Vertreter");
                    rptLaufdetail.LangArr = LangArr;
                    rptLaufdetail.PDFFolder = strPDFFolder;
                    rptLaufdetail.Customer = m_Kunde;
                    // The same image path form as in the SYNOZA, CYDENIA and OBROZA branches.
                    rptLaufdetail.ImageFolder = Location + "\\" + Kunde;
                    // The same key rules as the branches above. The key is set before the table is
                    // given to the report.
                    Database.DataSource.KundenTexte.PrimaryKey = new DataColumn[] { Database.DataSource.KundenTexte.Columns["Row"] };
                    rptLaufdetail.dtKundenTexts = Database.DataSource.KundenTexte;

                    if (!rptLaufdetail.CreatePDF(m_AuftragsDataset, OrderID))
                    {
                        // As in every branch, a failed report ends the method here, before the
                        // open step.
                        MessageBox.Show("File generation process was failed!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                        return;
                    }
                    // After this assignment the nested chain ends, and the open step below runs
                    // with this path.
                    sFilename = rptLaufdetail.GeneratedPDFFile;
                }
            }            
            // Reached only when a report succeeded, or when no branch matched and the name is
            // empty. Process.Start opens the file with the program Windows associates with PDF
            // files. If no such program is registered, it throws. Mono cannot hand a document to
            // that program itself, so outside Windows xdg-open does, with the path in slashes.
            if (!string.IsNullOrEmpty(sFilename) && Environment.OSVersion.Platform == PlatformID.Unix)
                Process.Start("xdg-open", "\"" + sFilename.Replace('\\', '/') + "\"");
            else if (!string.IsNullOrEmpty(sFilename))
                Process.Start(new ProcessStartInfo(sFilename));
        }
    }
}
