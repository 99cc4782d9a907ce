using System.Net;


namespace Splash
{ 
    /// <summary>
    /// 数据报处理接口，UdpClientPlus的后台监听线程收到数据报后回调本接口。
    /// 
    /// UdpClientPlus的CodePage不大于0时，回调字节数组版本；否则按该code page解码后，
    /// 回调字符串版本。
    /// </summary>
    public interface IDgramPacketHandler
    {
        /// <summary>
        /// 处理收到的UDP数据报，内容为字节buffer
        /// </summary>
        /// <param name="remoteEP"></param>
        /// <param name="content"></param>
        void OnDgramPacketReceived(IPEndPoint remoteEP, byte[] content);
        /// <summary>
        /// 处理收到的UDP数据报，内容为已解码的字符串
        /// </summary>
        /// <param name="remoteEP"></param>
        /// <param name="content"></param>
        void OnDgramPacketReceived(IPEndPoint remoteEP, string content);
    }
}
