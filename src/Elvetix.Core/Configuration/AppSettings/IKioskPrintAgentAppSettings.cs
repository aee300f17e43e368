/*
 * Declares read-write connection settings: host, protocol and port as integers, credentials,
 * client and service names, and a text log level.
 */
namespace Elvetix.Core.Configuration.AppSettings
{
	public interface IKioskPrintAgentAppSettings
	{
		string Host { get; set; }
		int Protocol { get; set; }
		int Port { get; set; }
		string Username { get; set; }
		string Password { get; set; }
		string ClientName { get; set; }
		string ServiceName { get; set; }
		string LogLevel { get; set; }
	}
}
