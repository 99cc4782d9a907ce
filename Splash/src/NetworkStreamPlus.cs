/*
 * Sends and receives messages over a connected TcpClient, where a received message ends at the
 * first ')' byte. Reads and writes use BeginRead/BeginWrite and then wait on a ManualResetEvent
 * that the static callback always signals. The stream's ReadTimeout and WriteTimeout therefore
 * bound the wait, and callback exceptions are rethrown on the calling thread. When an ISecurity
 * with a non-empty key is supplied, outgoing bytes are encrypted, and incoming bytes are decrypted
 * before the end mark is searched. The Query overloads write a command, then read the answer.
 */
using System;
using System.IO;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace Splash
{
	public class NetworkStreamPlus
	{
		/// <summary>
		/// The end mark is searched for after decryption, so it must appear in the plain bytes.
		/// </summary>
		private const byte StreamEndByteMark = 0x29;  // 0x29 = ')'

		public readonly TcpClient Client;

		/// <summary>
		/// May be null; a null protector or an empty key passes bytes through unchanged in both
		/// directions.
		/// </summary>
		protected readonly ISecurity Protector;

		public NetworkStreamPlus(
			TcpClient tcpClient, ISecurity protector)
		{
			this.Client = tcpClient;
			this.Protector = protector;
		}

		public void Read(out byte[] data)
		{
			NetworkStream stream = this.Client.GetStream();
			AsyncReadStateObject asyncStateObj = new AsyncReadStateObject();

			asyncStateObj.eventDone = new ManualResetEvent(false);
			asyncStateObj.stream = stream;
			asyncStateObj.exception = null;
			asyncStateObj.numberOfBytesRead = -1;

			// Each BeginRead asks for up to ReceiveBufferSize bytes, so one message may arrive in
			// several chunks, which are appended to outStream.
			byte[] readBuff = new byte[this.Client.ReceiveBufferSize];

			// read asynchronous
			using (MemoryStream outStream = new MemoryStream(this.Client.ReceiveBufferSize)) 
			{
				int nDecryptedBytes = 0;
				int readBytes;

				while (true) {
					asyncStateObj.eventDone.Reset();
					stream.BeginRead(readBuff, 0, readBuff.Length, AsyncReadCallback, asyncStateObj);

					// A ReadTimeout of Timeout.Infinite (-1) makes this wait unbounded.
					if (asyncStateObj.eventDone.WaitOne(stream.ReadTimeout, false)) {
						// success
						if (asyncStateObj.exception != null) { 
							throw asyncStateObj.exception; 
						}
						readBytes = asyncStateObj.numberOfBytesRead;
						// Zero bytes read means the peer closed the connection, which is reported
						// as a SocketException.
						if (readBytes == 0) {  // closed
							throw new SocketException();
						} else if (readBytes > 0) {  // requeset read again
							byte[] tempBuff;
							int tempLength;
							if (this.Protector == null || string.IsNullOrEmpty(this.Protector.SecretKey)) {
								tempBuff = readBuff;  // pass-through
								tempLength = readBytes;
							} else {
								// nDecryptedBytes keeps the key position running across the chunks
								// of one message, and it restarts at zero on each Read call.
								tempBuff = this.Protector.Decrypt(readBuff, 0, readBytes, nDecryptedBytes);
								nDecryptedBytes += readBytes;
								tempLength = tempBuff.Length;
							}
							int nPos = Array.IndexOf<byte>(tempBuff, StreamEndByteMark, 0, tempLength);
							if (nPos != -1) {
								// Bytes that follow the end mark in the same chunk are not kept.
								outStream.Write(tempBuff, 0, nPos + 1);  // ')' -> nPos + 1
								break;
							} else {
								outStream.Write(tempBuff, 0, tempLength);
							}
						}
					} else {
						// time out
						throw new TimeoutException();
					}
				}  // while
				if (outStream.Length > 0) {
					data = outStream.ToArray();
				} else {
					data = null;
				}
			}  // using (MemoryStream outStream = new MemoryStream(readBuff.Length))
		}  // Read

		public void Read(out string answer, int codePage)
		{
			byte[] data;
			this.Read(out data);
			answer = (data == null) ? null : Encoding.GetEncoding(codePage).GetString(data);
		}

		/// <summary>
		/// Runs on a thread-pool thread. It stores the count or the exception before Set, so the
		/// waiting Read sees the result.
		/// </summary>
		private static void AsyncReadCallback(IAsyncResult ar)
		{
			AsyncReadStateObject asyncStateObj = (AsyncReadStateObject)ar.AsyncState;
			try {
				asyncStateObj.numberOfBytesRead = asyncStateObj.stream.EndRead(ar);
			} catch (Exception ex) {
				asyncStateObj.exception = ex;
			} finally {
				asyncStateObj.eventDone.Set();  // signaled
			}
		}

		public void Write(byte[] buffer, int offset, int size)
		{
			NetworkStream stream = this.Client.GetStream();
			AsyncWriteStateObject asyncStateObj = new AsyncWriteStateObject();

			asyncStateObj.eventDone = new ManualResetEvent(false);
			asyncStateObj.stream = stream;
			asyncStateObj.exception = null;

			// write asynchronous
			if (this.Protector == null || string.IsNullOrEmpty(this.Protector.SecretKey)) {
				stream.BeginWrite(buffer, offset, size, AsyncWriteCallback, asyncStateObj);
			} else {
				// Encryption starts at key position zero on every Write call, unlike Read, which
				// keeps a running count across chunks.
				byte[] enctrptedData = this.Protector.Encrypt(buffer, offset, size, 0);
				stream.BeginWrite(enctrptedData, 0, enctrptedData.Length, AsyncWriteCallback, asyncStateObj);
			}

			if (asyncStateObj.eventDone.WaitOne(stream.WriteTimeout, false)) {
				// success
				if (asyncStateObj.exception != null) {
					throw asyncStateObj.exception;
				}
			} else {
				// time out
				throw new TimeoutException();
			}
		}  // Write

		public void Write(byte[] data)
		{
			this.Write(data, 0, data.Length);
		}

		public void Write(string command, int codePage)
		{
			this.Write(Encoding.GetEncoding(codePage).GetBytes(command));
		}

		private static void AsyncWriteCallback(IAsyncResult ar)
		{
			AsyncWriteStateObject asyncStateObj = (AsyncWriteStateObject)ar.AsyncState;
			try {
				asyncStateObj.stream.EndWrite(ar);
			} catch (Exception ex) {
				asyncStateObj.exception = ex;
			} finally {
				asyncStateObj.eventDone.Set();  // signaled
			}
		}

		/// <summary>
		/// Shared between the waiting caller and the callback. numberOfBytesRead is meaningful only
		/// after eventDone is set and exception is null.
		/// </summary>
		private class AsyncReadStateObject
		{
			public ManualResetEvent eventDone;
			public NetworkStream stream;
			public Exception exception;
			public int numberOfBytesRead;
		}

		private class AsyncWriteStateObject
		{
			public ManualResetEvent eventDone;
			public NetworkStream stream;
			public Exception exception;
		}

		#region Manual-Extension
		/// <summary>
		/// A null command skips the write and only reads the next message. The string overloads
		/// skip the write for null or empty text.
		/// </summary>
		public void Query(byte[] command, int offset, int size, out byte[] answer)
		{
			if (command != null) {
				this.Write(command, offset, size);
			}
			this.Read(out answer);
		}

		public void Query(byte[] command, int offset, int size, out string answer, int codePage)
		{
			if (command != null) {
				this.Write(command, offset, size);
			}
			this.Read(out answer, codePage);
		}

		public void Query(byte[] command, out byte[] answer)
		{
			if (command != null) {
				this.Write(command);
			}
			this.Read(out answer);
		}

		public void Query(byte[] command, out string answer, int codePage)
		{
			if (command != null) {
				this.Write(command);
			}
			this.Read(out answer, codePage);
		}

		public void Query(string command, out byte[] answer, int codePage)
		{
			if (!string.IsNullOrEmpty(command)) {
				this.Write(command, codePage);
			}
			this.Read(out answer);
		}

		public void Query(string command, out string answer, int codePage)
		{
			if (!string.IsNullOrEmpty(command)) {
				this.Write(command, codePage);
			}
			this.Read(out answer, codePage);
		}
		#endregion
	}  // class NetworkStreamPlus

}  //namespace Splash
