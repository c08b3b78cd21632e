/*
 * Time units from minutes to months, numbered 0 to 4 in ascending size.
 */
namespace WeldaLio.Constants
{
    public enum Dimension
    {
        Minutes = 0,
        Hours = 1,
        Days = 2,
        Weeks = 3,
        Months = 4
    }
}
