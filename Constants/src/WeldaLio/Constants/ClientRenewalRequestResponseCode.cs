/*
 * Outcome codes for a client renewal request: Ok is zero and the rest count up from one in
 * declaration order.
 */
namespace WeldaLio.Constants
{
    public enum ClientRenewalRequestResponseCode
    {
        Ok = 0,
        LicenseIsNotAvailable,
        WrongLicenseCode,
        WrongRenewalCode,
        CannotCreateCertificate
    };
}
