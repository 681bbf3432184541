/*
 * Add-on actions with explicit codes; Lock and CenterUp share 10, so that value cannot tell them
 * apart, and no member has 6 to 8.
 */
namespace quameVik.Android;

public enum skAddonActionType
{
	Back = 1,
	Home = 2,
	TaskList = 3,
	SlideUp = 4,
	SlideDown = 5,
	Unlock = 9,
	Lock = 10,
	CenterUp = 10,
	CenterDown = 11,
	CenterLeft = 12,
	CenterRight = 13
}
