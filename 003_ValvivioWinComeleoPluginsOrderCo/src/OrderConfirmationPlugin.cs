/*
 * Builds an order confirmation PDF from a DataSet of order tables and opens it in the program
 * registered for PDF files. Execute loads the plugins configuration, reads the order, its lines
 * and an optional representative into an OrderPrintingContext, and picks a template by the
 * customer's country and the order type. DocumentBuilder then writes the PDF to a temporary path,
 * which is handed to the operating system. Any failure is caught and returned as a message, not
 * thrown.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Diagnostics;
using System.IO;

using Comeleo.Xml.Serialization;
using Comeleo.Model;
using Comeleo.Model.Orders;
using Comeleo.Model.Orders.Data;
using Comeleo.Ordering.Printing;
using Comeleo.Ordering.Printing.Templating;
using Valvivio.WinComeleo.Plugins.OrderConfirmation.Data;
using Valvivio.WinComeleo.Plugins.Configuration;

namespace Valvivio.WinComeleo.Plugins.OrderConfirmation
{
	/// <summary>
	/// Generates a PDF for an order, which will then be opened in some external program, 
	/// typically a program called "Acrobat Reader"
	/// </summary>
	public class OrderConfirmationPlugin : Plugin, IOrderConfirmationPlugin
	{
		/// <summary>
		/// Tables are looked up by name in Execute; a missing required table ends the run with a
		/// message.
		/// </summary>
		private readonly DataSet _data;

		/// <summary>
		/// Private, so instances come only from Create.
		/// </summary>
		private OrderConfirmationPlugin(PluginContext context, DataSet data)
			: base(context)
		{
			_data = data;
		}

		#region Plugin Members

		/// <seealso cref="Plugin.Execute"/>
		public override PluginResult Execute()
		{
			// Success stays false unless every step below completes.
			var result = new PluginResult();

			try
			{
				// Checked up front so a missing file yields a readable message naming the path.
				if (!File.Exists(Context.ConfigurationFile))
					throw new IOException("File not found: " + Context.ConfigurationFile);

				PluginsConfiguration configuration = SerializableObject<PluginsConfiguration>.Load(Context.ConfigurationFile);

				OrderPrintingContext orderPrintingContext = new OrderPrintingContext();
				orderPrintingContext.Level = OrderPrintingLevel.Offline;
				// A unique temporary name with ".pdf" appended, so the file-type association can
				// pick the viewer.
				orderPrintingContext.Path = Path.GetTempFileName() + ".pdf";
				orderPrintingContext.ImagePathPattern = configuration.OfflinePrinting.ImagePathPattern;
				

				DataTable table = _data.Tables["Auftraege"];
				if (table == null || table.Rows.Count == 0)
				{
					throw new Exception("Order table not found or empty");
				}

				// Only the first row is read as the order; further rows are ignored.
				var reader = new DataRowReader(table, table.Rows[0]);
				orderPrintingContext.Order = OrderLoader.ToObject(reader);

				table = _data.Tables["Auftragspositionen"];
				if (table == null || table.Rows.Count == 0)
				{
					throw new Exception("Orderline table not found or empty");
				}

				// The cast below requires Order.Lines to be a List<Orderline>; otherwise the
				// InvalidCastException ends up as a result message.
				foreach (DataRow row in table.Rows)
				{
					reader = new DataRowReader(table, row);
					Orderline orderline = OrderlineLoader.ToObject(reader);
					((List<Orderline>)orderPrintingContext.Order.Lines).Add(orderline);
				}

				((List<Orderline>)orderPrintingContext.Order.Lines).Sort();

				// Optional: a missing or empty table just leaves Representative unset.
				table = _data.Tables["AuftragZusatzInfo"];
				if (table != null && table.Rows.Count > 0)
				{
					var row = table.Rows[0];
					orderPrintingContext.Representative = new Representative();
					orderPrintingContext.Representative.Id = Convert.ToInt32(row["SelectedVertreterID"]);
					orderPrintingContext.Representative.Name1 = Convert.ToString(row["SelectedVertreterName"]);
				}

				// A null result means no configured confirmation matches this country and order
				// type.
				var confirmation = configuration.OfflinePrinting.ConfirmationConfigurations.Determine(orderPrintingContext.Order.Customer.Address.CountryCode, orderPrintingContext.Order.OrderType);
				if (confirmation == null)
				{
					throw new Exception(string.Format("No confirmation found for country {0} and ordertype {1}", orderPrintingContext.Order.Customer.Address.CountryCode, orderPrintingContext.Order.OrderType));
				}

				if (!File.Exists(confirmation.ConfirmationTemplatePath))
				{
					throw new Exception("Confirmation template not found: " + confirmation.ConfirmationTemplatePath);
				}

				OrderConfirmationTemplate template = SerializableObject<OrderConfirmationTemplate>.Load(confirmation.ConfirmationTemplatePath);
				orderPrintingContext.Template = template;

				DocumentBuilder.ToPdf(orderPrintingContext);

				// The PDF opens in whatever program is registered for ".pdf"; Mono cannot hand a
				// document to that program itself, so outside Windows xdg-open does.
				if (Environment.OSVersion.Platform == PlatformID.Unix)
					Process.Start("xdg-open", "\"" + orderPrintingContext.Path + "\"");
				else
					Process.Start(orderPrintingContext.Path);

				result.Success = true;

			}
			catch (Exception e)
			{
				// Only the message text is kept, without the stack trace.
				result.Messages.Add(e.Message);
			}
			return result;
		}

		#endregion

		public static IOrderConfirmationPlugin Create(PluginContext context, DataSet data)
		{
			return new OrderConfirmationPlugin(context, data);
		}
	}
}
