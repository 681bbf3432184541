namespace quameVik.Android;

/// <summary>
/// Values are explicit and gapless from 0 to 13, so add new steps after 13.
/// </summary>
public enum LivingStep
{
	None = 0,
	PresenterResponse = 1,
	ViewerResponse = 2,
	OpenSuccess = 3,
	Heartbeat = 4,
	IceCandidate = 5,
	Viewer = 6,
	ChatResponse = 7,
	StopCommunication = 8,
	LStateChangeNotice = 9,
	LViewerChangeNotice = 10,
	CastTimeWarn = 11,
	OPEN_WEBSOCKET = 12,
	WEBSOCKET_OPENED = 13
}
