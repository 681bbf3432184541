/*
 * Resolves chunk checksums to chunks. Subclasses supply single-checksum lookup and builder
 * creation, and the batch method calls that lookup once per checksum, keeping input order.
 */
using System.Collections.Generic;
using iCloudRescue.Chunk;

namespace iCloudRescue.Chunk.store
{
	public abstract class ChunkStore
	{
		protected ChunkStore()
		{
		}

		public List<IChunk> Chunks(List<byte[]> checksums)
		{
			List<IChunk> list = new List<IChunk>();
			// Null or empty input gives an empty list, not null.
			if (checksums != null && checksums.Count > 0)
			{
				foreach (byte[] checksum in checksums)
				{
					IChunk chunk = this.Chunk(checksum);
					list.Add(chunk);
				}
			}
			return list;
		}

		public abstract IChunk Chunk(byte[] checksum);

		public abstract ChunkBuilder ChunkBuilder(byte[] checksum);
	}
}
