/*
 * Extends UdpClient so that, whenever the protector holds a non-empty secret key, outgoing
 * datagrams are encrypted before the base send calls and incoming ones are decrypted after the
 * base receive calls. The background listener blocks on receive and drops a datagram when the
 * worker cap is reached or the sender is not trusted. It queues the rest to the thread pool, where
 * ThreadPoolCallback decrypts, optionally decodes by CodePage and calls DgramPacketHandler.
 * InnerCurrentThreads is shared: the listener raises it for each queued item and each callback
 * lowers it in finally.
 */
using System;
using System.Text;
using System.Net;
using System.Net.Sockets;
using System.Collections.Generic;
using System.Security.Permissions;
using System.Threading;

namespace Splash
{
    /// <summary>
    /// UdpClient Extended Edition
    /// 
    /// 说明：
    ///  本class可对发送和收到的UDP报文进行加解密，并可启动后台监听线程，将收到的数据报
    ///  交给线程池异步处理。线程池中同时处理的线程数可设上限，超出时收到的数据报被丢弃。
    /// </summary>
    public partial class UdpClientPlus : UdpClient
    {
        /// <summary>
        /// Read by each callback, so a change made while listening affects the datagrams processed
        /// afterwards. A value above 0 must be accepted by Encoding.GetEncoding; otherwise the
        /// callback's exception is swallowed and the handler is never called for that datagram.
        /// </summary>
        public int CodePage = (int)Encoding.UTF8.CodePage;                          // 收到的数据报默认按UTF-8解码，不大于0时不解码

        /// <summary>
        /// Null until SecretKey is first set. Every send and receive path tests both null and an
        /// empty key, so a protector with an empty key leaves traffic untouched.
        /// </summary>
        protected ISecurity Protector;                                              // 加密器
        /// <summary>
        /// Tested per datagram; while it is null, received datagrams are still decrypted and
        /// decoded and then discarded.
        /// </summary>
        public IDgramPacketHandler DgramPacketHandler;                              // 接收到的数据报在该接收端处理

        #region 以下成员用于后台数据报异步接收
        /// <summary>
        /// 交给线程池处理的数据报及其来源。
        /// </summary>
        private class DgramPacket
        {
            public readonly byte[] Content;
            public readonly IPEndPoint RemoteEP;

            /// <summary>
            /// Bundles the bytes with their sender so both travel through the single state object
            /// that ThreadPool.QueueUserWorkItem passes to the callback.
            /// </summary>
            public DgramPacket(IPEndPoint remoteEP, byte[] content)
            {
                this.RemoteEP = remoteEP;
                this.Content = content;
            }
        }

