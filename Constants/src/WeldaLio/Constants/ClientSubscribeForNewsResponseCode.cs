/*
 * Outcome codes for a news subscription, explicitly numbered 0 through 4.
 */
namespace WeldaLio.Constants
{
    public enum ClientSubscribeForNewsResponseCode
    {
        Ok = 0,
        WrongRequest = 1,
        WrongEmail = 2,
        AlreadySubscribed = 3,
        CannotSubscribe = 4,
    }
}
