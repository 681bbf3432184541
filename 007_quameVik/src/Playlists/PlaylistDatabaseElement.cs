/*
 * Holds a playlist list as one database element. Read lets the base class read first, then parses
 * the list from the same reader. Write and CountEntries use that list, so Read must run before
 * them.
 */
using m8Or8IN59RKSBTWCROO;
using System.IO;
using System.Runtime.CompilerServices;

namespace Playlists {
	internal class PlaylistDatabaseElement : SharePodLib.Parsers.BaseDatabaseElement {
		private TrackDatabase trackDatabase;
		/// <summary>
		/// Stays null until Read assigns it.
		/// </summary>
		private SharePodLib.Parsers.iTunesDB.PlaylistList playlists;
		[MethodImpl(MethodImplOptions.NoInlining)]
		internal PlaylistDatabaseElement(TrackDatabase database) {
			this.trackDatabase = database;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal override void Read(SharePodLib.IPod iPod, BinaryReader reader) {
			// The base reads first, so the playlist list is parsed from wherever the base leaves
			// the reader.
			base.Read(iPod, reader);
			this.playlists = new SharePodLib.Parsers.iTunesDB.PlaylistList();
			this.playlists.Read(iPod, reader);
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal override void Write(BinaryWriter writer) {
			this.playlists.Write(writer);
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal override int CountEntries() {
			// Adds the track database's MIafHkuSL3G result to the playlist list's count. For
			// example, 3 and 2 give 5.
			int count = this.trackDatabase.MIafHkuSL3G() + this.playlists.CountEntries();
			return count;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		internal SharePodLib.Parsers.iTunesDB.PlaylistList GetPlaylists() {
			// Returns the stored list, which is null before Read.
			SharePodLib.Parsers.iTunesDB.PlaylistList result = this.playlists;
			return result;
		}
	}

}
