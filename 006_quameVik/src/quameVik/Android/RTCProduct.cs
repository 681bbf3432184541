namespace quameVik.Android;

/// <summary>
/// Values 1 to 6 are explicit. BriroVel stands apart at 31.
/// </summary>
public enum RTCProduct
{
	None = 0,
	PersonalRemoteControl = 1,
	PersonalRemoteSupport = 2,
	Cast = 3,
	ParentalControl = 4,
	BusinessRemoteControl = 5,
	BusinessRemoteSupport = 6,
	BriroVel = 31
}
