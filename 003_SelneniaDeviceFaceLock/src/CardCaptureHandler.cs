/*
 * Callback type that receives captured card data as raw bytes.
 */
using System;

namespace Selnenia.Device.FaceLock 
{
    public delegate void CardCaptureHandler(Byte[] data);
}
