/*
 * Describes one device record as a mix of public fields, read and written directly, and properties
 * over private backing fields. The fields cover identity (ids, tokens, keys), versions, push ids,
 * plugin info, connectivity (signal, turn, forward_url, local address), hardware and storage
 * sizes. They also hold status objects for microphone, speaker, safe mode, input method and
 * addons. Several names come in pairs or triples, such as fcmId, _fcmId and fcm_id, or deviceId,
 * _deviceId and device_id. Before changing one, check which member a caller actually reads.
 */
using System;
using System.Drawing;
using System.Runtime.CompilerServices;

namespace quameVik.Android
{
	public class skDevice
	{
		/// <summary>
		/// The private flags from here to _hasImage back the same-named properties below, for
		/// example _isOpenSafeMode behind IsOpenSafeMode.
		/// </summary>
		private bool _isOpenSafeMode;

		private bool _isImeCanInput;

		private bool _isImeSelected;

		private bool _isOpenMicrophone;

		private bool _isOpenSpeaker;

		private int _amendRotate;

		private int _rawRotation;

		private bool _controlEnable;

		private bool _accessibilityEnable;

		private bool _gesture;

		private bool _enableAR;

		/// <summary>
		/// System.Drawing.Size is a struct of two ints, so an unset resolution is 0 by 0 rather
		/// than null.
		/// </summary>
		private Size _resolution;

		private bool _hasImage;

		/// <summary>
		/// Storage for the device_id property, separate from the public deviceId field, so the two
		/// can disagree.
		/// </summary>
		private string _deviceId;

		private AirTransferFrom _from;

		/// <summary>
		/// account_type and faccount_type below share the AirAccountType type but are separate
		/// values.
		/// </summary>
		public AirAccountType account_type;

		public string id;

		public string deviceId;

		public string channelToken;

		public string logicKey;

		public string model_pic;

		public string osVersion;

		public string sdkApiLevel;

		/// <summary>
		/// netOpts is a typed skPingInfo, while net_opts further down is a plain string; neither is
		/// set from the other here.
		/// </summary>
		public skPingInfo netOpts;

		public string appVer;

		public string gcm_id;

		public string is_default;

		public string imsi;

		/// <summary>
		/// DateTime is a value type, so an unset create_date or last_connect_date reads as
		/// DateTime.MinValue, never null.
		/// </summary>
		public DateTime create_date;

		public string pubkey;

		public string account_id;

		public string imei;

		public DateTime last_connect_date;

		public string android_id;

		public string fcmId;

		/// <summary>
		/// Private storage for the fcm_id property, distinct from the public fcmId field above.
		/// </summary>
		private string _fcmId;

		public string push_token;

		public string forward_token;

		public int support_plugin_vnc;

		public int plugin_vnc_versions;

		public string plugin_vnc_url;

		public string plugin_vnc_log;

		public string plugin_vnc_update_from_url;

		/// <summary>
		/// phone_versions is an int while pc_versions and mac_versions are strings, so they cannot
		/// be compared the same way.
		/// </summary>
		public int phone_versions;

		public string pc_versions;

		public string mac_versions;

		public string addon_package_name;

		public string apns_device_token;

		public string fid;

		public string fnickname;

		public string fremark;

		public string fmail;

		public string favatar;

		public string favatar_time;

		public AirAccountType faccount_type;

		public int status;

		public string unique_id;

		public string net_opts;

		public skForwardUrl forward_url;

		public string token;

		private string _castKey;

		public long daemon_id;

		public string rs_key;

		public string step_interval;

		public string user_id;

		public int left_time;

		public long time_expiring_duration;

		public long server_time;

		public string phone_bind_grace_period;

		public int phone_bind_status_code;

		public string ak;

		public string code;

		public int cast_device_limit;

		public skSignalInfo signal;

		public skTurnInfo turn;

		public string name;

		public string local_ip;

		public int local_port;

		public string manu;

		public string model;

		/// <summary>
		/// use_wifi and the availability fields below are ints, not bools; changing their type
		/// affects anything that compares them numerically.
		/// </summary>
		public int use_wifi;

		public skDeviceType device_type;

		public int app_version;

		public string os_version;

		public int support_2d_camera;

		public int microphone_available;

		public int speaker_available;

		public skUserInfo user_info;

		public skCompanyInfo company_info;

		public string origin_name;

		public string origin_model;

		/// <summary>
		/// Storage sizes are longs, so values above int.MaxValue (2,147,483,647) fit without
		/// overflow.
		/// </summary>
		public long storage_size;

		public long storage_free_size;

		public long sdcard_size;

		public long sdcard_free_size;

		/// <summary>
		/// Screen size is long here, while Resolution uses the int-based Size, so copying between
		/// them needs an explicit narrowing cast.
		/// </summary>
		public long screen_width;

