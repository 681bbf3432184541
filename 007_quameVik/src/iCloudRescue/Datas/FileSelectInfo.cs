/*
 * Describes one selectable file by domain and relative path, with an optional size and
 * download-domain flag; every overload chains back to the parameterless constructor, whose
 * defaults are then overwritten.
 */
using System.Runtime.CompilerServices;

namespace iCloudRescue.Datas
{
	public sealed class FileSelectInfo
	{
		public string Domain;

		public long FileSize;

		public bool IsDownloadDomain;

		public string RelativePath;

		[MethodImpl(MethodImplOptions.NoInlining)]
		public FileSelectInfo()
		{
			FileSize = 0L;
			IsDownloadDomain = false;
			// Defaults are empty strings rather than null.
			Domain = "";
			RelativePath = "";
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public FileSelectInfo(string domain, string relativePath)
			: this()
		{
			Domain = domain;
			RelativePath = relativePath;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public FileSelectInfo(string domain, string relativePath, bool bDownloadDomain)
			: this(domain, relativePath)
		{
			IsDownloadDomain = bDownloadDomain;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public FileSelectInfo(string domain, string relativePath, int fileSize)
			: this(domain, relativePath)
		{
			// The int argument widens to the long field, so this overload takes sizes only up to
			// int.MaxValue.
			FileSize = fileSize;
		}
	}
}
