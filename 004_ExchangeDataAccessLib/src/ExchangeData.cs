/*
 * Carries one data-exchange record as a plain set of settable properties with no behavior.
 * FROM_DATE, TO_DATE and EXECUTE_DATE are kept as strings, PROCESS_DATE as a DateTime, and
 * direction and status as DataDirection and DataStatus values.
 */
using System;

namespace ExchangeDataAccessLib
{
	public class ExchangeData
	{
		public string ID { get; set; }
		public string COMPANY_CODE { get; set; }
		public string SHIP_CODE { get; set; }
		public int SYSTEM_NO { get; set; }
		public string DEPT_CODE { get; set; }
		public string FROM_DATE { get; set; }
		public string TO_DATE { get; set; }
		public string EXECUTE_DATE { get; set; }
		public DataDirection DIRECTION { get; set; }
		public string FILE_PATH { get; set; }
		public DataStatus STATUS { get; set; }
		/// <summary>
		/// A new instance starts at 0, and nothing in this class changes the count.
		/// </summary>
		public int SEND_TRY_COUNT { get; set; }
		public DateTime PROCESS_DATE { get; set; }
	}
}
