/*
 * Wraps the CHCNetSDK video recorder library and its PlayCtrl playback library behind iDVR. Ini
 * initialises the SDK. Login saves the credentials and gets a user ID. Preview starts a live
 * stream on channel 1, and CaptureJPEGPicture grabs a still image. Each handle field starts at -1,
 * and the methods compare it with -1 to decide whether a session, stream or play port exists,
 * resetting it when released. In callback preview, RealDataCallBack opens a PlayCtrl port on the
 * stream header, plays into the saved window, then feeds later packets to that port.
 */
using System;

using System.Windows.Forms;
namespace NetDVR
{
    /// <summary>
    /// Connection settings with defaults such as port 8000 and camera index 1. The Para-taking
    /// wrappers in HCDVR pass only the window handle on, so these values do not reach the SDK
    /// there.
    /// </summary>
    public  class Para
    {
        public NetDVR.Dfn.TypeOfDevice DeviceType;
        public string IP = string.Empty;
        public ushort Port = 8000;
        public string UserName = "admin";
        public string Password = "12345";
        public ushort CameraIndex = 1;
       
    }
    /// <summary>
    /// Holds one login session and at most one live stream and play port at a time. The underscored
    /// fields keep the last Login arguments so CaptureJPEGPicture can log in again when no session
    /// exists.
    /// </summary>
    class HCDVR : iDVR
    {
         private delegate void MyDebugInfo(string str);
         /// <summary>
         /// -1 means not logged in; set by Login or CaptureJPEGPicture and logged out by Dispose.
         /// </summary>
         private Int32 m_lUserID = -1;
         /// <summary>
         /// -1 means no live stream; while it is non-negative, Preview returns without doing
         /// anything.
         /// </summary>
         private Int32 m_lRealHandle = -1;
         /// <summary>
         /// PlayCtrl port opened when the stream header arrives; while it is -1, video and audio
         /// packets are dropped.
         /// </summary>
         private Int32 m_lPort = -1;
         private Int32 m_lFortifyHandle = -1;
         /// <summary>
         /// Kept in a field so the delegate handed to native code stays referenced while the stream
         /// runs; a local could be collected.
         /// </summary>
         CHCNetSDK.REALDATACALLBACK m_fRealData = null;
         PlayCtrl.DISPLAYCBFUN m_fDisplayFun = null;
         CHCNetSDK.MSGCallBack m_falarmData = null;
         CHCNetSDK.NET_DVR_DEVICEINFO_V30 m_struDeviceInfo;
         /// <summary>
         /// Lets Dispose call NET_DVR_Cleanup only after a successful Ini.
         /// </summary>
         private bool m_bInitSDK = false;
         /// <summary>
         /// Window that PlayM4_Play draws into in callback mode.
         /// </summary>
         private IntPtr m_ptrRealHandle;
         /// <summary>
         /// RemoteDisplayCBFun saves one frame only while this is true, then clears it.
         /// </summary>
         private bool m_bJpegCapture = false;
         /// <summary>
         /// 0 decodes through RealDataCallBack and PlayCtrl; 1 lets the SDK draw into the window
         /// itself.
         /// </summary>
         private int m_iPreviewType = 0;
         private bool m_bGuard = false;
         private bool m_bOpenSound = false;
         private string _IP = string.Empty;
         private ushort _Port = 8000;
         private string _UserName = "admin";
         private string _Password = "12345";

         /// <summary>
         /// Must succeed before Login.
         /// </summary>
         public bool Ini()
         {
             m_bInitSDK = CHCNetSDK.NET_DVR_Init();
             return (m_bInitSDK);
         }

         /// <summary>
         /// Order matters: stop the stream and free the play port, then log out, then clean up the
         /// SDK.
         /// </summary>
         public void Dispose()
         {
             StopPreview();
             if (m_lUserID >= 0)
             {
                 CHCNetSDK.NET_DVR_Logout_V30(m_lUserID);
             }
            if (m_bInitSDK )
                 CHCNetSDK.NET_DVR_Cleanup();
         }

         /// <summary>
         /// Credentials are saved before the attempt, even if it fails, so CaptureJPEGPicture can
         /// retry with them.
         /// </summary>
         public bool Login(string Ip, ushort Port, string UserName, string Password)
         {
             _IP = Ip;
             _Port = Port;
             _UserName = UserName;
             _Password = Password;



             // The SDK returns -1 on failure; on success it also fills m_struDeviceInfo.
             m_lUserID = CHCNetSDK.NET_DVR_Login_V30(Ip, Port, UserName, Password, ref m_struDeviceInfo);

             if (m_lUserID == -1)
             {
                 return false;
             }

             return true;
         }


