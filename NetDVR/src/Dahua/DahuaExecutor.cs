/*
 * Drives a networked recorder through a native SDK. A one-time static setup registers disconnect
 * and snapshot callbacks, and each executor instance logs in with its own address and credentials
 * and requests still images. CaptureImage logs in on demand, sends a snapshot request tagged with
 * a rising serial number, then polls until the snapshot callback delivers matching bytes or about
 * five seconds pass. Native callbacks fan out through two static events that every constructed
 * instance joins, and each instance filters them by its own address, login ID and serial. Capture
 * relies on IniSDK having registered the snapshot callback, since without it no image arrives.
 */
namespace NetDVR.Dahua
{
    using System;
    using System.Collections.Generic;
    using System.Runtime.InteropServices;
    using System.Text;
    using System.Threading;

    internal class DahuaExecutor : iDVR
    {
        /// <summary>
        /// Handle returned by the SDK login. Zero or below means not logged in, and a disconnect
        /// for this executor's address resets it to zero.
        /// </summary>
        private int m_nLoginID;

        /// <summary>
        /// Static so the native callbacks, which have no instance, can reach every executor; the
        /// delegate is multicast over all instances' handlers.
        /// </summary>
        private static DahuaExecutor.HandleDisconnect disconnectHandlers;

        private static DahuaExecutor.HandleCaptured capturedHandlers;

        public static event DahuaExecutor.HandleDisconnect DisconnectEvent
        {
            add
            {
                // Lock-free update: if another thread replaced the handler list between the read
                // and the exchange, CompareExchange returns the newer list and the loop rebuilds
                // from it, so no subscription is lost.
                DahuaExecutor.HandleDisconnect handleDisconnect = DahuaExecutor.disconnectHandlers;
                HandleDisconnect obj;
                do
                {
                    obj = handleDisconnect;
                    HandleDisconnect value2 = (HandleDisconnect) Delegate.Combine(obj, value);
                    handleDisconnect = Interlocked.CompareExchange<HandleDisconnect>(ref DahuaExecutor.disconnectHandlers, value2, obj);
                }
                while (handleDisconnect != obj);
            }
            remove
            {
                // Same retry loop as add, removing the handler from whichever list is current at
                // exchange time.
                DahuaExecutor.HandleDisconnect handleDisconnect = DahuaExecutor.disconnectHandlers;
                HandleDisconnect obj;
                do
                {
                    obj = handleDisconnect;
                    HandleDisconnect value2 = (HandleDisconnect)Delegate.Remove(obj, value);
                    handleDisconnect = Interlocked.CompareExchange<HandleDisconnect>(ref DahuaExecutor.disconnectHandlers, value2, obj);
                }
                while (handleDisconnect != obj);
            }
        }

        public static event DahuaExecutor.HandleCaptured CapturedEvent
        {
            add
            {
                DahuaExecutor.HandleCaptured handleCaptured = DahuaExecutor.capturedHandlers;
                HandleCaptured obj;
                do
                {
                    obj = handleCaptured;
                    HandleCaptured value2 = (HandleCaptured)Delegate.Combine(obj, value);
                    handleCaptured = Interlocked.CompareExchange<HandleCaptured>(ref DahuaExecutor.capturedHandlers, value2, obj);
                }
                while (handleCaptured != obj);
            }
            remove
            {
                DahuaExecutor.HandleCaptured handleCaptured = DahuaExecutor.capturedHandlers;
                HandleCaptured obj;
                do
                {
                    obj = handleCaptured;
                    HandleCaptured value2 = (HandleCaptured)Delegate.Remove(obj, value);
                    handleCaptured = Interlocked.CompareExchange<HandleCaptured>(ref DahuaExecutor.capturedHandlers, value2, obj);
                }
                while (handleCaptured != obj);
            }
        }

        /// <summary>
        /// Set by OnCaptured on a callback thread and polled by CaptureImage; together with CapB it
        /// carries one snapshot result.
        /// </summary>
        private bool IsCapOK;

        /// <summary>
        /// Serial of the latest snapshot request; replies carrying any other serial are ignored.
        /// </summary>
        private uint m_nSerial;

        private byte[] CapB;

        private Dictionary<string, int> IPDic = new Dictionary<string, int>();

        private string IP = "192.168.0.201";

        private int Port = 37777;

        private string UserName = "admin";

        private string Password = "admin";

        private int MaxWaitTime = 5000;//milseconds

		/// <summary>
		/// Held in static fields so the delegates handed to native code stay reachable and are not
		/// garbage-collected while the SDK may still call them.
		/// </summary>
		private static DaHuaDfn.fDisConnect m_disConnect = null;
		private static DaHuaDfn.fSnapRev m_SnapRecv = null;

        public DahuaExecutor(Para P)
        {
            this.UserName = P.UserName;
            this.Password = P.Password;
            this.IP = P.IP;
            this.Port = P.Port;
            // Each instance joins the static events, so every disconnect callback reaches every
            // executor, which then compares the address itself.
            DisconnectEvent += new HandleDisconnect(HandleDisConnectEvent);

            CapturedEvent += new HandleCaptured(OnCaptured);
        }