        /// <summary>
        /// Non-null while a listener is recorded; ListenThreadAction resets it to null when its
        /// loop ends, which lets StartListenThread create a new thread later.
        /// </summary>
        protected volatile Thread mListenThread;                                    // 后台监听线程实例
        public volatile IList<string> TrustedIPAddresses;                           // 该属性为空时，数据报可来自非可信IP
        /// <summary>
        /// Compared with InnerCurrentThreads before queuing; 0 or below disables the cap. Example:
        /// with 4 and four callbacks unfinished, a fifth datagram is received and dropped.
        /// </summary>
        public volatile int nMaxThreads;                                            // 同时处理数据报的最大线程数，达到时丢弃收到的数据报
        /// <summary>
        /// Counts queued but unfinished callbacks, including work still waiting in the pool queue,
        /// not pool threads as such. Changed only through Interlocked.
        /// </summary>
        private volatile int InnerCurrentThreads = 0;                               // 线程池中应答有效数据报连接线程池的实时线程数
        #endregion
        #region constructors
        public UdpClientPlus()
            : base()
        {
        }
        public UdpClientPlus(AddressFamily family)
            : base(family)
        {
        }
        public UdpClientPlus(int port)
            : base(port)
        {
        }
        public UdpClientPlus(IPEndPoint localEP)
            : base(localEP)
        {
        }
        public UdpClientPlus(int port, AddressFamily family)
            : base(port, family)
        {
        }
        /// <summary>
        /// Uses the base parameterless constructor and then the Connect overload below, which sends
        /// a literal IP address to the IPAddress overload.
        /// </summary>
        public UdpClientPlus(string address, int port)
        {
            Connect(address, port);
        }
        #endregion
        #region 密匙：设置后收发的数据报都将被加解密
        /// <summary>
        /// 未设置加密器时，默认使用CryptoXor64
        /// </summary>
        public string SecretKey
        {
            // Returns null when no protector exists; both null and an empty key turn encryption
            // off.
            get
            {
                if (Protector == null)
                    return null;
                return Protector.SecretKey;
            }
            set
            {
                // Creates a CryptoXor64 on first assignment, even for a null or empty key, so a
                // protector exists from then on but traffic stays plain until the key is
                // non-empty.
                if (Protector == null)
                    Protector = new CryptoXor64(null);
                Protector.SecretKey = value;
            }
        }
        #endregion
        #region base.Connect
        public void Connect(string address, int port)
        {
            IPAddress nIP;
            if (IPAddress.TryParse(address, out nIP))
                base.Connect(nIP, port);
            else
                base.Connect(address, port);
        }
        #endregion
        #region private methods
        /// <summary>
        /// Disposes the socket first, which makes a blocked receive in the listener throw and end
        /// its loop; then closes and drops the protector, so SecretKey reads null afterwards.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            base.Dispose(disposing);
            if (Protector != null)
            {
                Protector.Close();
                Protector = null;
            }
        }
        #endregion
        #region BeginListen相关辅助属性
        /// <summary>
        /// 当前的后台监听线程是否已经启动
        /// </summary>
        public bool ListenThreadActive { get { return mListenThread == null ? false : true; } }
        /// <summary>
        /// 回调处理中的线程数量
        /// </summary>
        public int nCurrentThreads { get { return InnerCurrentThreads; } }
        #endregion
        #region 监听线程本体
        /// <summary>
        /// 监听线程的工作
        /// </summary>
        private void ListenThreadAction()
        {
            // The only exit is a break on disposal or on a socket error other than a connection
            // reset; any other exception is swallowed and the loop keeps receiving.
            while (true)
            {
                try
                {
                    // An any-address, port-0 placeholder that the base Receive replaces with the
                    // actual sender.
                    var nEndPoint = new IPEndPoint(IPAddress.Any, 0);

                    // 阻塞接收；外部线程调用了UdpClient.Close方法后这里会抛出异常而结束监听
                    var nBuffer = base.Receive(ref nEndPoint);

                    // 工作线程饱和了，则丢弃该数据报，继续监听
                    if (nMaxThreads > 0 && InnerCurrentThreads >= nMaxThreads) continue;
                    // The whole datagram is already read before these filters, so dropped
                    // datagrams still cost a receive. Datagrams that pass are queued, and the
                    // counter rises only when queuing succeeds, matching the single decrement in
                    // each callback's finally.
                    if (TrustedIPAddresses != null)
                    {
                        var ip = nEndPoint.Address.ToString();
                        if (!TrustedIPAddresses.Contains(ip)) continue;
                    }
                    // 将接收到的有效数据报交给工作线程池，并发的处理多个数据报
                    if (ThreadPool.QueueUserWorkItem(new WaitCallback(this.ThreadPoolCallback), new DgramPacket(nEndPoint, nBuffer)))
                        Interlocked.Increment(ref InnerCurrentThreads);
                }
                catch (ObjectDisposedException)
                {
                    // Reached after Close or Dispose from another thread.
                    break;
                }
                catch (SocketException e)
                {
                    // On Windows a connection reset commonly follows an ICMP port-unreachable
                    // reply to an earlier send, so it does not stop listening; any other socket
                    // error does.
                    if (e.SocketErrorCode == SocketError.ConnectionReset) continue;
                    break;
                }
                catch (System.Exception)
                {
                }
            }
            // 若线程异常退出（或者是被外部强制停止），将实例值清空，以便可重新新建的机会
            mListenThread = null;
        }

