/*
 * Int-backed codes that classify system log entries.
 */
namespace Selnenia.Device.FaceLock 
{
    public enum SystemLogType : int
    {
        TurnOn = 0,

        UserAdded = 1,
        UserModified = 2,
        UserDeleted = 3,
        FaceAdded = 4,
        FaceModified = 5,
        FaceDeleted = 6,
        LogOverflewAndDeleted = 7,
        PhotoLogOverflewAndDeleted = 8,
        SystemLogOverflewAndDeleted = 9,

        TurnOff = 10,

        /// <summary>
        /// The codes 11, 12, 15 and 18 are not defined here, so casting a stored int can give a
        /// value that Enum.IsDefined rejects.
        /// </summary>
        EnterMenu = 13,
            SettingChanged = 14,

            SetPin = 16,
            EnrollCard = 17,
            DeletePin = 19,
            DeleteCard = 20,
            DeleteAllUser = 21,
            SetTime = 22,
        ResetSettings = 23,
        DeleteAllLog = 24,
    }
}
