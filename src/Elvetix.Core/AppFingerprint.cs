using System;
using System.Text.RegularExpressions;
using System.Reflection;
using System.Diagnostics;

namespace Elvetix.Core
{
	public class AppFingerprint
	{
		public AppFingerprint()
		{
		}

		public static AppFingerprint FromAssembly(Assembly assembly)
		{
			return new AppFingerprint(FileVersionInfo.GetVersionInfo(assembly.Location).ProductVersion);
		}

		public AppFingerprint(string versionInfo)
		{
			Match matchVersion = Regex.Match(versionInfo, @"Version:\s*(?<version>\d+\.\d+\.\d+(\.\d+)?)", RegexOptions.IgnoreCase);
			if (matchVersion.Success)
			{
				SemanticVersion = new Version(matchVersion.Groups["version"].Value);
			}
			else
			{
				Match matchPlainVersion = Regex.Match(versionInfo, @"^\s*(?<version>\d+(\.\d+){1,3})");
				SemanticVersion = matchPlainVersion.Success ? new Version(matchPlainVersion.Groups["version"].Value) : new Version();
			}

			Match matchBranch = Regex.Match(versionInfo, @"Branch:\s*(?<branch>.+?)(;|$)", RegexOptions.IgnoreCase);
			if (matchBranch.Success)
			{
				SourceBranchName = matchBranch.Groups["branch"].Value;
			}
			
			Match matchReleaseType = Regex.Match(versionInfo, @"ReleaseType:\s*(?<releasetype>.+?)(;|$)", RegexOptions.IgnoreCase);
			if (matchReleaseType.Success)
			{
				ReleaseType = matchReleaseType.Groups["releasetype"].Value;
			}

			Match matchBuildDate = Regex.Match(versionInfo, @"BuildDate:\s*(?<builddate>\d{4}-\d{1,2}-\d{1,2} \d{1,2}\:\d{2}\:\d{2})", RegexOptions.IgnoreCase);
			if (matchBuildDate.Success)
			{
				var builddate = DateTime.Parse(matchBuildDate.Groups["builddate"].Value);
				BuildDate = DateTime.SpecifyKind(builddate, DateTimeKind.Utc);
			}		
			Match matchSrcCommit = Regex.Match(versionInfo, @"CommitId:\s*(?<sourcecommitid>[0-9a-fA-F]+?)(;|$)", RegexOptions.IgnoreCase);
			
			if (matchSrcCommit.Success)
			{
				SourceCommitId = matchSrcCommit.Groups["sourcecommitid"].Value;
			}
			
			Match matchSrcCommitsSinceRelease = Regex.Match(versionInfo, @"CommitsSinceLastRelease:\s*(?<commitssincerelease>.+?)(;|$)", RegexOptions.IgnoreCase);
			if (matchSrcCommitsSinceRelease.Success)
			{
				CommitsSinceLastRelease = Convert.ToInt32(matchSrcCommitsSinceRelease.Groups["commitssincerelease"].Value);
			}

			Match matchBuildId = Regex.Match(versionInfo, @"BuildId:\s*(?<buildid>\d+?)(;|$)", RegexOptions.IgnoreCase);
			if (matchBuildId.Success)
			{
				BuildId = Convert.ToInt32(matchBuildId.Groups["buildid"].Value);
			}
		}

		public Version SemanticVersion { get; set; }

		public int BuildId { get; set; }
		/// <summary>
		/// Git source code commit id. 
		/// </summary>
		public string SourceCommitId { get; set; }
		/// <summary>
		/// Git branch source name.
		/// </summary>
		public string SourceBranchName { get; set; }
		public int CommitsSinceLastRelease { get; set; }
		public DateTime BuildDate { get; set; }
		/// <summary>
		/// ReleaseType is a string field that can be anything,
		/// but by convention we have six basic types explained below.
		///  'dev'		- for development builds, either CI or manual
		///  'beta'		- equivalent to a release candidate on some release timeline that
		///                will eventually be declared a GA 
		///  'stable'	- can be used instead of GA, as in case with INTRA mobile windows devices.
		///  'prod'		- Production release; generic value
		///  'private'	- For private release builds that does not have its own branch
		///  'local'	- This represents how you personally checked out the code and built manually on
		///                your automatically. Typically this does not need to be released officially.
		/// </summary>
		public string ReleaseType { get; set; }

		public override string ToString()
		{
			return SemanticVersion.ToString() + "-" + ReleaseType + "-" + (this.BuildDate.Year - 2000) + this.BuildDate.Month + this.BuildDate.Day + "-" + SourceCommitId + "-" + BuildId;
		}

		/// <summary>
		/// Minimum information version string. 
		/// Typical use case is when version should be clear and distinctly 
		/// visible to the end user, like about screen.
		/// Will output builds without commits since last release as 
		///		2.3.0-stable
		///		2.2.1-prod
		/// Will output builds with commits since last release as:
		///		2.3.0-beta-r11
		///		2.2.0-private-r33
		///		2.3.0-dev-r322
		/// </summary>
		public string ShortString
		{
			get
			{
				string valToReturn = this.SemanticVersion.ToString();

				valToReturn += "-" + ReleaseType;

				if (CommitsSinceLastRelease > 0)
				{
					valToReturn += "-r" + CommitsSinceLastRelease;
				}

				return valToReturn;
			}
		}

		/// <summary>
		/// Humanly readable version string which conveys 
		/// as much information as possible in shortest possible manner.
		/// Can be use for tooltips. Not for programmatic consumption.
		/// Output looks like:
		///  2.3.0-dev-r177 (if the branch name of a dev build is not available)
		///  2.4.0-intra-r44 (if the branch of a dev build is intra for example)
		/// </summary>
		public string ShortDetailString
		{
			get
			{
				string valToReturn = this.SemanticVersion.ToString();

				if (this.IsDevRelease && !string.IsNullOrEmpty(this.SourceBranchName))
				{
					valToReturn += "-" + this.SourceBranchName;
				}
				else
				{
					valToReturn += "-" + this.ReleaseType;
				}

				if (CommitsSinceLastRelease > 0)
				{
					valToReturn += "-r" + CommitsSinceLastRelease;
				}
				else if (BuildId > 0)
				{
					valToReturn += "-r" + BuildId;
				}

				return valToReturn;
			}
		}

		public string MobileSyncVersionOnlyStr
		{
			get { return this.SemanticVersion.ToString(); }
		}

		public bool IsProdRelease
		{
			get
			{
				if (String.IsNullOrEmpty(ReleaseType))
				{
					return true; // We'll declare it to be production, just in case
				}

				bool valToReturn = 
					ReleaseType.StartsWith("prod", StringComparison.OrdinalIgnoreCase) ||
					ReleaseType.StartsWith("release", StringComparison.OrdinalIgnoreCase) ||
					ReleaseType.StartsWith("stable", StringComparison.OrdinalIgnoreCase);

				return valToReturn;
			}
		}

		public bool IsDevRelease
		{
			get
			{
				if (String.IsNullOrEmpty(ReleaseType))
				{
					return false; // We'll declare it to be production, just in case
				}

				bool valToReturn =
					ReleaseType.StartsWith("dev", StringComparison.OrdinalIgnoreCase);

				return valToReturn;
			}
		}

	}
}