        /// <summary>
        /// 为了简化调用，回调只深入一层调用，如果需要进一步分支处理，可在OnDgramPacketReceived
        /// 之外的other thread去处理后续的东西。理由是所有回调中被阻塞的话，就不能充分利用已有的
        /// 线程池效率了。
        /// </summary>
        /// <param name="state"></param>
        private void ThreadPoolCallback(object state)
        {
            // Runs on a pool thread once per datagram, and its exceptions are swallowed. The
            // finally must run even when the cast, decryption, decoding or handler throws, or the
            // counter would stay raised and, with a cap set, end up dropping every datagram.
            try
            {
                // 类型转换完成
                var args = (DgramPacket)state;

                // 收到的报文buffer
                var buffer = args.Content;
                // Uses the same null and empty-key test as the send side, so both peers must agree
                // on whether a key is set.
                if (Protector != null && !string.IsNullOrEmpty(Protector.SecretKey))
                    buffer = Protector.Decrypt(buffer, 0, buffer.Length, 0);

                // 设定的编码：某个code page处理的字符
                if (CodePage <= 0)
                {
                    // When CodePage is 0 or below, the handler's byte[] overload receives the
                    // decrypted bytes unchanged.
                    if (DgramPacketHandler != null)         // 业务层的处理接口
                        DgramPacketHandler.OnDgramPacketReceived(args.RemoteEP, buffer);
                }
                else
                {
                    // Example: with the default UTF-8 code page 65001, the decrypted bytes become
                    // a string and the string overload is called instead.
                    var nContents = Encoding.GetEncoding(CodePage).GetString(buffer);
                    if (DgramPacketHandler != null)
                        DgramPacketHandler.OnDgramPacketReceived(args.RemoteEP, nContents);
                }
            }
            catch (System.Exception)
            {
            }
            finally
            {
                // 线程工作计数-1
                Interlocked.Decrement(ref InnerCurrentThreads);
            }
        }
        #endregion

        #region Receive方法，解密收到的数据报
        /// <summary>
        /// Hides the base Receive rather than overriding it, so decryption applies only to calls
        /// made through a UdpClientPlus reference.
        /// </summary>
        public byte[] Receive(ref IPEndPoint remoteEP)
        {
            if (Protector == null || string.IsNullOrEmpty(Protector.SecretKey))
                return base.Receive(ref remoteEP);
            var temp = base.Receive(ref remoteEP);
            return Protector.Decrypt(temp, 0, temp.Length, 0);
        }
        /// <summary>
        /// In the keyless branch GetEncoding runs before the receive, so a bad code page throws
        /// without consuming a datagram; in the keyed branch the datagram is read first.
        /// </summary>
        public string Receive(ref IPEndPoint remoteEP, int codePage)
        {
            if (Protector == null || string.IsNullOrEmpty(Protector.SecretKey))
                return Encoding.GetEncoding(codePage).GetString(base.Receive(ref remoteEP));
            var temp = base.Receive(ref remoteEP);
            return Encoding.GetEncoding(codePage).GetString(Protector.Decrypt(temp, 0, temp.Length, 0));
        }

