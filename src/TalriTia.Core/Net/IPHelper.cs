/*
 * Validates IPv4 text and port numbers, tests whether a host resolves to this machine, and lists
 * local addresses. Both string checks use anchored regular expressions, and the local-address list
 * reuses the link-local check to drop 169.254 addresses.
 */
using System;
using System.Collections.Generic;
using System.Net;
using System.Text;
using System.Text.RegularExpressions;

namespace TalriTia.Core.Net
{
    /// <summary>
    /// Helper class for IP utilities
    /// </summary>
    public static class IPHelper
    {
        public static bool IsValidIPv4( string addr )
        {
            if ( string.IsNullOrEmpty( addr ) == true )
                return false;

            string pattern = @"^([1-9]|[1-9][0-9]|1[0-9][0-9]|2[0-4][0-9]|25[0-5])(\.([0-9]|[1-9][0-9]|1[0-9][0-9]|2[0-4][0-9]|25[0-5])){3}$";
            return Regex.IsMatch( addr, pattern );
        }

        public static bool IsAutomaticPrivateIPAddress( string addr )
        {
            string pattern = @"^(169)(\.254)(\.([0-9]|[1-9][0-9]|1[0-9][0-9]|2[0-4][0-9]|25[0-5])){2}$";
            return Regex.IsMatch( addr, pattern );
        }

        public static bool IsValidPortNumber( int value )
        {
            // Port 0 is rejected; the accepted range is 1 to 65535 inclusive.
            return ( value >= 1 && value <= 65535 );
        }

        /// <summary>
        /// Checks whether an IPAddress supplied is a local ip address.
        /// </summary>
        /// <param name="host"></param>
        /// <returns></returns>
        public static bool IsLocalIpAddress( IPAddress host )
        {
            return IsLocalIpAddress( host.ToString( ) );
        }

        /// <summary>
        /// Checks whether an IP supplied is a local ip address.
        /// </summary>
        /// <param name="host"></param>
        /// <returns></returns>
        public static bool IsLocalIpAddress( string host )
        {
            try
            {
                // The host may be a name or address text; a failed lookup throws and ends in false
                // through the empty catch.
                IPAddress[] hostIPs = Dns.GetHostAddresses( host );
                IPAddress[] localIPs = Dns.GetHostAddresses( Dns.GetHostName( ) );

                foreach ( IPAddress hostIP in hostIPs )
                {
                    // A loopback address counts as local without comparing it to this machine's
                    // addresses.
                    if ( IPAddress.IsLoopback( hostIP ) ) return true;

                    foreach ( IPAddress localIP in localIPs )
                    {
                        if ( hostIP.Equals( localIP ) )
                        {
                            return true;
                        }
                    }
                }
            }
            catch { }
            return false;
        }

        /// <summary>
        /// Gets an external IP address by stablished connection.
        /// </summary>
        /// <returns></returns>
        public static IPAddress GetExternalIP( )
        {
            string uri = "http://www.whatismyip.com/automation/n09230945.asp";
            WebClient wc = new WebClient( );

            try
            {
                byte[] tmpBytes = wc.DownloadData( uri );
                // The whole reply must be address text; any download or parse failure returns
                // null.
                return IPAddress.Parse( Encoding.UTF8.GetString( tmpBytes, 0, tmpBytes.Length ) );
            }
            catch ( Exception )
            {
                return null;
            }
        }

        /// <summary>
        /// Gets local ip addresses on network.
        /// </summary>
        /// <returns></returns>
        public static List<IPAddress> GetLocalIPAddresses( )
        {
            IPHostEntry IPHost = Dns.GetHostByName( Dns.GetHostName( ) );
            List<IPAddress> retData = new List<IPAddress>( );
            foreach ( IPAddress addr in IPHost.AddressList )
            {
                // The check works on the text form, so IPv6 entries never match and are kept.
                if ( IsAutomaticPrivateIPAddress( addr.ToString( ) ) == false )
                    retData.Add( addr );
            }
            return retData;
        }
    }
}
