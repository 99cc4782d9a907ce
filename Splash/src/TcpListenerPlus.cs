/*
 * Runs a TCP server on its own thread and queues each accepted client to the thread pool. Clients
 * are dropped when the configured limit is reached or their address is not in the trusted list. On
 * the pool thread, OnServerTaskRequest handlers receive a NetworkStreamPlus that carries the
 * listener's Protector, and the client is closed and removed from the tracked list when they
 * return. The tracked list is guarded by a mutex. The accept loop ends on a SocketException and
 * then closes every remaining client.
 */
using System;
using System.Collections.Generic;
using System.Net;
using Socket = System.Net.Sockets.Socket;
using System.Net.Sockets;
using System.Threading;

namespace Splash
{
	public class TcpListenerPlus : TcpListener
	{
		public delegate void ServerTaskRequest(object sender, EventArgs e);
		private ServerTaskRequest mTaskRequest;
		public event ServerTaskRequest OnServerTaskRequest
		{
			// Adds and removes handlers without a lock. The combined delegate is swapped in with
			// CompareExchange and rebuilt if another thread changed mTaskRequest in the meantime.
			add { ServerTaskRequest handler, handler2; do { handler = mTaskRequest; handler2 = (ServerTaskRequest)Delegate.Combine(handler, value); } while ((object)Interlocked.CompareExchange(ref mTaskRequest, handler2, handler) != (object)handler); }
			remove { ServerTaskRequest handler, handler2; do { handler = mTaskRequest; handler2 = (ServerTaskRequest)Delegate.Remove(handler, value); } while ((object)Interlocked.CompareExchange(ref mTaskRequest, handler2, handler) != (object)handler); }
		}

		protected volatile List<TcpClient> mTcpClients = new List<TcpClient>();
		protected ISecurity Protector;
		private System.Threading.Mutex mMutexClients = new System.Threading.Mutex();
		private volatile System.Threading.Thread mListenThread;

		/// <summary>
		/// Null admits every address; otherwise the remote address string must equal an entry
		/// exactly.
		/// </summary>
		public volatile IList<string> TrustedIPAddresses;
		/// <summary>
		/// Zero or negative means no limit. With a value of 4, a fifth concurrent client is closed
		/// as soon as it is accepted.
		/// </summary>
		public volatile int nMaxThreads;
		/// <summary>
		/// Applied to each accepted client's stream, where it bounds how long
		/// NetworkStreamPlus.Read waits.
		/// </summary>
		public volatile int ReadTimeout = Timeout.Infinite;

		public TcpListenerPlus(IPEndPoint localEP)
			: base(localEP)
		{
		}
		public TcpListenerPlus(IPAddress localaddr, int port)
			: base(localaddr, port)
		{
		}

		public string SecretKey
		{
			get { return Protector == null ? null : Protector.SecretKey; }
			set {
				if (Protector == null) Protector = new CryptoXor64(null);
				Protector.SecretKey = value;
			}
		}

		/// <summary>
		/// Hides TcpListener.Stop and also closes and drops the Protector. Stopping makes the
		/// blocked AcceptTcpClient throw a SocketException, which ends the listen loop.
		/// </summary>
		public new void Stop()
		{
			base.Stop();
			if (Protector != null) {
				Protector.Close();
				Protector = null;
			}
		}

		public bool ListenThreadActive
		{
			get { return mListenThread == null ? false : true; }
		}

		public int nCurrentThreads
		{
			get { return mTcpClients.Count; }
		}

		public void StartListenThread(IList<string> trustedIPAddresses, 
			int nThreads, int readTimeout)
		{
			// Settings are stored even while a listen thread runs, so later accepts use them. No
			// second thread is started while mListenThread is set.
			this.TrustedIPAddresses = trustedIPAddresses;
			this.nMaxThreads = nThreads;
			this.ReadTimeout = readTimeout;

			if (mListenThread == null) {
				this.Start();  // a port in use throws here, to the caller, not on the listen thread
				mListenThread = new System.Threading.Thread(new ThreadStart(ListenThreadAction));
				mListenThread.Start();
			}
		}

		private void ListenThreadAction()
		{
			this.Start();  //Call the Start() method to begin listening for incoming clients
			while (true) {
				TcpClient client = null;
				try {
					client = this.AcceptTcpClient();  //Call AcceptTcpClient() to accept a waiting client

					// The count covers clients whose handlers have not yet finished.
					if (nMaxThreads > 0 && mTcpClients.Count >= nMaxThreads) {
						client.Close();
						continue;
					}
					// check Trusted IPs
					if (TrustedIPAddresses != null) {
						// The comparison uses IPAddress.ToString, so list entries must be written
						// in that form.
						string clientIP = ((IPEndPoint)client.Client.RemoteEndPoint).Address.ToString();
						if (!TrustedIPAddresses.Contains(clientIP)) {
							client.Close();
							continue;
						}
					}
					// start thread pool
					client.GetStream().ReadTimeout = this.ReadTimeout;

					this.mMutexClients.WaitOne();
					this.mTcpClients.Add(client);
					this.mMutexClients.ReleaseMutex();

					// The client is added to the list before being queued, so the callback's
					// removal finds it.
					ThreadPool.QueueUserWorkItem(ThreadPoolCallback, new NetworkStreamPlus(client, this.Protector));
				} catch (SocketException) {
					// SocketException - A Socket error occurred accessing the Socket of this TCPListener.
					break;
				} catch (Exception) {
					// other: close current client
					if (client != null) {  // TcpClient
						client.Close();
					}
				}
			}  //while
			
			// Clients whose handlers are still running are closed here and the list is emptied.
			// ListenThreadActive turns false afterwards.
			this.mMutexClients.WaitOne();
			foreach (TcpClient client in this.mTcpClients) {
				client.Close();
			}
			this.mTcpClients.Clear();
			this.mMutexClients.ReleaseMutex();

			this.mListenThread = null;
		}  //Listen

		//::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::
		//:: working thread pool ::
		//::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::
		private void ThreadPoolCallback(Object state)
		{
			// Handler exceptions are swallowed, and the finally block always closes the client and
			// frees its slot.
			NetworkStreamPlus arg = (NetworkStreamPlus)state;
			try {
				if (mTaskRequest != null) {
					mTaskRequest(arg, EventArgs.Empty);
				}
			} catch {  // ignore exception
			} finally {  // remove
				arg.Client.Close();
				this.mMutexClients.WaitOne();
				this.mTcpClients.Remove(arg.Client);
				this.mMutexClients.ReleaseMutex();
			}
		}

	}  // class TcpListenerPlus
}  // namespace Splash