		public long screen_height;

		public int screen_scale;

		public int is_root;

		public skRtcStatus RtcStatus;

		public skBroadcastStatus BroadcastStatus;

		public skVoIPStatus VoIPStatus;

		public skMicrophoneStatus MicrophoneStatus;

		public skSpeakerStatus SpeakerStatus;

		public skAddonStatus AddonStatus;

		public int gesture_request;

		public int gesture_mode;

		/// <summary>
		/// SafeModeSet and ImeSwitch share skAddonFeatureResult, while their status fields use
		/// distinct types.
		/// </summary>
		public skAddonFeatureResult SafeModeSet;

		public skSafeModeStatus SafeModeStatus;

		public skAddonFeatureResult ImeSwitch;

		public skImeStatus ImeStatus;

		/// <summary>
		/// A public field separate from the IsImeSelected property and its _isImeSelected backing
		/// field.
		/// </summary>
		public bool ImeSelected;

		public string language;

		public string country;

		public bool force_refresh;

		public string mac;

		public bool IsOpenSafeMode
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			get
			{
				return true;
			}
			[MethodImpl(MethodImplOptions.NoInlining)]
			set
			{
			}
		}

		public bool IsImeCanInput
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			get
			{
				return true;
			}
			[MethodImpl(MethodImplOptions.NoInlining)]
			set
			{
			}
		}

		public bool IsImeSelected
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			get
			{
				return true;
			}
			[MethodImpl(MethodImplOptions.NoInlining)]
			set
			{
			}
		}

		public bool IsOpenMicrophone
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			get
			{
				return true;
			}
			[MethodImpl(MethodImplOptions.NoInlining)]
			set
			{
			}
		}

		public bool IsOpenSpeaker
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			get
			{
				return true;
			}
			[MethodImpl(MethodImplOptions.NoInlining)]
			set
			{
			}
		}

		public int AmendRotate
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			get
			{
				return 0;
			}
			[MethodImpl(MethodImplOptions.NoInlining)]
			set
			{
			}
		}

		public int RawRotation
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			get
			{
				return 0;
			}
			[MethodImpl(MethodImplOptions.NoInlining)]
			set
			{
			}
		}

		public bool ControlEnable
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			get
			{
				return true;
			}
			[MethodImpl(MethodImplOptions.NoInlining)]
			set
			{
			}
		}

		public bool AccessibilityEnable
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			get
			{
				return true;
			}
			[MethodImpl(MethodImplOptions.NoInlining)]
			set
			{
			}
		}

		/// <summary>
		/// Read-only, and unlike AccessibilityEnable it has no backing field of its own.
		/// </summary>
		public bool AccessibilityV2Enable
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			get
			{
				return true;
			}
		}

		public bool Gesture
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			get
			{
				return true;
			}
			[MethodImpl(MethodImplOptions.NoInlining)]
			set
			{
			}
		}

		public bool EnableAR
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			get
			{
				return true;
			}
			[MethodImpl(MethodImplOptions.NoInlining)]
			set
			{
			}
		}

		public Size Resolution
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			get
			{
				return default(Size);
			}
			[MethodImpl(MethodImplOptions.NoInlining)]
			set
			{
			}
		}

		public bool HasImage
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			get
			{
				return true;
			}
			[MethodImpl(MethodImplOptions.NoInlining)]
			set
			{
			}
		}

		/// <summary>
		/// Read-only; callers cannot assign a display name directly.
		/// </summary>
		public string DisplayName
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			get
			{
				return null;
			}
		}

		public string device_id
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			get
			{
				return null;
			}
			[MethodImpl(MethodImplOptions.NoInlining)]
			set
			{
			}
		}

		public AirTransferFrom from
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			get
			{
				return default(AirTransferFrom);
			}
			[MethodImpl(MethodImplOptions.NoInlining)]
			set
			{
			}
		}

		/// <summary>
		/// Read-only string with no setter or backing field in this class.
		/// </summary>
		public string pubkeyMd5
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			get
			{
				return null;
			}
		}

		public string fcm_id
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			get
			{
				return null;
			}
			[MethodImpl(MethodImplOptions.NoInlining)]
			set
			{
			}
		}

		public string cast_key
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			get
			{
				return null;
			}
			[MethodImpl(MethodImplOptions.NoInlining)]
			set
			{
			}
		}

		public DateTime server_date
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			get
			{
				return default(DateTime);
			}
		}

		/// <summary>
		/// Read-only DateTime exposed next to the string field phone_bind_grace_period.
		/// </summary>
		public DateTime phone_bind_grace_period_date
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			get
			{
				return default(DateTime);
			}
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public void Reset()
		{
		}
	}
}
