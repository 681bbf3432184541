/*
 * Panel states for login, trial and purchase outcomes; None is 0, the default value.
 */
namespace BTPhone;

public enum NeedLoginPanelType
{
	None,
	BuyVIP,
	TrialExpired,
	NeedLogin,
	BuyFailed,
	BuySuccessed,
	ShowTrialPeriodTime
}
