/*
 * Checks internet access by pinging up to three hosts in turn, each with a 1500 ms timeout, and
 * returns true at the first success. Each host can be replaced in appSettings under a key equal to
 * its default name, and the default is used when the key is missing. An exception on one host is
 * swallowed and the next is tried, so false means all three attempts failed.
 */
using System;
using System.Net.NetworkInformation;


namespace galrarix.soltetia.ServiceStd
{
	public class ConnexionHelper
	{
		public bool CheckForInternetConnection()
		{
			try
			{

				Ping myPing = new Ping();

				PingReply reply;

				try
				{
					String host = System.Configuration.ConfigurationManager.AppSettings["www.google.fr"] ?? "www.google.fr";
					reply = myPing.Send(host, 1500);
					if (reply.Status == IPStatus.Success)
					{
						return true;
					}
				}
				catch (Exception)
				{
				}

				try
				{
					String host = System.Configuration.ConfigurationManager.AppSettings["www.free.fr"] ?? "www.free.fr";
					reply = myPing.Send(host, 1500);
					if (reply.Status == IPStatus.Success)
					{
						return true;
					}
				}
				catch (Exception)
				{
				}



				try
				{
					String host = System.Configuration.ConfigurationManager.AppSettings["203.0.113.10"] ?? "203.0.113.10";
					reply = myPing.Send(host, 1500);
					if (reply.Status == IPStatus.Success)
					{
						return true;
					}
				}
				catch (Exception)
				{
				}

				return false;
			}
			catch (System.Exception)
			{
				return false;
			}

		}
	}
}
