using System;
using System.Net;
using System.Net.Sockets;
using System.Threading;

namespace Splash
{
	public class TcpClientPlus : TcpClient
	{
		public delegate void ClientTaskRequest(NetworkStreamPlus sender);

		private const int IdleTimeout = 1000;  // Wait for ThreadPool Idle
		protected ManualResetEvent ChannelIdleEvent = new ManualResetEvent(true);

		protected ISecurity Protector;

		public TcpClientPlus() : base()
		{
		}
		public TcpClientPlus(AddressFamily family) : base(family)
		{
		}
		public TcpClientPlus(IPEndPoint localEP) : base(localEP)
		{
		}
		public TcpClientPlus(string address, int port) : base()
		{
			this.Connect(address, port);
		}
		public TcpClientPlus(IPAddress address, int port) : base()
		{
			this.Connect(address, port);
		}

		public string SecretKey
		{
			get { return Protector == null ? null : Protector.SecretKey; }
			set {
				if (Protector == null) Protector = new CryptoXor64(null);
				Protector.SecretKey = value;
			}
		}

		public NetworkStreamPlus GetNetworkStreamPlus()
		{
			return new NetworkStreamPlus(this, this.Protector);
		}

		protected override void Dispose(bool disposing)
		{
			if (this.Protector != null) {
				this.Protector.Close();
				this.Protector = null;
			}
			base.Dispose(disposing);
		}

		/// <summary>
		/// Interprets the value of the address parameter, either as an IP or a host name.
		/// The port parameter specifies the remote port on the host.
		/// </summary>
		public void Connect(string address, int port)
		{
			IPAddress ipAddress;
			if (IPAddress.TryParse(address, out ipAddress)) {
				base.Connect(ipAddress, port);
			} else {
				base.Connect(address, port);
			}
		}  // Connect

		/// <summary>
		/// Interprets the value of the address parameter, either as an IP or a host name.
		/// millisecondsTimeout specifies the timeout value, in milliseconds.
		/// Sets the Boolean value, connected, to true if the connection succeeded,
		/// or false if the connection did not succeed within the time specified by millisecondsTimeout.
		/// The port parameter specifies the remote port on the host.
		/// </summary>
		public void AsyncConnect(string address, int port, int millisecondsTimeout)
		{
			AsyncConnectStateObject asyncStateObj = new AsyncConnectStateObject();

			asyncStateObj.eventDone = new ManualResetEvent(false);
			asyncStateObj.client = this;
			asyncStateObj.exception = null;
			IPAddress ipAddress;
			if (IPAddress.TryParse(address, out ipAddress)) {
				this.BeginConnect(ipAddress, port, AsyncConnectCallback, asyncStateObj);
			} else {
				this.BeginConnect(address, port, AsyncConnectCallback, asyncStateObj);
			}

			if (asyncStateObj.eventDone.WaitOne(millisecondsTimeout, false)) {
				// success
				if (asyncStateObj.exception != null) {
					throw asyncStateObj.exception;
				}
			} else {
				this.Close();
				// time out
				throw new TimeoutException();
			}
		}  //AsyncConnect

		private static void AsyncConnectCallback(IAsyncResult ar)
		{
			AsyncConnectStateObject asyncStateObj = (AsyncConnectStateObject)ar.AsyncState;
			try {
				asyncStateObj.client.EndConnect(ar);
			} catch (Exception ex) {
				asyncStateObj.exception = ex;
			} finally {
				asyncStateObj.eventDone.Set();  // signaled
			}
		}

		#region manual_extension

		private class AsyncConnectStateObject
		{
			public ManualResetEvent eventDone;
			public TcpClient client;
			public Exception exception;
		}

		//
		// 특정 task가 소요되므로 thread-pool 별도 사용
		//
		// - Send / Receive 동작으로 명령 처리를 하는 경우에는 thread pool queue에 바로 넣어주어도 되나
		// - Full In Manual 의 경우 및 명령 처리 도중 추가 subscribe 가 발생하게 되면 대기 상태가 되므로
		//   thread pool 을 하나 더 사용해서 처리한다.
		// - 단, 명령처리 도중 재 명령 요구가 또 있을 경우 이를 처리해주지는 않는다.
		//   예를 들어 Verify 후 Stamp 명령 처리 중 수신한 PinLock 재실행 명령은 무시된다.
		// 
		public bool ThreadTaskAllocation(ClientTaskRequest ThreadTask)
		{
			if (ThreadTask == null) {
				return false;
			}

			if (ChannelIdleEvent.WaitOne(IdleTimeout, false)) {
				ChannelIdleEvent.Reset();
				try {
					if (ThreadPool.QueueUserWorkItem(ThreadTaskAction, ThreadTask)) {
						return true;  // success
					} else {
						ChannelIdleEvent.Set();
						return false;
					}
				} catch {
					ChannelIdleEvent.Set();
					return false;  // fail
				}
			} else {
				return false;  // timeout
			}
		}
		private void ThreadTaskAction(Object state)
		{
			ClientTaskRequest task = (ClientTaskRequest)state;
			try {
				if (task != null) { 
					task(this.GetNetworkStreamPlus()); 
				}
			} catch {
			} finally {
				ChannelIdleEvent.Set();  // signaled
			}
		}
		#endregion
	}  // TcpClientPlus

  
}  // namespace Splash
