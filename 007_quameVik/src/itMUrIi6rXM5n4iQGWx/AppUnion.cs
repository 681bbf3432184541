using System;
using System.Data;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Text;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

#if LEFT_OUT // copies of WebSocket4Net's JSON handlers and handshake reader; see README
namespace itMUrIi6rXM5n4iQGWx
{
	internal class ActionMessageHandler<TMessage> : qV6MGpi3IhcnV1Q80oM.MessageHandlerBase<TMessage>
	{
		public ActionMessageHandler(Action<TMessage> handler)
		{
			this.handler = handler;
		}
		
		public override void HandleMessage(WebSocket4Net.JsonWebSocket websocket, string name, object content)
		{
			// Content is passed as object, so if it is not a TMessage, Invoke throws
			// ArgumentException. Exceptions from the handler arrive wrapped in
			// TargetInvocationException.
			MethodInfo method = handler.Method;
			method.Invoke(handler.Target, new object[] { content });
		}
		
		private Action<TMessage> handler;
	}
}
namespace SocketStateHandlers
{
	internal class ActionStateMessageHandler<TMessage> : qV6MGpi3IhcnV1Q80oM.MessageHandlerBase<TMessage>
	{
		public ActionStateMessageHandler(Action<WebSocket4Net.JsonWebSocket, TMessage, object> handler, object state)
		{
			this.handler = handler;
			this.state = state;
		}
		
		public override void HandleMessage(WebSocket4Net.JsonWebSocket websocket, string name, object content)
		{
			MethodInfo method = handler.Method;
			method.Invoke(handler.Target, new object[] { websocket, content, state });
		}
		
		private Action<WebSocket4Net.JsonWebSocket, TMessage, object> handler;
		
		private object state;
	}
}
namespace HandshakeProtocol
{
    internal class HandshakeResponseReader : WebSocket4Net.Protocol.ReaderBase
    {
        protected static readonly string BadRequestKey;

        protected static readonly byte[] SearchMarkBytes;

        private SuperSocket.ClientEngine.SearchMarkState<byte> searchMarkState;

        /// <summary>
        /// Static, so it is shared by every reader instance.
        /// </summary>
        private static WebSocket4Net.WebSocketCommandInfo currentCommandInfo;

        static HandshakeResponseReader()
        {
            int badRequestCode = 400;
            HandshakeResponseReader.BadRequestKey = badRequestCode.ToString();
            HandshakeResponseReader.SearchMarkBytes = Encoding.UTF8.GetBytes(gBNmfNsF4aTcay4o4kO.Messages.aGwNgpwRQvS(169628));
        }
        public HandshakeResponseReader(WebSocket4Net.WebSocket websocket) : base(websocket)
        {
            searchMarkState = new SuperSocket.ClientEngine.SearchMarkState<byte>(HandshakeResponseReader.SearchMarkBytes);
        }
        
		protected static WebSocket4Net.WebSocketCommandInfo GetCurrentCommandInfo()
		{
		    return HandshakeResponseReader.currentCommandInfo;
		}
		
		private static void SetCurrentCommandInfo(WebSocket4Net.WebSocketCommandInfo value)
		{
		    HandshakeResponseReader.currentCommandInfo = value;
		}
		
		public override WebSocket4Net.WebSocketCommandInfo GetCommandInfo(byte[] data, int offset, int length, out int left)
		{
			left = 0;
			// Captured before SearchMark updates the state: it counts mark bytes already matched
			// at the end of the previous chunk, which the trim and the "left" count below depend
			// on.
			int matchedBefore = searchMarkState.Matched;
			int markIndex = SuperSocket.ClientEngine.Extensions.SearchMark(data, offset, length, searchMarkState);
			WebSocket4Net.WebSocketCommandInfo result;
			// No complete mark yet, so the whole chunk is buffered and null tells the caller to
			// wait for more data.
			if (markIndex < 0)
			{
				AddArraySegment(data, offset, length);
				result = null;
			}
			else
			{
				int handshakeLength = (int)((long)markIndex - (long)offset);
				string value = string.Empty;
				if (BufferSegments.Count > 0)
				{
					if (handshakeLength > 0)
					{
						AddArraySegment(data, offset, handshakeLength);
						value = BufferSegments.Decode(Encoding.UTF8);
					}
					else
					{
						// The mark finished at the very start of this chunk, so the buffered bytes
						// end with its first matchedBefore bytes, which are cut off before
						// decoding.
						value = BufferSegments.Decode(Encoding.UTF8, 0, BufferSegments.Count - matchedBefore);
					}
				}
				else
				{
					value = Encoding.UTF8.GetString(data, offset, handshakeLength);
				}
				// Counts the bytes after the mark. For example, with length 100, the mark found 60
				// bytes in and 4 mark bytes still to consume, left = 100 - 60 - 4 = 36.
				left = length - handshakeLength - (SearchMarkBytes.Length - matchedBefore);
				// Cleared so the next reply does not start with this reply's bytes.
				BufferSegments.ClearSegements();
				// Replies starting with this prefix get key "-1" and all others get "400", which
				// is how rejected requests are marked.
				if (!value.StartsWith(gBNmfNsF4aTcay4o4kO.Messages.aGwNgpwRQvS(568790), StringComparison.OrdinalIgnoreCase))
				{
					result = new WebSocket4Net.WebSocketCommandInfo
					{
						Key = (-1).ToString(),
						Text = value
					};
				}
				else
				{
					result = new WebSocket4Net.WebSocketCommandInfo
					{
						Key = 400.ToString(),
						Text = value
					};
				}
			}
			return result;
		}
    }
}
#endif

