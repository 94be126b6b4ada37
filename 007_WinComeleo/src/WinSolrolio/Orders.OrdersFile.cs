/*
 * Loads, saves, imports and exports the order data held in the static datasets AuftragsDataset and
 * AuftragserweiterungenDataset, and creates and edits rows in them. ReadOrdersFile and
 * WriteOrdersFile move both datasets to and from their XML files with the schema embedded.
 * ImportOrders backs up the dataset file, calls ReadOrdersFileAfterXMLImport to append orders from
 * a gzip-compressed XML file under new IDs, then writes and reloads both files, or only reloads
 * them if the import failed. SaveSendOrdersFile writes one order's dataset in that same gzip
 * format, and CopyOrders migrates an older dataset file that lacks the Rabatt column. Most
 * failures are caught and shown in a message box or written to the log instead of being thrown.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Windows.Forms;
using System.IO;
using System.IO.Compression;
using System.Text;
using System.Xml;
using System.Drawing;
using System.Net;
using System.Net.Mail;
using CustomUIControls;
using log4net;
using WinComeleo.Utils;

namespace WinComeleo
{
    public static partial class Orders
    {
        /// <summary>
        /// Sends a fixed error-report mail over SMTP with SSL on port 587. Any failure, such as a
        /// connection, authentication or send error, is caught and its full exception text is shown
        /// in a message box, so callers never see an exception from this method.
        /// </summary>
        public static void fehlerberichtSenden(string kunde)
        {
            try
            {
                
                MailMessage mailer = new MailMessage();
                SmtpClient smtp = new SmtpClient("smtp.1und1.de");

                mailer.From = new MailAddress("noreply@orders-app.example");
                mailer.To.Add("support@vendor.example");

                mailer.Subject = "winSOLROLIO - Fehlerbericht";
                mailer.Body = "Dataset Fehler. Kunde muss dataset löschen (orders.cs: 388)";
                smtp.Port = 587;
                smtp.Credentials = new NetworkCredential("mailer@orders-app.example", "<SMTP_PASSWORD>");
                smtp.EnableSsl = true;
                smtp.Send(mailer);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.ToString());
            }
        }

        /// <summary>
        /// Replaces AuftragsDataset with the contents of DatasetFileName, then
        /// AuftragserweiterungenDataset with the contents of AuftragserwieterungenFileName. The two
        /// reads sit in separate try blocks, so a failure reading the first file does not stop the
        /// second from loading.
        /// </summary>
        public static void ReadOrdersFile()
        {
            FileStream stream;
            XmlTextReader xmlReader;
            try
            {
                stream = new FileStream(DatasetFileName, FileMode.Open, FileAccess.Read);
                xmlReader = new XmlTextReader(stream);
                // With no resolver, the reader cannot fetch external entities or DTDs referenced
                // inside the file.
                xmlReader.XmlResolver = null;

                AuftragsDataset = new DataSet();
                AuftragsDataset.Reset();
                // ReadSchema rebuilds the tables from the inline schema that WriteOrdersFile
                // embeds. AcceptChanges then marks the loaded rows Unchanged, so they do not count
                // as pending additions.
                AuftragsDataset.ReadXml(xmlReader, System.Data.XmlReadMode.ReadSchema);
                AuftragsDataset.AcceptChanges();

                xmlReader.Close();

                // The dataset is expected to have four tables. If the count differs and Auftraege
                // has no rows, the file is set aside as a backup. If Auftraege has rows, the user
                // is only warned. If Auftraege is missing, the indexer returns null and the
                // resulting exception lands in the "Error 3" catch.
                if (AuftragsDataset.Tables.Count != 4)
                {
                    if (AuftragsDataset.Tables["Auftraege"].Rows.Count < 1)
                    {
                        DateTime backup_of_File_at = DateTime.Now;

                        try
                        {

                            // Renames the file by appending a suffix of the form
                            // yyyy-MM-dd-HH-mm.bck directly after the full name, extension
                            // included. The year is padded to four digits and the other fields to
                            // two.
                            File.Move(DatasetFileName, DatasetFileName + backup_of_File_at.Year.ToString("0000") + "-" +backup_of_File_at.Month.ToString("00")+
                                "-" + backup_of_File_at.Day.ToString("00") + "-" + backup_of_File_at.Hour.ToString("00") + "-"+backup_of_File_at.Minute.ToString("00")+".bck");
                            try
                            {
                                // Appends a timestamped line to a log file in Location named after
                                // Kunde. Any failure here is swallowed, so CheckOrdersFile still
                                // runs after a successful rename.
                                string LogFile = Path.Combine(Location, Kunde + "_Log.txt");
                                FileStream fs = new FileStream(LogFile, FileMode.Append);
                                StreamWriter sw = new StreamWriter(fs, Encoding.UTF8);
                                sw.Write("Dataset gesichert: (winSOLROLIO)");
                                sw.WriteLine("" + backup_of_File_at.Day.ToString("00") + "." + backup_of_File_at.Month.ToString("00") + "." + backup_of_File_at.Year.ToString("0000") + "     " + backup_of_File_at.Hour.ToString("00") + ":" + backup_of_File_at.Minute.ToString("00"));
                                sw.Close();
                                fs.Close();

                            }
                            catch (Exception) { }
                            // CheckOrdersFile is reached only if File.Move succeeded. If the move
                            // throws, the empty outer catch skips it.
                            CheckOrdersFile();
                        }
                        catch
                        {
                        }
                    }
                    else
                    {
                        // This branch handles a file with an unexpected table count that still
                        // holds orders. The file is left untouched and the user is shown both a
                        // taskbar popup and a modal error box.
                        TaskbarNotifier taskbarNotifier1 = new TaskbarNotifier();
                        taskbarNotifier1.SetBackgroundBitmap(new Bitmap(Properties.Resources.notifier_bg), Color.FromArgb(255, 0, 255));
                        taskbarNotifier1.SetCloseBitmap(new Bitmap(Properties.Resources.close), Color.FromArgb(255, 0, 255), new Point(280, 55));
                        taskbarNotifier1.TitleRectangle = new Rectangle(15, 50, 200, 28);
                        taskbarNotifier1.ContentRectangle = new Rectangle(15, 65, 250, 100);
                        taskbarNotifier1.ReShowOnMouseOver = true;

                        taskbarNotifier1.Show("Dataset - Fehler!", "Bitte senden Sie alle Aufträge und starten Sie winSOLROLIO neu.\nWenn Sie vorhandene Aufträge nicht senden möchten, löschen Sie das Dataset (Datei - Datenset löschen)\nAchtung! Dies wird alle Aufträge unwiederruflich löschen.", 500, 3000, 500);
                        MessageBox.Show("Dataset und winSOLROLIO-Version sind nicht kompatibel.\nBitte senden Sie alle Aufträge und starten Sie winSOLROLIO neu.\nWenn Sie vorhandene Aufträge nicht senden möchten, löschen Sie das Dataset (Datei - Datenset löschen)\nAchtung! Dies wird alle Aufträge unwiederruflich löschen.", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    }
                }
            
            }
            catch (Exception exc)
            {
                MessageBox.Show("Error 3: " + exc.Message);
            }

            // The extension dataset is loaded the same way, but without the table-count check or
            // the backup step.
            try
            {
                stream = new FileStream(AuftragserwieterungenFileName, FileMode.Open, FileAccess.Read);
                xmlReader = new XmlTextReader(stream);
                xmlReader.XmlResolver = null;

                AuftragserweiterungenDataset = new DataSet();
                AuftragserweiterungenDataset.Reset();
                AuftragserweiterungenDataset.ReadXml(xmlReader, XmlReadMode.ReadSchema);
                AuftragserweiterungenDataset.AcceptChanges();

                xmlReader.Close();
            }
            catch (Exception exc)
            {
                MessageBox.Show(exc.Message);
            }
        }


        /// <summary>
        /// ReadOrdersFileAfterXMLImport resets this flag at its start and sets it in its catch.
        /// ImportOrders reads it right after that call to decide whether to abandon the import and
        /// reload from disk.
        /// </summary>
        private static bool importReadFailed;

        /// <summary>
        /// Appends every order in a gzip-compressed XML file to AuftragsDataset. Each order gets a
        /// new AuftragsID, and its rows from Auftragspositionen, AuftragZusatzInfo and
        /// AuftragsKunde are copied with their AuftragsID rewritten to the new ID. Columns are
        /// driven by the target tables, so each target column must exist in the import file.
        /// </summary>
        public static void ReadOrdersFileAfterXMLImport(string importFile)
        {
            importReadFailed = false;
            try
            {
                DataSet importDataset = new DataSet();
                using (FileStream fs = new FileStream(importFile, System.IO.FileMode.Open, System.IO.FileAccess.Read))
                using (GZipStream gzipStream = new GZipStream(fs, CompressionMode.Decompress))
                using (XmlReader xmlReader = XmlReader.Create(gzipStream, new XmlReaderSettings() { ConformanceLevel = ConformanceLevel.Fragment }))
                {
                    importDataset.Reset();
                    importDataset.ReadXml(xmlReader, XmlReadMode.ReadSchema);
                    importDataset.AcceptChanges();
                }

                var rowImported = true;
                // An import file with no Auftraege rows adds nothing. The user gets a message in
                // German when LangArrLang is "GE" and in English otherwise.
                if (importDataset.Tables["Auftraege"].Rows.Count > 0)
                {
                    var ordid = "";

                    foreach (DataRow row in importDataset.Tables["Auftraege"].Rows)
                    {
                        // ordid is the order's ID as stored in the import file, trimmed. Child
                        // rows are matched against it as strings, and their AuftragsID values are
                        // not trimmed.
                        ordid = row["AuftragsID"].ToString().Trim();
                        
                        var newRow = AuftragsDataset.Tables["Auftraege"].NewRow();

                        for (var i = 0; i < AuftragsDataset.Tables["Auftraege"].Columns.Count; i++)
                        {
                            // AuftragsID is not copied, so the target table supplies a new value
                            // when the row is added. The code reads that value back from the last
                            // row.
                            if (AuftragsDataset.Tables["Auftraege"].Columns[i].ColumnName != "AuftragsID")
                            {
                                if (AuftragsDataset.Tables["Auftraege"].Columns[i].ColumnName == "Auftragsdatum"){
                                    // The order date is set to the time of import instead of being
                                    // copied from the file.
                                    newRow[AuftragsDataset.Tables["Auftraege"].Columns[i].ColumnName] = DateTime.Now;
                                }
                                else{
                                    // Values are looked up by the target column's name in the
                                    // source row. A column missing from the import file throws,
                                    // which aborts the whole import through the catch that sets
                                    // importReadFailed.
                                    newRow[AuftragsDataset.Tables["Auftraege"].Columns[i].ColumnName] = row[AuftragsDataset.Tables["Auftraege"].Columns[i].ColumnName];
                                }
                            }
                        }

                        AuftragsDataset.Tables["Auftraege"].Rows.Add(newRow);
                        // Rows accepted here stay in AuftragsDataset even if a later step throws.
                        // This is why ImportOrders reloads from disk on failure.
                        AuftragsDataset.AcceptChanges();

                        if (rowImported)
                        { 
                            // The just-added order is the last row, so this is its new ID. For
                            // example, an imported order with AuftragsID 5 that becomes 17 here
                            // has each position whose AuftragsID is "5" copied with AuftragsID 17.
                            var newOrderID = Convert.ToInt32(AuftragsDataset.Tables["Auftraege"].Rows[AuftragsDataset.Tables["Auftraege"].Rows.Count - 1]["AuftragsID"]);

                            foreach (DataRow row2 in importDataset.Tables["Auftragspositionen"].Rows)
                            {
                                if (ordid.Equals(row2["AuftragsID"].ToString()))
                                {
                                    var newRow2 = AuftragsDataset.Tables["Auftragspositionen"].NewRow();

                                    for (var i = 0;
                                        i < AuftragsDataset.Tables["Auftragspositionen"].Columns.Count;
                                        i++)
                                    {
                                        // The position key is skipped so the target table assigns
                                        // its own value. AuftragsID is copied too, but it is
                                        // overwritten just below.
                                        if (AuftragsDataset.Tables["Auftragspositionen"].Columns[i].ColumnName !=
                                            "AuftragspositionID")
                                        {
                                            newRow2[
                                                AuftragsDataset.Tables["Auftragspositionen"].Columns[i].ColumnName]=
                                                row2[AuftragsDataset.Tables["Auftragspositionen"].Columns[i].ColumnName];
                                        }
                                    }

                                    newRow2["AuftragsID"] = newOrderID;

                                    AuftragsDataset.Tables["Auftragspositionen"].Rows.Add(newRow2);
                                }

                                AuftragsDataset.AcceptChanges();
                            }
                        }

                        if (rowImported)
                        {
                            var newOrderID2 = Convert.ToInt32(AuftragsDataset.Tables["Auftraege"].Rows[AuftragsDataset.Tables["Auftraege"].Rows.Count - 1]["AuftragsID"]);

                            // Every AuftragZusatzInfo column is copied, including its key columns,
                            // and only AuftragsID is replaced with the new order ID.
                            foreach (DataRow row3 in importDataset.Tables["AuftragZusatzInfo"].Rows)
                            {
                                if (ordid.Equals(row3["AuftragsID"].ToString()))
                                {
                                    var newRow3 = AuftragsDataset.Tables["AuftragZusatzInfo"].NewRow();
                                    for (var i = 0;
                                        i < AuftragsDataset.Tables["AuftragZusatzInfo"].Columns.Count;
                                        i++)
                                    {
                                        newRow3[
                                            AuftragsDataset.Tables["AuftragZusatzInfo"].Columns[i].ColumnName] =
                                            row3[AuftragsDataset.Tables["AuftragZusatzInfo"].Columns[i].ColumnName];

                                    }

                                    newRow3["AuftragsID"] = newOrderID2;

                                    AuftragsDataset.Tables["AuftragZusatzInfo"].Rows.Add(newRow3);
                                }

                                AuftragsDataset.AcceptChanges();
                            }
                        }

                        if (rowImported)
                        {
                            var newOrderID3 = Convert.ToInt32(AuftragsDataset.Tables["Auftraege"].Rows[AuftragsDataset.Tables["Auftraege"].Rows.Count - 1]["AuftragsID"]);

                            // AuftragsKunde rows are handled like AuftragZusatzInfo: every column
                            // is copied, then AuftragsID is remapped to the new order.
                            foreach (DataRow row4 in importDataset.Tables["AuftragsKunde"].Rows)
                            {
                                if (ordid.Equals(row4["AuftragsID"].ToString()))
                                {
                                    var newRow4 = AuftragsDataset.Tables["AuftragsKunde"].NewRow();
                                    for (var i = 0;
                                        i < AuftragsDataset.Tables["AuftragsKunde"].Columns.Count;
                                        i++)
                                    {
                                        newRow4[
                                            AuftragsDataset.Tables["AuftragsKunde"].Columns[i].ColumnName] =
                                            row4[AuftragsDataset.Tables["AuftragsKunde"].Columns[i].ColumnName];
                                    }

                                    newRow4["AuftragsID"] = newOrderID3;

                                    AuftragsDataset.Tables["AuftragsKunde"].Rows.Add(newRow4);
                                }

                                AuftragsDataset.AcceptChanges();
                            }
                        }
                    }
                    
                   
                }
                else
                {
                    if (LangArrLang.Equals("GE"))
                    {
                        MessageBox.Show(importFile + " enthält keinen gültigen Auftrag.");
                    }
                    else
                    {
                        MessageBox.Show("No Orders available to import in " + importFile + ".");
                    }
                }
            }
            catch (Exception exc)
            {
                // Rows appended before the failure remain in memory. The flag tells ImportOrders
                // to discard them by reloading the files.
                importReadFailed = true;
                MessageBox.Show("Error 3: " + exc.Message);
            }
        }

        /// <summary>
        /// Writes dsAuftragP as gzip-compressed XML with its schema into the folder from
        /// GetFullPathOfPdfFile. The name is built from VertreterID, the first order's KundenID,
        /// Orderid and today's date. For example, rep 12, customer 300 and order 7 give "12_300_7_"
        /// plus ddMMyyyy plus "_Dataset.xml". The file name is built outside the try, so an empty
        /// Auftraege table throws to the caller.
        /// </summary>
        public static void SaveSendOrdersFile(String strKundeP, Int32 Orderid, DataSet dsAuftragP)
        {
            string outputPath= GetFullPathOfPdfFile();
            string outputPath1= outputPath;

            var outFile = Path.Combine(outputPath, VertreterID + "_" + dsAuftragP.Tables["Auftraege"].Rows[0]["KundenID"].ToString()+"_"+ Orderid.ToString() + "_"+DateTime.Now.ToString("ddMMyyyy")+"_Dataset.xml");
            var outFile2 = Path.Combine(outputPath1, VertreterID + "_" + dsAuftragP.Tables["Auftraege"].Rows[0]["KundenID"].ToString() + "_" + Orderid.ToString() + "_" + DateTime.Now.ToString("ddMMyyyy") + "Auftragserweiterungen.xml");

            try
            {
              
                using (FileStream fs = new FileStream(outFile, System.IO.FileMode.Create, System.IO.FileAccess.Write))
                using (GZipStream gZipStream = new GZipStream(fs, CompressionMode.Compress))
                using (XmlWriter xmlWriter = XmlWriter.Create(gZipStream, new XmlWriterSettings()
                {
                    Indent = true,
                    Encoding = Encoding.UTF8,
                    ConformanceLevel = ConformanceLevel.Fragment
                }))
                {
                    // WriteSchema embeds the schema so that ReadOrdersFileAfterXMLImport can
                    // rebuild the tables with ReadSchema.
                    dsAuftragP.WriteXml(xmlWriter, XmlWriteMode.WriteSchema);
                }
            }
            catch (Exception exc)
            {
                MessageBox.Show(exc.Message);
            }
        }

        /// <summary>
        /// Overwrites both dataset files with UTF-16 XML that includes the schema, in the format
        /// ReadOrdersFile expects. Each file is written in its own try, so a failure on the first
        /// still lets the second be written.
        /// </summary>
        public static void WriteOrdersFile()
        {
          
            try
            {
                FileStream stream = new FileStream(DatasetFileName, FileMode.Create, FileAccess.Write);
                XmlTextWriter xmlWriter = new XmlTextWriter(stream, Encoding.Unicode);

                AuftragsDataset.WriteXml(xmlWriter, XmlWriteMode.WriteSchema);

                // Closing the XmlTextWriter also closes the FileStream underneath it.
                xmlWriter.Close();
            }
            catch (Exception exc)
            {
                MessageBox.Show(exc.Message);
            }

            try
            {
                FileStream stream = new FileStream(AuftragserwieterungenFileName, FileMode.Create, FileAccess.Write);
                XmlTextWriter xmlWriter = new XmlTextWriter(stream, Encoding.Unicode);

                AuftragserweiterungenDataset.WriteXml(xmlWriter, XmlWriteMode.WriteSchema);

                xmlWriter.Close();
            }
            catch (Exception exc)
            {
                MessageBox.Show(exc.Message);
            }
        }

        /// <summary>
        /// Runs an import as a sequence: back up the dataset file to ".tmp", append orders from
        /// importFile, then either reload from disk on a failed read and return false, or write
        /// both files and reload them. The method returns false only on the failed-read path.
        /// Exceptions from the other steps are logged and still yield true.
        /// </summary>
        public static bool ImportOrders(string importFile, bool cleanFile)
        {
            var ret = true;
            try
            {
                try
                {
                    // Removing the old ".tmp" first lets each import keep exactly one backup of
                    // the file as it was before that import. Failures here are only logged, and
                    // the import continues.
                    if (File.Exists(DatasetFileName + ".tmp"))
                        File.Delete(DatasetFileName + ".tmp");

                    if (File.Exists(DatasetFileName))
                        File.Copy(DatasetFileName, DatasetFileName + ".tmp", true);
                }
                catch (Exception ex)
                {
                    Log.Error("Fehler beim Versuch " + DatasetFileName + " zu kopieren/löschen: " + ex.Message, ex);
                }

                ReadOrdersFileAfterXMLImport(importFile);
                if (importReadFailed)
                {
                    // Reloading from the untouched files discards any orders that were appended in
                    // memory before the failure.
                    ReadOrdersFile();
                    return false;
                }
                WriteOrdersFile();
                // Reloading after the write makes the in-memory data match the file and repeats
                // ReadOrdersFile's table-count check.
                ReadOrdersFile();
                
                if(cleanFile)
                {
                    try
                    {
                        // With cleanFile set, the import file is deleted and a zero-length file is
                        // created under the same path.
                        File.Delete(importFile);
                        FileInfo testFile = new FileInfo(importFile);
                        FileStream fs = testFile.Create();
                        fs.Close();
                    }
                    catch(Exception e)
                    {
                        Log.Error("Fehler beim Versuch "+ importFile +" zu löschen: "+e.Message,e);
                    }
                }

            }
            catch (Exception ex)
            {
                Log.Error("Fehler beim Auftragsimport: " + ex.Message, ex);
            }

            return ret;
        }

        /// <summary>
        /// Loads the structure from SchemaFileName into a fresh, empty AuftragsDataset, then opens
        /// the existing dataset file. If the file's first table lacks a Rabatt column, the file is
        /// rewritten in the current schema. Only the rows of the first two tables are carried into
        /// the rewritten file. AuftragsDataset is left holding the schema with no rows.
        /// </summary>
        public static void CopyOrders()
        {
            bool datasetDeleted = false;
            FileStream stream;
            XmlTextReader xmlReader;
            
            try
            {
                stream = new FileStream(SchemaFileName, FileMode.Open, FileAccess.Read);
                xmlReader = new XmlTextReader(stream);
                xmlReader.XmlResolver = null;

                AuftragsDataset = new DataSet();
                // ReadXmlSchema creates only the tables and columns, with no rows.
                AuftragsDataset.ReadXmlSchema(xmlReader);
                stream.Close();

                stream = new FileStream(DatasetFileName, FileMode.Open, FileAccess.Read);
                xmlReader = new XmlTextReader(stream);
                xmlReader.XmlResolver = null;

                DataSet dstest = new DataSet();
                dstest.ReadXml(xmlReader, System.Data.XmlReadMode.ReadSchema);
                dstest.AcceptChanges();

                xmlReader.Close();

                if (!dstest.Tables[0].Columns.Contains("Rabatt"))
                {
                    // Rows are copied into clones first because dstest is replaced by the schema
                    // clone below.
                    DataTable tblCountriesClone = dstest.Tables[0].Clone();
                    DataTable tblColorsClone = dstest.Tables[1].Clone();

                    foreach (DataRow row in dstest.Tables[0].Rows)
                    {
                        tblCountriesClone.ImportRow(row);
                    }

                    // The column is added after the rows are imported, so every existing row gets
                    // DBNull for Rabatt.
                    tblCountriesClone.Columns.Add("Rabatt", typeof(decimal));

                    foreach (DataRow row in dstest.Tables[1].Rows)
                    {
                        tblColorsClone.ImportRow(row);
                    }

                    dstest = AuftragsDataset.Clone();
                    dstest.AcceptChanges();

                    foreach (DataRow row in tblCountriesClone.Rows)
                    {
                        // ImportRow copies values by matching column names, so target columns
                        // absent from the old file stay empty.
                        dstest.Tables[0].ImportRow(row);
                    }
                    foreach (DataRow row in tblColorsClone.Rows)
                    {
                        dstest.Tables[1].ImportRow(row);
                    }

                    File.Delete(DatasetFileName);
                    datasetDeleted = true;

                    stream = new FileStream(DatasetFileName, FileMode.Create, FileAccess.Write);
                    XmlTextWriter xmlWriter = new XmlTextWriter(stream, Encoding.Unicode);
                                        
                    dstest.WriteXml(xmlWriter, XmlWriteMode.WriteSchema);

                    xmlWriter.Close();
                }

            }
            catch (Exception exc)
            {
                // Errors are shown only once the original file has been deleted. Failures before
                // that point leave the file unchanged and are not reported.
                if (datasetDeleted)
                    MessageBox.Show(exc.Message);
            }
        }

        /// <summary>
        /// Builds a new Auftraege row from defaults, the current user and rep, and the given
        /// customer, invoice and delivery data. It then adds the row, creates the linked
        /// Auftragserweiterungen row, and, for customer -1, an AuftragZusatzInfo row. The return
        /// value is the AuftragsID the table assigned, read back from the last row.
        /// </summary>
        public static Int32 AddNewOrder(Int32 nKundenID, String nKundePreisliste, String nKundeWaehrung, Decimal nKundeRabatt, String nKundeName1, String nKundeName2, String nKundeName3, String nKundeStrasse, String nKundePLZ, String nKundeOrt, String nKundeLaendercode, String nKundeLand, String nKundeTelefon, String nKundeMobil, String nKundeTelefax, String nKundeEmail, String nKundeUstID, String nKundeZahlungsbedingung1, String nKundeZahlungsbedingung2, String nKundeZahlungsbedingung3, String nKundeBemerkung, String nRechnungName1, String nRechnungName2, String nRechnungStrasse, String nRechnungPLZ, String nRechnungOrt, String nRechnungLand, String nRechnungBemerkung, String nLieferName1, String nLieferName2, String nLieferStrasse, String nLieferPLZ, String nLieferOrt, String nLieferLand, String nLieferBemerkung, Int32 mVersandartID, String kundenText01)
        {
            DataRow newRow = AuftragsDataset.Tables["Auftraege"].NewRow();

            newRow["MandantID"] = 0;
            newRow["MandantText"] = "";
            newRow["BenutzerID"] = BenutzerID;
            newRow["BenutzerVollName"] = BenutzerVollName;
            newRow["VertreterID"] = VertreterID;
            newRow["VertreterVollName"] = VertreterVollName;
            newRow["Auftragsdatum"] = DateTime.Now;

            AuftragsArt auftrArt = null;

            // Only the first value in AuftragsArten is used. If AuftragsArten is empty, auftrArt
            // stays null and the next line throws to the caller.
            IEnumerator ordType = AuftragsArten.Values.GetEnumerator();
            if (ordType.MoveNext())
            {
                auftrArt = (AuftragsArt)ordType.Current;
            }
            newRow["AuftragsartID"] = auftrArt.AuftragsArtID;
            newRow["AuftragsartText"] = auftrArt.AuftragsartTextNLS;
			
            newRow["AuftragLagerID"] = 2;
            newRow["AuftragLagerText"] = "";
            newRow["Saison"] = "";
            newRow["Kundenauftrag"] = "";
            newRow["Valuta"] = 0;

            newRow["TerminAb"] = DateTime.Now;
            newRow["TerminBis"] = DateTime.Now;
            newRow["NichtLiefernVor"] = DateTime.Now;
            newRow["Signatur"] = "";
            newRow["Provision"] = 0;

            newRow["VersandartID"] = mVersandartID;

            if (mVersandartID != 0)
            {
                // The shipping-method text is looked up only for a non-zero ID. A failed lookup or
                // a missing row leaves the text empty.
                DataSet ds1 = Database.ExecuteLookupArtikel("Versandarten", "SELECT * FROM Versandarten where VersandartID = " + mVersandartID.ToString());
                try
                {
                    newRow["VersandartText"] = ds1.Tables["Versandarten"].Rows[0]["VersandartText"].ToString();
                }
                catch (Exception exc)
                {
                    string Error_E = exc.Message.ToString();
                    newRow["VersandartText"] = "";
                }
            }
            else
            {
                newRow["VersandartText"] = "";
            }

            newRow["Bemerkung"] = "";
            newRow["AuftragsText01"] = "";
            newRow["AuftragsText02"] = "";
            newRow["AuftragsText03"] = "";
            newRow["AuftragsText04"] = "1";
            newRow["AuftragsText05"] = "0";
            newRow["StatusID"] = "1";
            newRow["StatusText"] = "";
            newRow["ProduktbereichID"] = 7;
            newRow["ProduktbereichText"] = "";

            newRow["KundenID"] = nKundenID;
            newRow["KundePreisliste"] = nKundePreisliste;
            newRow["KundeWaehrung"] = nKundeWaehrung;
            newRow["KundeRabatt"] = nKundeRabatt;
            newRow["KundeName1"] = nKundeName1;
            newRow["KundeName2"] = nKundeName2;
            newRow["KundeName3"] = nKundeName3;
            newRow["KundeStrasse"] = nKundeStrasse;
            newRow["KundePLZ"] = nKundePLZ;
            newRow["KundeOrt"] = nKundeOrt;
            newRow["KundeLaendercode"] = nKundeLaendercode;
            newRow["KundeLand"] = nKundeLand;
            newRow["KundeTelefon"] = nKundeTelefon;
            newRow["KundeMobil"] = nKundeMobil;
            newRow["KundeTelefax"] = nKundeTelefax;
            newRow["KundeEmail"] = nKundeEmail;
            newRow["KundeUstID"] = nKundeUstID;
            newRow["KundeZahlungsbedingung1"] = nKundeZahlungsbedingung1;
            newRow["KundeZahlungsbedingung2"] = nKundeZahlungsbedingung2;
            newRow["KundeZahlungsbedingung3"] = nKundeZahlungsbedingung3;
            newRow["KundeBemerkung"] = nKundeBemerkung;

            newRow["RechnungName1"] = nRechnungName1;
            newRow["RechnungName2"] = nRechnungName2;
            newRow["RechnungStrasse"] = nRechnungStrasse;
            newRow["RechnungPLZ"] = nRechnungPLZ;
            newRow["RechnungOrt"] = nRechnungOrt;
            newRow["RechnungLand"] = nRechnungLand;
            newRow["RechnungBemerkung"] = nRechnungBemerkung;

            newRow["LieferName1"] = nLieferName1;
            newRow["LieferName2"] = nLieferName2;
            newRow["LieferStrasse"] = nLieferStrasse;
            newRow["LieferPLZ"] = nLieferPLZ;
            newRow["LieferOrt"] = nLieferOrt;
            newRow["LieferLand"] = nLieferLand;
            newRow["LieferBemerkung"] = nLieferBemerkung;

            DataTable rtn = new DataTable();

            try
            {
                // Discounts are looked up by the absolute customer ID, so customer -1 uses the
                // Rabatte row for 1. If the query throws, rtn stays an empty table and the next
                // step falls back to 0.
                rtn = Database.Execute("SELECT * FROM Rabatte WHERE KundenID = " + System.Math.Abs(nKundenID));
            }
            catch (Exception)
            {
                newRow["Rabatt"] = "0";
            }

            try
            {
                newRow["Rabatt"] = Convert.ToDecimal(rtn.Rows[0]["Rabatt"].ToString());
            }
            catch (Exception)
            {
                newRow["Rabatt"] = "0";
            }

            // The order's discount is also published in Global.decKopfRabatt for other code to
            // read.
            Global.decKopfRabatt = Convert.ToDecimal(newRow["Rabatt"]);

            if ((bool)GetSettingString("KopfterminDefault", Properties.Settings.Default.KopfterminDefault))
            {
                newRow["KopfterminText"] = "TerminTimeframed";
            }

            string kopfWhere;

            // The order text is filled only when UseAuftragstexte is false. It comes from the
            // first CurrentCustomers row that matches the customer, name, street, delivery and
            // invoice fields. Single quotes are doubled for DataView filter syntax, so O'Neil is
            // matched as 'O''Neil'. No match throws an index error that is swallowed, and
            // AuftragsText01 stays "".
            if (!(bool)GetSettingString("UseAuftragstexte", Properties.Settings.Default.UseAuftragstexte))
            {
                kopfWhere = "";
                kopfWhere = "KundenID = " + nKundenID.ToString().Replace("'", "''") +
                            " AND Name1 = '" + nKundeName1.ToString().Replace("'", "''") + "'" +
                            " AND Strasse='" + nKundeStrasse.ToString().Replace("'", "''") + "'" +
                            " AND LieferName1='" + nLieferName1.ToString().Replace("'", "''") + "'" +
                            " AND LieferStrasse='" + nLieferStrasse.ToString().Replace("'", "''") + "'" +
                            " AND LieferOrt='" + nLieferOrt.ToString().Replace("'", "''") + "'" +
                            " AND RechnungName1='" + nRechnungName1.ToString().Replace("'", "''") + "'" +
                            " AND RechnungStrasse='" + nRechnungStrasse.ToString().Replace("'", "''") + "'" +
                            " AND RechnungOrt = '" + nRechnungOrt.ToString().Replace("'", "''") + "'" +
                            " AND KundenText01= '" + kundenText01.Replace("'", "''") + "'";

                DataView DataViewKunde = new DataView(CurrentCustomers);
                DataViewKunde.Sort = "Suchname";
                DataViewKunde.RowFilter = kopfWhere;

                try
                {
                    DataRow[] rtnData = DataViewKunde.ToTable().Select();

                    newRow["AuftragsText01"] = rtnData[0]["KundenText01"].ToString();
                }
                catch
                {
                }
            }

            // Adding the row assigns its AuftragsID. Every step below relies on this row being the
            // last one in Auftraege.
            AuftragsDataset.Tables["Auftraege"].Rows.Add(newRow);

            // Only for customer ID -1, an AuftragZusatzInfo row records the current rep as the
            // selected rep for the new order.
            if (nKundenID == -1)
            {
                try
                {
                    DataRow newRow2 = AuftragsDataset.Tables["AuftragZusatzInfo"].NewRow();

                    newRow2["AuftragsID"] = Convert.ToInt32(AuftragsDataset.Tables["Auftraege"].Rows[AuftragsDataset.Tables["Auftraege"].Rows.Count - 1]["AuftragsID"]);
                    newRow2["SelectedVertreterID"] = VertreterID;
                    newRow2["SelectedVertreterName"] = VertreterVollName;

                    AuftragsDataset.Tables["AuftragZusatzInfo"].Rows.Add(newRow2);
                }
                catch (Exception exc)
                {
                    MessageBox.Show("Orders863" + exc.Message);
                }
            }

            try
            {
                // Each new order gets an empty Auftragserweiterungen row keyed by the same
                // AuftragsID. Failures here are silently ignored.
                DataRow extraInf = AuftragserweiterungenDataset.Tables["Auftragserweiterungen"].NewRow();

                extraInf["AuftragsID"] = Convert.ToInt32(AuftragsDataset.Tables["Auftraege"].Rows[AuftragsDataset.Tables["Auftraege"].Rows.Count - 1]["AuftragsID"]);
                AuftragserweiterungenDataset.Tables["Auftragserweiterungen"].Rows.Add(extraInf);
            }
            catch (Exception)
            {
            }

            return Convert.ToInt32(AuftragsDataset.Tables["Auftraege"].Rows[AuftragsDataset.Tables["Auftraege"].Rows.Count - 1]["AuftragsID"]);
        }



        /// <summary>
        /// Overwrites the Liefer* columns of the order with the given AuftragsID and returns that
        /// ID unchanged. If no order matches, indexing foundRows[0] throws to the caller. The
        /// change is made in memory only, and WriteOrdersFile persists it.
        /// </summary>
        public static Int32 SelectDeliveryAddress(int auftragsID, String nLieferName1, String nLieferName2, String nLieferStrasse, String nLieferPLZ, String nLieferOrt, String nLieferLand, String nLieferBemerkung)
        {
            DataRow[] foundRows;

            foundRows = AuftragsDataset.Tables["Auftraege"].Select("AuftragsID = " + auftragsID);

            DataRow CurrentRow = foundRows[0];

            CurrentRow["LieferName1"] = nLieferName1;
            CurrentRow["LieferName2"] = nLieferName2;
            CurrentRow["LieferStrasse"] = nLieferStrasse;
            CurrentRow["LieferPLZ"] = nLieferPLZ;
            CurrentRow["LieferOrt"] = nLieferOrt;
            CurrentRow["LieferLand"] = nLieferLand;
            CurrentRow["LieferBemerkung"] = nLieferBemerkung;

            return auftragsID;
        }

        /// <summary>
        /// Overwrites the Rechnung* columns of the order with the given AuftragsID and returns that
        /// ID. As in SelectDeliveryAddress, an unknown ID throws, and the change stays in memory
        /// until WriteOrdersFile.
        /// </summary>
        public static Int32 SelectShippingAddress(int auftragsID, String nRechnungName1, String nRechnungName2, String nRechnungStrasse, String nRechnungPLZ, String nRechnungOrt, String nRechnungLand, String nRechnungBemerkung)
        {
            DataRow[] foundRows;

            foundRows = AuftragsDataset.Tables["Auftraege"].Select("AuftragsID = " + auftragsID);

            DataRow CurrentRow = foundRows[0];

            CurrentRow["RechnungName1"] = nRechnungName1;
            CurrentRow["RechnungName2"] = nRechnungName2;
            CurrentRow["RechnungStrasse"] = nRechnungStrasse;
            CurrentRow["RechnungPLZ"] = nRechnungPLZ;
            CurrentRow["RechnungOrt"] = nRechnungOrt;
            CurrentRow["RechnungLand"] = nRechnungLand;
            CurrentRow["RechnungBemerkung"] = nRechnungBemerkung;

            return auftragsID;
        }
    }
}
