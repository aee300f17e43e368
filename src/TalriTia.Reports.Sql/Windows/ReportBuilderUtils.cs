using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;

namespace TalriTia.Reports.Sql.Windows
{
	/// <summary>
	/// Finds and starts Microsoft Report Builder, the designer the reports are edited in, and keeps
	/// the report code assemblies in its folder up to date.
	/// </summary>
	public static class ReportBuilderUtils
	{
		/// <summary>The major version of Report Builder the reports are written for.</summary>
		public const int VERSION_CURRENT = 15;

		private const string DOWNLOAD_URL = "https://www.microsoft.com/en-us/download/details.aspx?id=53613";

		private static string InstallDirectory
		{
			get
			{
				string programFiles = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86);
				if (string.IsNullOrEmpty(programFiles))
					programFiles = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles);
				if (string.IsNullOrEmpty(programFiles))
					return null;
				return Path.Combine(programFiles, "Microsoft Report Builder");
			}
		}

		private static string ExecutablePath
		{
			get
			{
				string directory = InstallDirectory;
				return directory == null ? null : Path.Combine(directory, "MSReportBuilder.exe");
			}
		}

		public static bool IsInstalled
		{
			get
			{
				string path = ExecutablePath;
				return path != null && File.Exists(path);
			}
		}

		/// <summary>The major version of the installed Report Builder, or 0 when none is installed.</summary>
		public static int GetVersion()
		{
			if (!IsInstalled)
				return 0;
			return FileVersionInfo.GetVersionInfo(ExecutablePath).FileMajorPart;
		}

		public static void DownloadFromInternet()
		{
			Process.Start(DOWNLOAD_URL);
		}

		public static Process Launch()
		{
			return Process.Start(ExecutablePath);
		}

		public static Process OpenReport(string reportFile)
		{
			return Process.Start(ExecutablePath, "\"" + reportFile + "\"");
		}

		public static void OpenReportInExplorer(string reportFile)
		{
			if (string.IsNullOrEmpty(reportFile))
				return;
			Process.Start("explorer.exe", "/select,\"" + reportFile + "\"");
		}

		/// <summary>
		/// Returns the assemblies that are missing from the Report Builder folder or newer than the
		/// copy there; null when Report Builder is not installed.
		/// </summary>
		public static string[] DoesReportBuilderHaveUpdatedAssemblies(string[] assemblyFiles)
		{
			if (!IsInstalled)
				return null;

			var updated = new List<string>();
			foreach (string assemblyFile in assemblyFiles)
			{
				if (!File.Exists(assemblyFile))
					continue;
				string installedFile = Path.Combine(InstallDirectory, Path.GetFileName(assemblyFile));
				if (!File.Exists(installedFile) || File.GetLastWriteTimeUtc(assemblyFile) > File.GetLastWriteTimeUtc(installedFile))
					updated.Add(assemblyFile);
			}
			return updated.ToArray();
		}

		public static void CopyFileToAssemblyDirectory(string assemblyFile)
		{
			File.Copy(assemblyFile, Path.Combine(InstallDirectory, Path.GetFileName(assemblyFile)), true);
		}
	}
}
