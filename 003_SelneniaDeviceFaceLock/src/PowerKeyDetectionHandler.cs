/*
 * Parameterless callback type for power key detection, passing no arguments.
 */
namespace Selnenia.Device.FaceLock 
{
    public delegate void PowerKeyDetectionHandler();
}