         public void Preview(IntPtr Handler)
         {
             // A stream is already running, so the window is not changed and nothing restarts.
             if (m_lRealHandle >= 0)
             {
                 return;
             }
            

            CHCNetSDK.NET_DVR_CLIENTINFO lpClientInfo = new CHCNetSDK.NET_DVR_CLIENTINFO();
             // Always channel 1, whatever CameraIndex says.
             lpClientInfo.lChannel = 1;
             lpClientInfo.lLinkMode = 0x0;
             lpClientInfo.sMultiCastIP = "";

             // In mode 0 the SDK gets no window; raw packets go to RealDataCallBack, which decodes
             // them into Handler.
             if (m_iPreviewType == 0)
             {
                 lpClientInfo.hPlayWnd =  IntPtr.Zero;
                 this.m_ptrRealHandle = Handler;
                 // Stored in a field so the delegate outlives this call while native code keeps
                 // calling it.
                 m_fRealData = new CHCNetSDK.REALDATACALLBACK(RealDataCallBack);

                 m_lRealHandle = CHCNetSDK.NET_DVR_RealPlay_V30(m_lUserID, ref lpClientInfo, m_fRealData, new IntPtr(), 1u);
             }
             else if (1 == m_iPreviewType)
             {
                 lpClientInfo.hPlayWnd = Handler;//预览窗口
                 m_lRealHandle = CHCNetSDK.NET_DVR_RealPlay_V30(m_lUserID, ref lpClientInfo, null, new IntPtr(), 1u);
             }

             // A failure leaves m_lRealHandle at -1, so a later Preview call tries again.
             if (m_lRealHandle == -1)
             {
                 uint iErr = CHCNetSDK.NET_DVR_GetLastError();
                 DebugInfo("NET_DVR_RealPlay fail %d!");
             }
         }

         /// <summary>
         /// The SDK calls this for each packet. The header packet sets up a PlayCtrl port, and
         /// later video and audio packets are pushed into that port.
         /// </summary>
         public void RealDataCallBack(Int32 lRealHandle, UInt32 dwDataType, ref byte pBuffer, UInt32 dwBufSize, IntPtr pUser)
         {
             MyDebugInfo bb = new MyDebugInfo(DebugInfo);
             switch (dwDataType)
             {

                 case CHCNetSDK.NET_DVR_SYSHEAD:

                     if (!PlayCtrl.PlayM4_GetPort(ref m_lPort)) //获取播放库未使用的通道号
                     {
                         
                         MessageBox.Show("Get Port Fail");
                     }
                     if (dwBufSize > 0)
                     {
                         if (!PlayCtrl.PlayM4_SetStreamOpenMode(m_lPort, PlayCtrl.STREAME_REALTIME))
                         {
                            this.BeginInvoke(bb, "PlayM4_SetStreamOpenMode fail");
                         }
                         // Opens the stream from the header bytes with a 1024*1024 =
                         // 1,048,576-byte source buffer. On failure m_lPort goes back to -1, so
                         // later packets are skipped.
                         if (!PlayCtrl.PlayM4_OpenStream(m_lPort, ref pBuffer, dwBufSize, 1024 * 1024))
                         {
                             m_lPort = -1;
                             this.BeginInvoke(bb, "PlayM4_OpenStream fail");
                             return;
                         }
                        
                         // Field keeps the display delegate alive while PlayCtrl holds it.
                         m_fDisplayFun = new PlayCtrl.DISPLAYCBFUN(RemoteDisplayCBFun);
                         if (!PlayCtrl.PlayM4_SetDisplayCallBack(m_lPort, m_fDisplayFun))
                         {
                             this.BeginInvoke(bb, "PlayM4_SetDisplayCallBack fail");
                         }
                         this.BeginInvoke(bb, "About to call PlayM4_Play");
                         // Decoded frames are drawn into the window that Preview saved.
                         if (!PlayCtrl.PlayM4_Play(m_lPort, this.m_ptrRealHandle))
                         {
                             m_lPort = -1;
                             this.BeginInvoke(bb, "PlayM4_Play fail");
                             return;
                         }
                         if (!PlayCtrl.PlayM4_SetDisplayBuf(m_lPort, 15))
                         {
                             this.BeginInvoke(bb, "PlayM4_SetDisplayBuf fail" );
                         }

                         if (!PlayCtrl.PlayM4_SetOverlayMode(m_lPort, 0, 0/* COLORREF(0)*/))
                         {
                             this.BeginInvoke(bb, " PlayM4_SetOverlayMode fail" );
                             return;
                         }
                     }
                     break;


                 case CHCNetSDK.NET_DVR_STREAMDATA:

                     // Skips packets that arrive before a port is open or after setup failed.
                     if (dwBufSize > 0 && m_lPort != -1)
                     {
                       
                         if (!PlayCtrl.PlayM4_InputData(m_lPort, ref pBuffer, dwBufSize))
                         {
                             this.BeginInvoke(bb, " PlayM4_InputData fail" );
                             return;
                         }
                     }
                     break;
                 case CHCNetSDK.NET_DVR_AUDIOSTREAMDATA:
                     if (dwBufSize > 0 && m_lPort != -1)
                     {
                         if (!PlayCtrl.PlayM4_InputVideoData(m_lPort, ref pBuffer, dwBufSize))
                         {
                             this.BeginInvoke(bb, "PlayM4_InputVideoData Fail" );
                         }

                     }
                     break;
                 default:
                     break;
             }

         }

