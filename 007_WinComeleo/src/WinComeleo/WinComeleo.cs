using System;
using System.Windows.Forms;
using System.Runtime.Serialization.Json;
using System.ServiceModel;
using System.Web.Services;
using System.Security.Principal;

using CrystalDecisions.ReportSource;
using Ionic.Zip;
using Valvivio.WinComeleo.Plugins.OrderConfirmation;

using WinComeleo.Components;
using Valvivio.WinComeleo.Plugins.Shared;

namespace WinComeleo
{
	/// <summary>
	/// Same signature as EventHandler, so any EventHandler-compatible method can be attached.
	/// </summary>
	public delegate void FormActivateDelegate(object sender, EventArgs e);

	/// <summary>
	/// The screens that the main menu opens through their ActivateForm handlers.
	/// </summary>
	public enum MenuActions
	{
		Auftrags
	}

	/// <summary>
	/// Zero means no discount logic applies; one and two choose whether the discount is taken from
	/// the order header or from each position.
	/// </summary>
	public enum UsingDiscountLogic
	{
		NotUsable = 0,
		UseHeaderDiscount = 1,
		UsePositionDiscount = 2
	}
}
