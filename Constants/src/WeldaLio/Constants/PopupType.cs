/*
 * Popup kinds for trial, retail and renewal flows, each offered directly or by email, numbered 0
 * to 8.
 */
namespace WeldaLio.Constants
{

    public enum PopupType
    {
        TrialActivationDirectly = 0,
        TrialRegistrationDirectly = 1,

        TrialActivationByEmail = 2,
        TrialRegistrationByEmail = 3,

        RetailRegistrationDirectly = 4,
        RetailRegistrationByEmail = 5,

        LicenseRenewalDirectly = 6,
        LicenseRenewalByEmail = 7,

        /// <summary>
        /// All is one past the last specific kind and is not a bitwise combination of the others.
        /// </summary>
        All = 8
    };

}
