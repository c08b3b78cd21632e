/*
 * Outcome codes for a client renewal, each given an explicit value from 0 through 14.
 */
namespace WeldaLio.Constants
{
    public enum ClientRenewalResponseCode
    {
        Ok = 0,
        WrongRequest = 1,
        LicenseIsNotAvailable = 2,
        RenewalIsNotAvailable = 3,
        LicenseIsBlocked = 4,
        RenewalIsBlocked = 5,
        LicenseModeIsDifferent = 6,
        LicenseTypeIsDifferent = 7,
        LicenseNeverExpires = 8,
        SupportNeverExpires = 9,
        RenewalWasUsed = 10,
        ProjectIsBlocked = 11,
        WrongRenewalCode = 12,
        /// <summary>
        /// The request enum uses this same name for the value 2, so convert between the two enums
        /// by name, not by number.
        /// </summary>
        WrongLicenseCode = 13,
        /// <summary>
        /// A member added after this one without a value would get 15.
        /// </summary>
        CannotRenew = 14,
    }
}
