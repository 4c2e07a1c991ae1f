/*
 * Links a company, ship and system number to To and Cc lists, which stay null until assigned.
 */
using System.Collections.Generic;

namespace ExchangeDataAccessLib
{
	public class SendAddress
	{
		public int ID { get; set; }
		public string COMPANY_CODE { get; set; }
		public string SHIP_CODE { get; set; }
		public int SYSTEM_NO { get; set; }
		public List<string> TO_ADDRESS { get; set; }
		public List<string> CC_ADDRESS { get; set; }
	}
}
