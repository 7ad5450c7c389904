/*
 * Supplies SMTP host, port, login and password strings for two server configurations, each getter
 * resolving its value anew on every read.
 */
namespace galrarix.soltetia.CoreStd
{
		/// <summary>
		/// Holds two sets of SMTP settings, each kept in encrypted form and decrypted through
		/// CryptoTools on every read. The appSettings "SmtpHost", "SmtpPort" and "SmtpLogin", where present,
		/// replace the host, port and login (the sender) of both sets.
		/// </summary>
		public class ServeurSmtp
		{
			
			/// <summary>
			/// One decryptor per instance, used by every getter.
			/// </summary>
			private CryptoTools m_crypto = new CryptoTools();

			// Variables globales.
			private string m_SmtpHost = "cEjmlopxyyEYBcj/ZTiAUMIVb7EXLuNo";
			private string m_SmtpLogin = "uarJWv31XKreF0shr43FAEc8lWkOfyEF";
			private string m_SmtpPassword = "QGpihLLA3DixtXfV8lNKgw==";
			private string m_SmtpPort = "VJYZ5hKttOY=";
			
			private string m_SmtpHost_2 = "gEbYBN3GhNcOMHk8C2I5Bg==";
			private string m_SmtpLogin_2 = "IC6XRZN2eNYaV9+0DVYoXj1H00ftpydEQg5Vv1vGkA9vuCZkGrRv7w==";
			private string m_SmtpPassword_2 = "IbudDEUq3ik8QD/rzn8M1D==";
			private string m_SmtpPort_2 = "VJYZ5hKttOY=";

			public string SmtpHost
			{
				// AppSettings returns null for a missing key, which lets ?? fall back to the
				// decrypted field; a key present with an empty value still wins and yields an
				// empty host.
				get { return System.Configuration.ConfigurationManager.AppSettings["SmtpHost"] ?? m_crypto.decryptString(m_SmtpHost); }
				// The setter stores the value as given and the getter decrypts it, so a value
				// assigned here must already be in encrypted form.
				set { m_SmtpHost = value; }
			}
			
			public string SmtpLogin
			{
				get { return System.Configuration.ConfigurationManager.AppSettings["SmtpLogin"] ?? m_crypto.decryptString(m_SmtpLogin); }
				set { m_SmtpLogin = value; }
			}
			
			public string SmtpPassword
			{
				// The password has no appSettings override, so it always comes from the stored
				// encrypted value.
				get { return m_crypto.decryptString(m_SmtpPassword); }
				set { m_SmtpPassword = value; }
			}
			
			public string SmtpPort
			{
				// The port is handed back as a string; callers parse it themselves.
				get { return System.Configuration.ConfigurationManager.AppSettings["SmtpPort"] ?? m_crypto.decryptString(m_SmtpPort); }
				set { m_SmtpPort = value; }
			}
			
			public string SmtpHost_2
			{
				get { return System.Configuration.ConfigurationManager.AppSettings["SmtpHost"] ?? m_crypto.decryptString(m_SmtpHost_2); }
				set { m_SmtpHost_2 = value; }
			}
			
			public string SmtpLogin_2
			{
				get { return System.Configuration.ConfigurationManager.AppSettings["SmtpLogin"] ?? m_crypto.decryptString(m_SmtpLogin_2); }
				set { m_SmtpLogin_2 = value; }
			}
			
			public string SmtpPassword_2
			{
				get { return m_crypto.decryptString(m_SmtpPassword_2); }
				set { m_SmtpPassword_2 = value; }
			}
			
			public string SmtpPort_2
			{
				get { return System.Configuration.ConfigurationManager.AppSettings["SmtpPort"] ?? m_crypto.decryptString(m_SmtpPort_2); }
				set { m_SmtpPort_2 = value; }
			}
		}
}
