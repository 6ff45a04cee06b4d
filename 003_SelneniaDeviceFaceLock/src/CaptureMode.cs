/*
 * Lists the five capture states; Idle is the zero default.
 */
using System;

namespace Selnenia.Device.FaceLock 
{
    public enum CaptureMode
    {
        Idle,
        Contiguous,
        Single,
        Prompt,
        ContiguousPrompt,
    }
}
