/*
 * Holds the settings of one mail account. Receive and send each have their own protocol, security
 * option, server, port, user and password, and ToString gives the text used when an account is
 * displayed.
 */
namespace ExchangeDataAccessLib
{
	public class MailServerInfo
	{
		public int ID { get; set; }
		public string ACCOUNT_NAME { get; set; }
		public string COMPANY_CODE { get; set; }
		public bool ENABLE { get; set; }
		public string OUTLOOK_FOLDER { get; set; }
		public string OUTLOOK_ENTRY_ID { get; set; }
		public string OUTLOOK_STORE_ID { get; set; }
		public string OUTLOOK_SEND_ACCOUNT { get; set; }
		
		public MailProtocol RECV_PROTOCOL { get; set; }
		public int RECV_SECURE_OPTION { get; set; }
		public string RECV_SERVER { get; set; }
		/// <summary>
		/// As a ushort, the port can only hold values from 0 to 65535.
		/// </summary>
		public ushort RECV_PORT { get; set; }
		public string RECV_USERID { get; set; }
		public string RECV_PASSWORD { get; set; }
		public MailProtocol SEND_PROTOCOL { get; set; }
		public int SEND_SECURE_OPTION { get; set; }
		public string SEND_SERVER { get; set; }
		public ushort SEND_PORT { get; set; }
		public string SEND_USERID { get; set; }
		public string SEND_PASSWORD { get; set; }
		public string FROMADDR { get; set; }
		public int INTERVAL { get; set; }
		public bool USE_SPICS_ORDER { get; set; }

		/// <summary>
		/// ID 1 always gives "default." whatever the names are. Otherwise ACCOUNT_NAME is returned,
		/// falling back to FROMADDR only when the name is null, so an empty name still gives an
		/// empty string.
		/// </summary>
		public override string ToString()
		{
			if (ID == 1)
			{
				return "default.";
			}
			if (ACCOUNT_NAME == null)
				return FROMADDR;
			return ACCOUNT_NAME;
		}
	}
}
