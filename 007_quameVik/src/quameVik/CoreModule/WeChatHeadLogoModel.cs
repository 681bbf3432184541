/*
 * Holds two head logo strings that protobuf serializes under field numbers 2 and 3, and is exposed
 * to COM.
 */
using quameVik;
using ProtoBuf;
using System.Runtime.InteropServices;
    
namespace quameVik.CoreModule
{
	[ProtoContract,ComVisible(true)]
    public class WeChatHeadLogoModel
    {
        /// <summary>
        /// Changing a tag number stops already serialized data from mapping back onto this field.
        /// </summary>
        [ProtoMember(2)]
        public string HeadLogo123;

		/// <summary>
		// 头像路径
		/// </summary>
        [ProtoMember(3)]
        public string HeadLogo;
    }
}
