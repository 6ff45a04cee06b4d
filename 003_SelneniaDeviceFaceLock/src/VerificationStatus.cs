/*
 * Power-of-two status codes, with zero meaning Failed.
 */
namespace Selnenia.Device.FaceLock 
{
    public enum VerificationStatus : int
    {
        Failed = 0,
        Face = 1,
        GuestCard = 2,
        UserCard = 4,
        Pin = 8,
        MasterCard = 16,
        Server = 32,

        /// <summary>
        /// For example, FaceAndCardAndPin is 1 | 4 | 8 = 13, and GuestCard appears in no
        /// combination.
        /// </summary>
        FaceAndCard = Face | UserCard,
        FaceAndPin = Face | Pin,
        FaceAndCardAndPin = Face | UserCard | Pin,

    }
}