        /// <summary>
        /// Completes a receive begun on the base class and decrypts it as Receive does; the key is
        /// checked at completion, not when the receive began.
        /// </summary>
        public byte[] EndReceive(IAsyncResult asyncResult, ref IPEndPoint remoteEP)
        {
            if (Protector == null || string.IsNullOrEmpty(Protector.SecretKey))
                return base.EndReceive(asyncResult, ref remoteEP);
            var temp = base.EndReceive(asyncResult, ref remoteEP);
            return Protector.Decrypt(temp, 0, temp.Length, 0);
        }
        /// <summary>
        /// String form of the above, decoding with codePage after any decryption.
        /// </summary>
        public string EndReceive(IAsyncResult asyncResult, ref IPEndPoint remoteEP, int codePage)
        {
            if (Protector == null || string.IsNullOrEmpty(Protector.SecretKey))
                return Encoding.GetEncoding(codePage).GetString(base.EndReceive(asyncResult, ref remoteEP));
            var temp = base.EndReceive(asyncResult, ref remoteEP);
            return Encoding.GetEncoding(codePage).GetString(Protector.Decrypt(temp, 0, temp.Length, 0));
        }
        #endregion
        #region base.Send methods
        /// <summary>
        /// Encrypts only the first bytes bytes of dgram and sends the encrypted array at its own
        /// length, so the returned count refers to the array actually sent.
        /// </summary>
        public int Send(byte[] dgram, int bytes)
        {
            if (Protector == null || string.IsNullOrEmpty(Protector.SecretKey))
                return base.Send(dgram, bytes);
            else
            {
                var temp = Protector.Encrypt(dgram, 0, bytes, 0);
                return base.Send(temp, temp.Length);
            }
        }
        /// <summary>
        /// Same as above with an explicit destination; the whole-array endpoint overloads route
        /// here.
        /// </summary>
        public int Send(byte[] dgram, int bytes, IPEndPoint endPoint)
        {
            if (Protector == null || string.IsNullOrEmpty(Protector.SecretKey))
                return base.Send(dgram, bytes, endPoint);
            else
            {
                var temp = Protector.Encrypt(dgram, 0, bytes, 0);
                return base.Send(temp, temp.Length, endPoint);
            }
        }
        public int Send(byte[] dgram, int bytes, string address, int port)
        {
            IPAddress nIP;
            if (IPAddress.TryParse(address, out nIP))
            {
                if (Protector == null || string.IsNullOrEmpty(Protector.SecretKey))
                    return base.Send(dgram, bytes, new IPEndPoint(nIP, port));
                else
                {
                    var temp = Protector.Encrypt(dgram, 0, bytes, 0);
                    return base.Send(temp, temp.Length, new IPEndPoint(nIP, port));
                }
            }

            if (Protector == null || string.IsNullOrEmpty(Protector.SecretKey))
                return base.Send(dgram, bytes, address, port);
            else
            {
                var temp = Protector.Encrypt(dgram, 0, bytes, 0);
                return base.Send(temp, temp.Length, address, port);
            }
        }
        /// <summary>
        /// Whole-array overloads delegate to the length-taking versions, so encryption is applied
        /// in one place.
        /// </summary>
        public int Send(byte[] dgram)
        {
            return Send(dgram, dgram.Length);
        }
        public int Send(byte[] dgram, IPEndPoint endPoint)
        {
            return Send(dgram, dgram.Length, endPoint);
        }
        public int Send(byte[] dgram, string address, int port)
        {
            return Send(dgram, dgram.Length, address, port);
        }
        /// <summary>
        /// The string is encoded with codePage and then follows the byte[] path; the receiver must
        /// decode with the same code page.
        /// </summary>
        public int Send(string dgram, int codePage)
        {
            return Send(Encoding.GetEncoding(codePage).GetBytes(dgram));
        }
        public int Send(string dgram, IPEndPoint endPoint, int codePage)
        {
            return Send(Encoding.GetEncoding(codePage).GetBytes(dgram), endPoint);
        }
        public int Send(string dgram, string address, int port, int codePage)
        {
            return Send(Encoding.GetEncoding(codePage).GetBytes(dgram), address, port);
        }

