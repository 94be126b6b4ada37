using System;
using System.Collections.Generic;

namespace Comeleo.Ordering.Configuration
{
    /// <summary>
    /// The confirmation template used for orders of one country and one order type
    /// (OrderType 0 stands for every order type of that country).
    /// </summary>
    public class ConfirmationConfiguration
    {
        public string CountryCode { get; set; }
        public int OrderType { get; set; }
        public string ConfirmationTemplatePath { get; set; }
    }

    public class ConfirmationConfigurationCollection : List<ConfirmationConfiguration>
    {
        /// <summary>
        /// The entry for the country and the order type, else the country's entry for every order type,
        /// else null.
        /// </summary>
        public ConfirmationConfiguration Determine(string countryCode, int orderType)
        {
            List<ConfirmationConfiguration> country = FindAll(c => string.Equals((c.CountryCode ?? "").Trim(), (countryCode ?? "").Trim(), StringComparison.OrdinalIgnoreCase));
            return country.Find(c => c.OrderType == orderType) ?? country.Find(c => c.OrderType == 0);
        }
    }
}
