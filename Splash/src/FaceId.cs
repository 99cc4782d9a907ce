/*
 * Wraps the TCP client for a text command protocol and reports outcomes as FaceId_ErrorCode values
 * instead of exceptions. Execute writes a command and reads one answer, and reads a second answer
 * when the first begins with "Wait". It then judges a "Return" answer by its result="..." value.
 * FaceId_Item extracts key="value" pairs from answer text with regular expressions.
 */
using System;
using System.Net;
using System.Net.Sockets;
using System.Collections.Generic;
using System.Text.RegularExpressions;

namespace Splash
{
	public class FaceId : TcpClientPlus
	{
		public FaceId() : base()
		{
		}
		public FaceId(AddressFamily family) : base(family)
		{
		}
		public FaceId(IPEndPoint localEP)
			: base(localEP)
		{
		}
		public FaceId(string address, int port)
			: base(address, port)
		{
		}
		public FaceId(IPAddress address, int port)
			: base(address, port)
		{
		}

		public new FaceId_ErrorCode Connect(string address, int port)
		{
			FaceId_ErrorCode rc;
			try {
				base.Connect(address, port);
				rc = FaceId_ErrorCode.Success;
			}
			catch(Exception ex) {
				// Any failure, including a timeout, is mapped to an error code by the exception's
				// type name.
				rc = ToErrorCode(ex);
			}
			return rc;
		}

		public new FaceId_ErrorCode AsyncConnect(string address, int port, int millisecondsTimeout)
		{
			FaceId_ErrorCode rc;
			try {
				base.AsyncConnect(address, port, millisecondsTimeout);
				rc = FaceId_ErrorCode.Success;
			} catch (Exception ex) {
				rc = ToErrorCode(ex);
			}
			return rc;
		}  // AsyncConnect

		/// <summary>
		/// The same code page encodes the command and decodes every answer. An empty command sends
		/// nothing and only reads, because Query skips the write for it.
		/// </summary>
		public FaceId_ErrorCode Execute(
			string command, out string answer, int codepage)
		{
			answer = null;
			try {
				NetworkStreamPlus networkStreamPlus = this.GetNetworkStreamPlus();

				networkStreamPlus.Query(command, out answer, codepage);
				// A "Wait" answer is replaced by the next framed answer, which is then checked for
				// "Return".
				if (answer.StartsWith("Wait")) {
					networkStreamPlus.Read(out answer, codepage);
				}
				if (answer.StartsWith("Return")) {
					string resultValue = FaceId_Item.GetKeyValue(answer, "result");
					if (resultValue.Equals("success")) {
						return FaceId_ErrorCode.Success;
					} else if (resultValue.Equals("busy")) {
						return FaceId_ErrorCode.Busy;
					} else {
						return FaceId_ErrorCode.Failed;
					}
				} else {
					// Any final answer not starting with "Return" is reported as
					// NotSupportedException.
					return FaceId_ErrorCode.NotSupportedException;
				}
			} catch (Exception ex) {
				return ToErrorCode(ex);
			}
		}  //Execute

		/// <summary>
		/// Returns the enum member whose name equals the exception's type name, when such a member
		/// exists. If Enum.Parse fails, it falls back to FaceId_ErrorCode.Exception.
		/// </summary>
		private static FaceId_ErrorCode ToErrorCode(Exception ex)
		{
			try {
				return (FaceId_ErrorCode)Enum.Parse(typeof(FaceId_ErrorCode),
						ex.GetType().Name);
			} catch {
				return FaceId_ErrorCode.Exception;
			}
		}

	} //FaceId

	public class FaceId_Item
	{
		public readonly string Name;
		public readonly string Value;

		public FaceId_Item(string keyName, string keyValue)
		{
			this.Name = keyName;
			this.Value = keyValue;
		}

		public static string GetKeyValue(string Answer, string KeyName)
		{
			if (string.IsNullOrEmpty(Answer)) {
				return null;
			}
			// The key name goes into the pattern unescaped. \b requires a word boundary before it,
			// so "result" does not match inside "myresult". Spaces are allowed around '=', and an
			// empty quoted value does not match, so the method returns null.
			string pattern = "\\b" + KeyName + "\\s*=\\s*\"([^\"]+)\"";
			Match match = Regex.Match(Answer, pattern);
			return match.Success ? match.Groups[1].Value : null;
		}

		public static FaceId_Item[] GetAllItems(string Answer)
		{
			if (string.IsNullOrEmpty(Answer)) {
				return null;
			}
			List<FaceId_Item> list = new List<FaceId_Item>();
			// Keys consist of letters and underscores, and digits are not accepted. Finding no
			// matches gives null rather than an empty array.
			string pattern = "\\b([a-z|A-Z|_]+)\\s*=\\s*\"([^\"]+)\"";
			MatchCollection mc = Regex.Matches(Answer, pattern);
			if (mc != null) {
				foreach (Match match in mc) {
					list.Add(new FaceId_Item(match.Groups[1].Value, match.Groups[2].Value));
				}
				if (list.Count > 0) {
					return list.ToArray();
				}
			}
			return null;
		}  // GetAllItems

		/// <summary>
		/// check Name="" Value="" pair
		/// </summary>
		public static FaceId_Item[] GetAllPairs(
			string Answer, string LeftKeyName, string RightKeyName)
		{
			if (string.IsNullOrEmpty(Answer)) {
				return null;
			}
			List<FaceId_Item> list = new List<FaceId_Item>();
			// No spaces are allowed around '=', only between the two pairs. Each item stores the
			// left value as Name and the right value as Value, so Name="id" Value="7" gives ("id",
			// "7").
			string pattern = "\\b" + LeftKeyName + "=\"([^\"]+)\"\\s*" +
											RightKeyName + "=\"([^\"]+)\"";
			MatchCollection mc = Regex.Matches(Answer, pattern);
			if (mc != null) {
				foreach (Match match in mc) {
					list.Add(new FaceId_Item(match.Groups[1].Value, match.Groups[2].Value));
				}
				if (list.Count > 0) {
					return list.ToArray();
				}
			}
			return null;
		}  //GetAllPairs

		/// <summary>
		/// check Name="" Value="" pair
		/// </summary>
		public static string GetPairValue(
			string Answer, string LeftKeyName, string LeftKeyValue, string RightKeyName)
		{
			if (string.IsNullOrEmpty(Answer)) {
				return null;
			}
			// Finds the right-hand value of the pair whose left value equals LeftKeyValue. Both
			// key names and LeftKeyValue are inserted into the pattern as regex text.
			string pattern = "\\b" + LeftKeyName + "=\"" + LeftKeyValue + "\"\\s*" + 
				RightKeyName + "=\"([^\"]+)\"";
			Match match = Regex.Match(Answer, pattern);
			return match.Success ? match.Groups[1].Value : null;
		}

	}  //class FaceId_Item
}  // namespace Splash
