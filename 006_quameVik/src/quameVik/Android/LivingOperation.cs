/*
 * Living operation kinds: None is 0, Forced 1 and Normal 2.
 */
namespace quameVik.Android;

public enum LivingOperation
{
	None = 0,
	Forced = 1,
	Normal = 2
}
