/*
 * Proxy choices numbered 0 to 2, so NoProxy is the default value of an unset field.
 */
namespace WeldaLio.Constants
{
    public enum ProxyType
    {
        NoProxy = 0,
        IeProxy = 1,
        Custom = 2,
    }
}
