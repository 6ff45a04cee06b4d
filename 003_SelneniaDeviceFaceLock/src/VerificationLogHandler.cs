/*
 * Callback type that receives only a verification log id.
 */
namespace Selnenia.Device.FaceLock 
{
    public delegate void VerificationLogHandler(long log_id);
}
