/*
 * Callback type that receives only a system log id, not the record.
 */
namespace Selnenia.Device.FaceLock 
{
    public delegate void SystemLogHandler(long log_id);
}
