/*
 * Parameterless callback type for PIN input cancellation, carrying no data.
 */
namespace Selnenia.Device.FaceLock 
{
    public delegate void PinInputCancellationHandler();
}
