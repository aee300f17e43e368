/*
 * Hashes a password with SHA-1 over its UTF-8 bytes and returns the 20-byte digest as Base64,
 * which is always 28 characters.
 */
using System;
using System.Text;
using System.Security.Cryptography;
using System.Web.Security;

namespace Elvetix.Core
{
	public static class GroupUserHelper
	{
		public const string NewPasswordCol = "NewPassword";

		public static string HashPassword(string plainTextPassword)
		{
			SHA1CryptoServiceProvider sha1 = new SHA1CryptoServiceProvider();
			byte[] hashBytes = sha1.ComputeHash(Encoding.UTF8.GetBytes(plainTextPassword));
			return Convert.ToBase64String(hashBytes);
		}
	}
}
