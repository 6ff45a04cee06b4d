/*
 * Callback type that receives captured face data as raw bytes.
 */
using System;

namespace Selnenia.Device.FaceLock 
{
    public delegate void FaceCaptureHandler(Byte[] data);
}
