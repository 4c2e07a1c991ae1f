/*
 * Stores a named mail template for a company: body text, To and Cc lists and an IsEditable flag.
 */
using System.Collections.Generic;

namespace ExchangeDataAccessLib
{
	public class OrderMailTemplate
	{
		public int ID { get; set; }
		public string TEMPLATE_NAME { get; set; }
		public string COMPANY_CODE { get; set; }
		public bool IsEditable { get; set; }
		public string BODY { get; set; }
		public List<string> TO_ADDRESS { get; set; }
		public List<string> CC_ADDRESS { get; set; }
		/// <summary>
		/// Shows the template by its name, or null if no name was set.
		/// </summary>
		public override string ToString()
		{
			return TEMPLATE_NAME;
		}
	}
}
