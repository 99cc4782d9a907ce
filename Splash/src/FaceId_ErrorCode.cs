/*
 * Defines numeric result codes used as plain integers. 0 is success, 1 is a generic failure, 2 is
 * busy, and 3 to 22 each name one exception type. The numbers carry the meaning once converted to
 * int, so the order of the members must stay fixed.
 */
using System;


namespace Splash
{
    /// <summary>
    /// 常用的错误码定义
    /// </summary>
    public enum FaceId_ErrorCode
    {
        Success = 0,

        Failed = 1,

        Busy = 2,

        Exception = 3,

        ArgumentException = 4,

        ArgumentNullException = 5,

        ArgumentOutOfRangeException = 6,

        FormatException = 7,

        IOException = 8,

        SocketException = 9,

        ObjectDisposedException = 10,

        InvalidOperationException = 11,

        NotSupportedException = 12,

        TimeoutException = 13,

        SecurityException = 14,

        AbandonedMutexException = 15,

        UnauthorizedAccessException = 16,

        EncoderFallbackException = 17,

        DecoderFallbackException = 18,

        UnknownHostException = 19,

        IllegalArgumentException = 20,

        IllegalBlockingModeException = 21,

        SocketTimeoutException = 22
    }
}
