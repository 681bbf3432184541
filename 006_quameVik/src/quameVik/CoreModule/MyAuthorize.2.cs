/*
 * Declares three [Serializable] data classes: account fields for a user, one VIP entry, and an
 * extended VIP status that also carries check timing, a server UTC time and a FunctionDetail list.
 * Each exposes public properties next to private fields.
 */
using quameVik.CoreFoundation;
using System;
using System.Collections.Generic;

namespace quameVik.CoreModule
{
	/// <summary>
	/// Because of [Serializable], formatters that work on fields, such as BinaryFormatter, store
	/// the private fields below rather than the properties.
	/// </summary>
	[Serializable]
	public class UserDetail
	{
		public int Uid
		{
			get
			{
				return 0;
			}
			set
			{
			}
		}

		public string UserName
		{
			get
			{
				return null;
			}
			set
			{
			}
		}

		public string Email
		{
			get
			{
				return null;
			}
			set
			{
			}
		}

		public DateTime EmailBandTime
		{
			get
			{
				return default(DateTime);
			}
			set
			{
			}
		}

		public string Phone
		{
			get
			{
				return null;
			}
			set
			{
			}
		}

		public DateTime PhoneBandTime
		{
			get
			{
				return default(DateTime);
			}
			set
			{
			}
		}

		public DateTime CreateTime
		{
			get
			{
				return default(DateTime);
			}
			set
			{
			}
		}

		/// <summary>
		/// Renaming or retyping these fields changes the serialized form, so data saved earlier may
		/// no longer load.
		/// </summary>
		int uid;
		string userName;
		string email;
		DateTime emailBandTime;
		string phone;
		DateTime phoneBandTime;
		DateTime createTime;
	}

	/// <summary>
	/// Several values here, such as ModName and FuncName, are typed int even though their names
	/// suggest text, so callers must pass numeric codes.
	/// </summary>
	[Serializable]
	public class VipInfo
	{
		public int Modid
		{
			get
			{
				return 0;
			}
			set
			{
			}
		}

		public int ModName
		{
			get
			{
				return 0;
			}
			set
			{
			}
		}

		public int Funcid
		{
			get
			{
				return 0;
			}
			set
			{
			}
		}

		public int FuncName
		{
			get
			{
				return 0;
			}
			set
			{
			}
		}

		public long VipTime
		{
			get
			{
				return 0;
			}
			set
			{
			}
		}

		public int VipLevel
		{
			get
			{
				return 0;
			}
			set
			{
			}
		}

		public int VipLimit
		{
			get
			{
				return 0;
			}
			set
			{
			}
		}

		public int Status
		{
			get
			{
				return 0;
			}
			set
			{
			}
		}

		public bool VipExpire
		{
			get
			{
				return true;
			}
			set
			{
			}
		}

		public long VipExpireDateUTC
		{
			get
			{
				return 0;
			}
			set
			{
			}
		}

		/// <summary>
		/// VipExpireDate has only a getter, so it is read-only and cannot be set directly.
		/// VipExpireDateUTC is the settable long.
		/// </summary>
		public DateTime VipExpireDate
		{
			get
			{
				return default(DateTime);
			}
		}

		public bool HasActivated
		{
			get
			{
				return true;
			}
			set
			{
			}
		}

		int modid;
		int modName;
		int funcid;
		int funcName;
		long vipTime;
		int vipLevel;
		int vipLimit;
		int status;
		bool vipExpire;
		long vipExpireDateUTC;
		bool hasActivated;
	}

	/// <summary>
	/// Serves as the payload type of CheckStatusCallback in ChargeHelperForCast.
	/// </summary>
	[Serializable]
	public class VipInfoExtend
	{
		/// <summary>
		/// Isvip is an automatic property with no named field below, unlike the other members of
		/// this class.
		/// </summary>
		public bool Isvip { get; set; }
		public int UserType
		{
			get
			{
				return 0;
			}
			set
			{
			}
		}

		public double NextCheckHours
		{
			get
			{
				return 0;
			}
			set
			{
			}
		}

		public double OffLineHours
		{
			get
			{
				return 0;
			}
			set
			{
			}
		}

		public DateTime ServerUtcTime
		{
			get
			{
				return default(DateTime);
			}
			set
			{
			}
		}

		public List<FunctionDetail> FunctionList
		{
			get
			{
				return null;
			}
			set
			{
			}
		}

		int userType;
		double nextCheckHours;
		double offLineHours;
		DateTime serverUtcTime;
		List<FunctionDetail> functionList;
	}
}