        /// <summary>
        /// Declared new, so encryption happens only when called through UdpClientPlus. The
        /// encrypted copy is what the base sends, and the base EndSend reports its byte count.
        /// </summary>
        [HostProtection(SecurityAction.LinkDemand, ExternalThreading = true)]
        public new IAsyncResult BeginSend(byte[] datagram, int bytes, AsyncCallback requestCallback, object state)
        {
            // 对用户透明是这种加密加持实例的目的，同时对外提供了这种自由控制密匙的能力
            if (Protector == null || string.IsNullOrEmpty(Protector.SecretKey))
                return base.BeginSend(datagram, bytes, requestCallback, state);
            else
            {
                var temp = Protector.Encrypt(datagram, 0, bytes, 0);
                return base.BeginSend(temp, temp.Length, requestCallback, state);
            }
        }
        /// <summary>
        /// Sends the whole array via the overload above.
        /// </summary>
        [HostProtection(SecurityAction.LinkDemand, ExternalThreading = true)]
        public new IAsyncResult BeginSend(byte[] datagram, AsyncCallback requestCallback, object state)
        {
            return BeginSend(datagram, datagram.Length, requestCallback, state);
        }
        /// <summary>
        /// Encodes with codePage before the whole-array overload.
        /// </summary>
        [HostProtection(SecurityAction.LinkDemand, ExternalThreading = true)]
        public new IAsyncResult BeginSend(string datagram, AsyncCallback requestCallback, object state, int codePage)
        {
            return BeginSend(Encoding.GetEncoding(codePage).GetBytes(datagram), requestCallback, state);
        }
        /// <summary>
        /// The same transparent encryption as above, for an explicit endpoint.
        /// </summary>
        [HostProtection(SecurityAction.LinkDemand, ExternalThreading = true)]
        public new IAsyncResult BeginSend(byte[] datagram, int bytes, IPEndPoint endPoint, AsyncCallback requestCallback, object state)
        {
            // 对用户透明是这种加密加持实例的目的，同时对外提供了这种自由控制密匙的能力
            if (Protector == null || string.IsNullOrEmpty(Protector.SecretKey))
                return base.BeginSend(datagram, bytes, endPoint, requestCallback, state);
            else
            {
                var temp = Protector.Encrypt(datagram, 0, bytes, 0);
                return base.BeginSend(temp, temp.Length, endPoint, requestCallback, state);
            }
        }
        /// <summary>
        /// Sends the whole array to endPoint via the overload above.
        /// </summary>
        [HostProtection(SecurityAction.LinkDemand, ExternalThreading = true)]
        public new IAsyncResult BeginSend(byte[] datagram, IPEndPoint endPoint, AsyncCallback requestCallback, object state)
        {
            return BeginSend(datagram, datagram.Length, endPoint, requestCallback, state);
        }
        /// <summary>
        /// Encodes with codePage, then sends to endPoint.
        /// </summary>
        [HostProtection(SecurityAction.LinkDemand, ExternalThreading = true)]
        public new IAsyncResult BeginSend(string datagram, IPEndPoint endPoint, AsyncCallback requestCallback, object state, int codePage)
        {
            return BeginSend(Encoding.GetEncoding(codePage).GetBytes(datagram), endPoint, requestCallback, state);
        }
        /// <summary>
        /// Mirrors the string-address Send: literal addresses become an IPEndPoint, and host names
        /// go to the base overload.
        /// </summary>
        [HostProtection(SecurityAction.LinkDemand, ExternalThreading = true)]
        public new IAsyncResult BeginSend(byte[] datagram, int bytes, string address, int port, AsyncCallback requestCallback, object state)
        {
            IPAddress nIP;
            if (IPAddress.TryParse(address, out nIP))
            {
                if (Protector == null || string.IsNullOrEmpty(Protector.SecretKey))
                    return base.BeginSend(datagram, bytes, new IPEndPoint(nIP, port), requestCallback, state);
                else
                {
                    var temp = Protector.Encrypt(datagram, 0, bytes, 0);
                    return base.BeginSend(temp, temp.Length, new IPEndPoint(nIP, port), requestCallback, state);
                }
            }

            if (Protector == null || string.IsNullOrEmpty(Protector.SecretKey))
                return base.BeginSend(datagram, bytes, address, port, requestCallback, state);
            else
            {
                var temp = Protector.Encrypt(datagram, 0, bytes, 0);
                return base.BeginSend(temp, temp.Length, address, port, requestCallback, state);
            }
        }
        /// <summary>
        /// Sends the whole array via the address overload above.
        /// </summary>
        [HostProtection(SecurityAction.LinkDemand, ExternalThreading = true)]
        public new IAsyncResult BeginSend(byte[] datagram, string address, int port, AsyncCallback requestCallback, object state)
        {
            return BeginSend(datagram, datagram.Length, address, port, requestCallback, state);
        }
        /// <summary>
        /// Encodes with codePage, then sends to address and port.
        /// </summary>
        [HostProtection(SecurityAction.LinkDemand, ExternalThreading = true)]
        public new IAsyncResult BeginSend(string datagram, string address, int port, AsyncCallback requestCallback, object state, int codePage)
        {
            return BeginSend(Encoding.GetEncoding(codePage).GetBytes(datagram), address, port, requestCallback, state);
        }
        #endregion
    }
}