namespace UXIHvNvSqRsVmG6Ca2G
{
	[StructLayout(LayoutKind.Sequential, Pack = 2)]
	internal struct UIntPair
	{
		public uint Low;

		public uint High;
	}
}

namespace quameVik.Components
{
	public enum CellButtonStyle
	{
		None,
		Backup,
		Uninstall,
		CrakedInfo,
		Cancel,
		ProgressSpeed,
		OneRetryButton,
		Payment,
		Failed,
		Import,
		ShowAppleID,
		/// <summary>
		/// Members up to ShowAppleID are sequential, and from here on each member is its own power
		/// of two.
		/// </summary>
		OneButton = 16,
		BackupFolder = 32,
		Reinstall = 64,
		Info = 128,
		Ignore = 256,
		Playing = 512,
		Paused = 1024,
		FileNoExist = 2048,
		Edit = 4096,
		Progress = 8192,
		Document = 16384,
		BackupLock = 32768,
		BackupUnlock = 65536
	}
	public enum ProgressStyle
	{
		None,
		Button,
		Progress,
		DownloadProgress,
		UnsureProgress,
		Failed,
		Text,
		OneButton,
		BackupFolder,
		Reinstall,
		OneRetryButton
	}
}

namespace quameVik.CoreFoundation
{
	public struct HEAPLIST32
	{
		public uint dwSize;

		public uint th32ProcessID;

		public uint th32HeapID;

		public uint dwFlags;
	}
}

namespace quameVik.Device
{
	public enum DeleteDirectoryOption
	{
		DeleteAllContents = 5,
		ThrowIfDirectoryNonEmpty = 4
	}
	public enum ProgressType
	{
		None,
		UploadFileToPhone,
		DownloadFileToPC,
		MoveFile,
		RemoveFile,
		CopyFile,
		CreateDirectory,
		GetFreeDiskSpace,
		ContentOfDirectory,
		Disconnect,
		ProcessMessage
	}
	public enum RecycleOption
	{
		DeletePermanently = 2,
		SendToRecycleBin = 3
	}
	public enum UICancelOption
	{
		DoNothing = 2,
		ThrowException
	}
	public enum UIOption
	{
		AllDialogs = 3,
		OnlyErrorDialogs = 2
	}
}

#if LEFT_OUT // a copy of WebSocket4Net's frame processor; see README
namespace FrameProcessing
{
	internal interface IFrameProcessor
	{
		int ProcessFrame(int lastLength, WebSocket4Net.Protocol.WebSocketDataFrame frame, out IFrameProcessor nextProcessor);
	}
}
#endif

namespace NativeShortLayouts
{
	[StructLayout(LayoutKind.Sequential, Pack = 2)]
	internal struct UShortQuad
	{
		public ushort Word1;

		public ushort Word2;

		public ushort Word3;

		public ushort Word4;
	}
}

#if LEFT_OUT // a record of another program's obfuscated types; see README
namespace NativeBufferLayouts
{
	[StructLayout(LayoutKind.Sequential, Pack = 2)]
	internal struct SizedRecordBuffer
	{
		public osNlxsvBCiFPDCaqaaV.q9x4vav8xUZuFQny9mv Header;

		/// <summary>
		/// When marshalled, the array must hold exactly 256 entries, or an ArgumentException is
		/// thrown.
		/// </summary>
		[MarshalAs(UnmanagedType.ByValArray, SizeConst = 256)]
		public tXmepSvTQgFAa7g2s0W.DGHrlnvDH4XCh4XSOmn[] Entries;
	}
}
#endif