        public static bool IniSDK()
        {
            // Once m_disConnect is set, later calls return true without calling into the SDK
            // again.
            if (m_disConnect == null)
            {
                m_disConnect = new DaHuaDfn.fDisConnect(DahuaExecutor.OnDisConnect);
                m_SnapRecv = new DaHuaDfn.fSnapRev(DahuaExecutor.SnapRev);

                bool ini = DaHuaDfn.NETInit(m_disConnect, IntPtr.Zero);
                if (ini)
                {
                    // The snapshot callback is registered only after initialisation succeeds.
                    DaHuaDfn.NETSetSnapRevCallBack(m_SnapRecv, 0);
                }
                return ini;
            }
            return true;
        }

        public bool Ini()
        {
            return IniSDK();
        }

        public bool CaptureImage(ref byte[] B, ref string Msg)
        {
            // Cleared before the request so a result left from an earlier capture cannot be
            // returned.
            IsCapOK = false;
            this.CapB = null;
            if (this.m_nLoginID <= 0)
            {
                this.Login();
            }
            if (this.m_nLoginID <= 0)
            {
                Msg = "Login failed";
                return false;
            }
            DaHuaDfn.SNAP_PARAMS snapParams = new DaHuaDfn.SNAP_PARAMS();
            snapParams.Channel = 0u;
            snapParams.mode = 0;
            // For example, after two captures the serial is 2; the third request sends 3, and only
            // a reply tagged 3 for this login is accepted.
            this.m_nSerial++;
            snapParams.CmdSerial = this.m_nSerial;
            if (!DaHuaDfn.NETSnapPicture(this.m_nLoginID, snapParams))
            {
                Msg = "Capture failed";
                return false;
            }
            // Polls in 50 ms steps; the loop exits once waited exceeds MaxWaitTime, so with 5000
            // that is after the 101st sleep, about 5.05 s.
            int waited = 0;
            while (!this.IsCapOK)
            {
                Thread.Sleep(50);
                waited += 50;
                if (waited > this.MaxWaitTime)
                {
                    break;
                }
            }
            // Checks CapB rather than IsCapOK, and returns a copy so the caller's array is
            // separate from the field the callback overwrites.
            if (this.CapB != null)
            {
                B = (byte[])this.CapB.Clone();
                return true;
            }
            Msg = "Timeout";
            return false;
        }

        public void Preview(Para P, nint handle)
        {
        }

        public void StopPreview(Para P)
        {
        }

        private static void OnDisConnect(int lLoginID, StringBuilder pchDVRIP, int nDVRPort, IntPtr dwUser)
        {
            try
            {
                string ip = pchDVRIP.ToString();
                // Invokes every subscribed executor; any exception, including the one raised when
                // nobody has subscribed, is caught here.
                DahuaExecutor.disconnectHandlers(ip);
            }
            catch
            {
            }
        }

        private void HandleDisConnectEvent(string ip)
        {
            // Only the executor connected to the dropped address forgets its login, so its next
            // CaptureImage logs in again.
            if (ip == this.IP)
            {
                this.m_nLoginID = 0;
            }
        }

        private static void SnapRev(int lLoginID, IntPtr pBuf, uint RevLen, uint EncodeType, uint CmdSerial, uint dwUser)
        {
			try
			{				
				// Copies RevLen bytes out of the native buffer into a managed array, so
				// subscribers get a managed array rather than a native pointer.
				Byte[] JpgB = new Byte[RevLen];
				Marshal.Copy(pBuf, JpgB, 0, (Int32)RevLen);//copy img

				capturedHandlers(lLoginID, CmdSerial, JpgB);
			}
			catch
			{
			}
        }
        
        public void OnCaptured(int LoginID, uint CmdSerial, byte[] Buffer)
        {
            try
            {
                // Every executor receives every snapshot, so only the one whose login ID and
                // request serial match accepts the bytes.
                if (LoginID == this.m_nLoginID && CmdSerial == this.m_nSerial)
                {
                    this.CapB = Buffer;
                    this.IsCapOK = true;
                }
            }
            catch
            {
            }
        }

        public bool Login()
        {
            DaHuaDfn.NET_DEVICEINFO deviceInfo = default(DaHuaDfn.NET_DEVICEINFO);
            int error = default(int);
            // The error code and device info are filled in but not read; success is judged only by
            // a positive handle.
            this.m_nLoginID = DaHuaDfn.NETLogin(this.IP, (ushort)this.Port, this.UserName, this.Password, ref deviceInfo, ref error);
            return this.m_nLoginID > 0;
        }

        /// <summary>
        /// Signature of the static snapshot event: login handle, request serial and image bytes.
        /// </summary>
        public delegate void HandleCaptured(int LoginID, uint CmdSerial, byte[] Buffer);

        public delegate void HandleDisconnect(string IP);
    }
}
