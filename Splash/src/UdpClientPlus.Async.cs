/*
 * Starts the receive loop. Each call replaces the trusted-IP list and the worker cap that
 * ListenThreadAction reads. A thread is created only when none is recorded, so repeated calls
 * while listening just update those settings.
 */
using System.Net.Sockets;
using System.Security.Permissions;
using System.Threading;

namespace Splash
{
    public partial class UdpClientPlus : UdpClient
    {
        /// <summary>
        /// 核心代码：启动后台监听线程，将到来的数据报交给线程池异步处理。处理结果通过
        /// DgramPacketHandler接口回调，未设定该接口时收到的数据报不会被提交给业务层。
        /// </summary>
        /// <param name="trustedIPAddresses">存在时，表示只处理来自这些IP的数据报，其余
        /// 一律忽略；为空时不做限制</param>
        /// <param name="nThreads">线程池中最多容许同时处理数据报的线程数，不大于0时不限制。
        /// 只影响接收后的处理，不影响Send方法。每次调用本方法都会更新该值。</param>
        public void StartListenThread(System.Collections.Generic.IList<string> trustedIPAddresses, int nThreads)
        {
            // 设定数据报应答的信任IP集合，来自非信任IP集内的报文，一律丢弃不作响应
            this.TrustedIPAddresses = trustedIPAddresses;

            // 设定线程池的最大容量
            this.nMaxThreads = nThreads;

            // 不轻易新建后台监听线程，毕竟过多的线程将不利于CPU已进行线程切换的系统开销
            if (mListenThread == null)
            {
                // 启动一个后台监听的独立线程
                mListenThread = new Thread(new ThreadStart(this.ListenThreadAction));
                // A background thread, so it does not keep the process alive after the foreground
                // threads end.
                mListenThread.IsBackground = true;
                mListenThread.Start();
            }
        }
    }
}
