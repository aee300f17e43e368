using System;
using System.Diagnostics;
using System.IO;
using System.Net;
using System.Net.NetworkInformation;
using System.Security.Cryptography;
using TalriTia.Core.IO;

namespace TalriTia.Core.Utils
{
	/// <summary>
	/// Library that contains a collection of static methods to simplify certain tasks.
	/// </summary>
	public static class GlobalUtils
	{
		/// <summary>
		/// Executes an external application and blocks until the application is
		/// done.
		/// </summary>
		/// <param name="exeName">Application to execute and wait until it's finished.</param>
		/// <param name="arguments">Arguments to pass to the process that's going to be executed.</param>
		public static void Execute(string exeName, string arguments)
		{
			Execute(exeName, arguments, null);
		}

		/// <summary>
		/// Executes an external application and returns the output to the callee.
		/// </summary>
		/// <param name="exeName">Application to execute and wait until it's finished.</param>
		/// <param name="arguments">Arguments to pass to the process that's going to be executed.</param>
		/// <param name="bCaptureOutput">Set to true to capture the standard output and return it as a string.</param>
		/// <returns></returns>
		public static string Execute(string exeName, string arguments, bool bCaptureOutput)
		{
			Process pro = new Process();
			pro.StartInfo = new ProcessStartInfo(exeName, arguments);
			pro.StartInfo.WindowStyle = ProcessWindowStyle.Hidden;
			pro.StartInfo.RedirectStandardOutput = true;
			pro.StartInfo.UseShellExecute = false;
			pro.Start();

			string output = pro.StandardOutput.ReadToEnd();
			pro.WaitForExit();

			return output;
		}

		/// <summary>
		/// Executes an external application and blocks until the application is
		/// done.
		/// </summary>
		/// <param name="exeName">Application to execute and wait until it's finished.</param>
		/// <param name="arguments">Arguments to pass to the process that's going to be executed.</param>
		public static void Execute(string exeName, string arguments, Stream outputStream)
		{
			Process pro = new Process();
			pro.StartInfo = new ProcessStartInfo(exeName, arguments);
			pro.StartInfo.CreateNoWindow = true;
			pro.StartInfo.WindowStyle = ProcessWindowStyle.Hidden;

			if (outputStream != null)
			{
				pro.StartInfo.CreateNoWindow = false;
				pro.StartInfo.RedirectStandardOutput = true;
				pro.StartInfo.UseShellExecute = false;
				pro.Start();

				StreamHelper.WriteToStream(pro.StandardOutput.BaseStream, outputStream, 9600);
			}
			else
			{
				pro.StartInfo.UseShellExecute = true;
				pro.Start();
			}

			pro.WaitForExit();
		}

		/// <summary>
		/// Retrieves the IPAddress of the current host.
		/// </summary>
		/// <returns>Host's current IP address.</returns>
		public static IPAddress GetLocalHostsIPAddress()
		{
			IPHostEntry hostEntry = null;
			hostEntry = Dns.GetHostEntry(Dns.GetHostName());

			if (hostEntry.AddressList.Length > 0)
			{
				foreach (var ip in hostEntry.AddressList)
				{
					if (ip.ToString().StartsWith("169.") == false &&
						ip.ToString().Contains("::") == false)
						return ip;
				}

				return hostEntry.AddressList[0];
			}
			else
			{
				return null;
			}
		}

		/// <summary>
		/// Retrieves the current version # stored in the specified file.
		/// </summary>
		/// <param name="filepath">Full file path to the executable such as c:\windows\notepad.exe</param>
		/// <returns>Version # stored in the file; otherwise 0.0.0.0 if nothing exists.</returns>
		public static Version GetAssemblyVersion(string filepath)
		{
			return GetAssemblyVersion(filepath, true);
		}

		/// <summary>
		/// Retrieves the current version # stored in the specified file.
		/// </summary>
		/// <param name="filepath">Full file path to the executable such as c:\windows\notepad.exe</param>
		/// <param name="bTryFileVersionFirst">Set true to call System.Diagnostics.FileVersionInfo.GetVersionInfo(filepath).FileVersion first rather than AssemblyName.GetAssemblyName. This is because AssemblyName.GetAssemblyName(filepath).Version sometimes throws an exception with 64bit compiled software.</param>
		/// <returns>Version # stored in the file; otherwise 0.0.0.0 if nothing exists.</returns>
		public static Version GetAssemblyVersion(string filepath, bool bTryFileVersionFirst)
		{
			if (File.Exists(filepath) == false)
			{
				throw new FileNotFoundException("The file: '" + filepath + "' does not exist.");
			}

			Version curVersion = new Version(0, 0, 0, 0);

			//try the most common method that does use Managed code
			if (bTryFileVersionFirst == false)
			{
				try
				{
					curVersion = System.Reflection.AssemblyName.GetAssemblyName(filepath).Version;

					if (curVersion != new Version(0, 0, 0, 0))
					{
						return curVersion;
					}
				}
				catch (BadImageFormatException)
				{
					//do nothing when this occurs
				}
				catch (Exception)
				{
					//do nothin; exception may occur if this is 64bit implementation since assembly.load()
					//can only read 32bit assemblies.
				}
			}

			//if we got to here then we need to try a different method. Next try this file's
			//specific version file properties
			try
			{
				FileVersionInfo fvInfo = FileVersionInfo.GetVersionInfo(filepath);
				curVersion = new Version(fvInfo.FileMajorPart, fvInfo.FileMinorPart, fvInfo.FileBuildPart, fvInfo.FilePrivatePart);

				if (curVersion != new Version(0, 0, 0, 0) ||
					bTryFileVersionFirst == false)
				{
					return curVersion;
				}
			}
			catch (Exception)
			{
				//do nothing
			}

			//finally try to access the assembly information using Managed code and return
			//that information
			try
			{
				return System.Reflection.AssemblyName.GetAssemblyName(filepath).Version;
			}
			catch (BadImageFormatException)
			{
				//do nothing when this occurs
			}
			catch (Exception)
			{
				//do nothin; exception may occur if this is 64bit implementation since assembly.load()
				//can only read 32bit assemblies.
			}

			return new Version(0, 0, 0, 0);
		}

		/// <summary>
		/// Generates MD5 Sum for the specified data
		/// </summary>
		/// <param name="data">Data to generate the MD5 sum for.</param>
		/// <returns>MD5 sum for the specified data.</returns>
		public static string GetMD5Sum(byte[] data)
		{
			return BitConverter.ToString((new MD5CryptoServiceProvider()).ComputeHash(data)).Replace("-", "").ToLower();
		}
	}
}
