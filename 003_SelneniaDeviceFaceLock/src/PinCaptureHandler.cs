/*
 * Callback type that receives captured PIN data as a string.
 */
using System;

namespace Selnenia.Device.FaceLock 
{
    public delegate void PinCaptureHandler(String data);
}