        private void DebugInfo(string str)
        {
            if (str.Length > 0)
            {
                str += "\n";
            }
        } 

         /// <summary>
         /// PlayCtrl calls this for each decoded frame. Unless m_bJpegCapture is set it returns at
         /// once; otherwise it writes that frame as a JPEG to a fixed path and clears the flag, so
         /// one request saves one frame.
         /// </summary>
         public void RemoteDisplayCBFun(int nPort, IntPtr pBuf, int nSize, int nWidth, int nHeight, int nStamp, int nType, int nReserved)
         {
             MyDebugInfo bb = new MyDebugInfo(DebugInfo);
             if (!this.m_bJpegCapture)
             {
                 return;
             }
             if (!PlayCtrl.PlayM4_ConvertToJpegFile(pBuf, nSize, nWidth, nHeight, nType, "C:/Capture.jpg"))
             {
                 PlayCtrl.PlayM4_GetLastError(this.m_lPort);
                 this.BeginInvoke(bb, "Jpeg Capture fail");

             }
             else
             {
                 this.BeginInvoke(bb, "Jpeg Capture Succ" );

             }
             this.m_bJpegCapture = false;

         }
         private void BeginInvoke(object s, object e)
         {
         }

         /// <summary>
         /// Each resource is released only if its handle is non-negative, then reset to -1, so a
         /// repeated call does nothing.
         /// </summary>
         public void StopPreview()
         {
             if (m_lRealHandle >= 0)
             {

                 CHCNetSDK.NET_DVR_StopRealPlay(m_lRealHandle);
             }
             this.m_lRealHandle = -1;
             if (m_lPort >= 0)
             {
                 // Stop, close stream, then free the port, in that order.
                 PlayCtrl.PlayM4_Stop(m_lPort);
                 PlayCtrl.PlayM4_CloseStream(m_lPort);
                 PlayCtrl.PlayM4_FreePort(m_lPort);
                 m_lPort = -1;
             }
         }

        /// <summary>
        /// Grabs a still from channel 1, logging in again with the saved credentials if no session
        /// exists. On success B holds exactly the returned JPEG bytes; on failure Message gives the
        /// reason.
        /// </summary>
        public bool CaptureJPEGPicture(ref byte[] B, ref string Message)
         {
            
            try
            {
                if (this.m_lUserID == -1)
                {
                     this.m_lUserID = CHCNetSDK.NET_DVR_Login_V30(this._IP, this._Port, this._UserName, this._Password, ref this.m_struDeviceInfo);     

                     if (this.m_lUserID == -1)
                       {
                           Message = "Login failed";
                           return false;
                       }
                }

                CHCNetSDK.NET_DVR_JPEGPARA lpJpegPara = new CHCNetSDK.NET_DVR_JPEGPARA();
                lpJpegPara.wPicSize = 0; 
                lpJpegPara.wPicQuality = 0; 

                // A 1024*1024*2 = 2,097,152-byte buffer is pinned so native code can write into it
                // without the garbage collector moving it.
                uint ds = 1024 * 1024*2;
                B = new byte[ds];
                System.Runtime.InteropServices.GCHandle hBuf = System.Runtime.InteropServices.GCHandle.Alloc(B, System.Runtime.InteropServices.GCHandleType.Pinned);
                bool res;
                try
                {
                    IntPtr instruct = hBuf.AddrOfPinnedObject();
                    int outlen = 0;
                    // The SDK is given 768*1024 = 786,432 as the buffer size and writes the JPEG
                    // length into outlen.
                    res = CHCNetSDK.NET_DVR_CaptureJPEGPicture_NEW(m_lUserID, 1, ref lpJpegPara, instruct, 768 * 1024, ref outlen);
                    // B is replaced by an array of exactly outlen bytes, copied from the
                    // still-pinned original buffer.
                    B = new byte[outlen];
                    System.Runtime.InteropServices.Marshal.Copy(instruct, B, 0, outlen);
                }
                finally
                {
                    // Unpins the buffer even if the native call or the copy throws.
                    hBuf.Free();
                }
                if (!res)
                {
                    // The numeric SDK error code is returned as text.
                    uint iLastErr = CHCNetSDK.NET_DVR_GetLastError();
                    Message = "error code:" + iLastErr.ToString();

                    return false;
                }
                    
                return true;
            }
            catch (Exception ex)
            {
                // Any exception, from login, pinning or copying, becomes its message plus false.
                Message = ex.Message;
                return false;
            }
            
        }

        /// <summary>
        /// iDVR entry point; gives the same result as CaptureJPEGPicture.
        /// </summary>
        public bool CaptureImage(ref byte[] B, ref string Message)
        {
            return CaptureJPEGPicture(ref B, ref Message);
        }

        /// <summary>
        /// P is accepted for the interface but only the handle is passed on.
        /// </summary>
        public void Preview(Para P,IntPtr handle)
        {
            Preview(handle);
        }

        public void StopPreview(Para P)
        {
            StopPreview();
        }

    }
}
