/*
 * Carries one order exchange record. It shares the company, ship, department, direction, file,
 * status, retry and process-date fields with ExchangeData, and adds names, order id, body, order
 * type, requisition number and address lists.
 */
using System;
using System.Collections.Generic;

namespace ExchangeDataAccessLib
{
	public class OrderExchangeData
	{
		public int ID { get; set; }
		public string COMPANY_CODE { get; set; }
		public string COMPANY_NAME { get; set; }
		public string SHIP_CODE { get; set; }
		public string SHIP_NAME { get; set; }
		public string DEPT_CODE { get; set; }
		public DataDirection DIRECTION { get; set; }
		public string FILE_PATH { get; set; }
		public DataStatus STATUS { get; set; }
		public int SEND_TRY_COUNT { get; set; }
		public DateTime PROCESS_DATE { get; set; }
		public string ORDER_ID { get; set; }
		public string MESSAGE_BODY { get; set; }
		public OrderType ORDER_TYPE { get; set; }
		/// <summary>
		/// The three address lists are null in a new instance until a caller assigns them.
		/// </summary>
		public List<string> FROM_ADDRESS { get; set; }
		public List<string> TO_ADDRESS { get; set; }
		public List<string> CC_ADDRESS { get; set; }
		public string REQUISITION_NO { get; set; }
	}
}
