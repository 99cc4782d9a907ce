/*
 * Converts between bytes and standard Base64 text, using the 64-character alphabet and adding '='
 * padding on output. EncodeBase64String turns each 3 input bytes into 4 characters. DecodeBase64
 * looks up each character's 6-bit value and runs a four-state loop that rebuilds the bytes,
 * skipping whitespace-like entries and stopping at the first accepted '='. GetBitmap decodes a
 * string and builds a Bitmap from the resulting bytes.
 */
using System;
using System.Text;
using System.Drawing;

namespace Splash
{
	public static class Base64
	{
		private const string DATA_BIN2ASCII = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/";
		private const byte B64_NOT_BASE64 = 243;
		/// <summary>
		/// Maps each ASCII code below 0x80 to one of three kinds of value: a 6-bit data value, 0xFF
		/// for a rejected character, or a value the decoder skips. Codes from 0x80 up are rejected
		/// before any lookup.
		/// </summary>
		private readonly static byte[] DATA_ASCII2BIN = new byte[] {
			0xFF,0xFF,0xFF,0xFF,0xFF,0xFF,0xFF,0xFF,0xFF,0xE0,0xF0,0xFF,0xFF,0xF1,0xFF,0xFF,  //0x00~0x0F
			0xFF,0xFF,0xFF,0xFF,0xFF,0xFF,0xFF,0xFF,0xFF,0xFF,0xFF,0xFF,0xFF,0xFF,0xFF,0xFF,  //0x10~0x1F
			0xE0,0xFF,0xFF,0xFF,0xFF,0xFF,0xFF,0xFF,0xFF,0xFF,0xFF,0x3E,0xFF,0xF2,0xFF,0x3F,  //0x20~0x2F
			0x34,0x35,0x36,0x37,0x38,0x39,0x3A,0x3B,0x3C,0x3D,0xFF,0xFF,0xFF,0x00,0xFF,0xFF,  //0x30~0x3F
			0xFF,0x00,0x01,0x02,0x03,0x04,0x05,0x06,0x07,0x08,0x09,0x0A,0x0B,0x0C,0x0D,0x0E,  //0x40~0x4F
			0x0F,0x10,0x11,0x12,0x13,0x14,0x15,0x16,0x17,0x18,0x19,0xFF,0xFF,0xFF,0xFF,0xFF,  //0x50~0x5F
			0xFF,0x1A,0x1B,0x1C,0x1D,0x1E,0x1F,0x20,0x21,0x22,0x23,0x24,0x25,0x26,0x27,0x28,  //0x60~0x6F
			0x29,0x2A,0x2B,0x2C,0x2D,0x2E,0x2F,0x30,0x31,0x32,0x33,0xFF,0xFF,0xFF,0xFF,0xFF   //0x70~0x7F
		};

		public static string EncodeBase64String(byte[] inArray)
		{
			if (inArray == null) {
				return null;
			}
			// There are four characters for each started group of three bytes. For example, 5
			// bytes give ((5+2)/3)<<2 = 8 characters, and an empty array gives an empty string.
			int outCount = (((inArray.Length + 2) / 3) << 2);  // out.Length % 4 == 0
			StringBuilder sb = new StringBuilder(outCount);

			int inCount;
			// inCount is the number of bytes still unread. Each pass consumes up to three bytes,
			// and the loop ends once none remain.
			for (int i = 0; (inCount = (inArray.Length - i)) > 0; inCount -= 3) {
				if (inCount >= 3) {
					byte b0 = inArray[i++];
					byte b1 = inArray[i++];
					byte b2 = inArray[i++];
					sb.Append(DATA_BIN2ASCII[(b0 >> 2) & 0x3F]);
					sb.Append(DATA_BIN2ASCII[(b0 << 4 | b1 >> 4) & 0x3F]);
					sb.Append(DATA_BIN2ASCII[(b1 << 2 | b2 >> 6) & 0x3F]);
					sb.Append(DATA_BIN2ASCII[b2 & 0x3F]);
				}
				else {
					// A 1- or 2-byte tail is padded with zero bits. One byte yields two characters
					// plus '==', and two bytes yield three characters plus '='. For a single byte
					// 0xFF, the characters come from indexes 63 and (0xFF0 & 0x3F) = 48.
					byte b0 = inArray[i++];
					byte b1 = (inCount == 2) ? inArray[i++] : (byte)0;
					sb.Append(DATA_BIN2ASCII[(b0 >> 2) & 0x3F]);
					sb.Append(DATA_BIN2ASCII[(b0 << 4 | b1 >> 4) & 0x3F]);
					if (inCount == 1) {
						sb.Append('=');
					}
					else {
						sb.Append(DATA_BIN2ASCII[(b1 << 2) & 0x3F]);
					}
					sb.Append('=');
				}
			}
			return sb.ToString();
		}

		public static byte[] DecodeBase64(string base64String)
		{
			// Both null and empty input give null rather than an empty array.
			if (string.IsNullOrEmpty(base64String)) {
				return null;
			}
			int inLength = base64String.Length;

			// Capacity is three bytes for each started group of four characters, so 8 characters
			// reserve 6 bytes.
			using (System.IO.MemoryStream outStream = new System.IO.MemoryStream(((inLength + 3) >> 2) * 3)) {
				// bytes counts the characters of the current group already consumed. x keeps the
				// previous 6-bit value, whose unused low bits begin the next output byte.
				int bytes = 0;
				byte x = 0;
				bool closed = false;
				for (int i = 0; i < inLength && !closed; i++) {
					int ch = (int)base64String[i];
					if (ch >= 0x80) {
						throw new ArgumentException();
					}
					byte b = DATA_ASCII2BIN[ch];
					if (b == 0xFF) {
						throw new ArgumentException();  // ASCII-unused
					}
					// The test passes only for table values that have bits 0xE0 set and bits 0x0C
					// clear. Data values (0x00 to 0x3F) and 0xFF never match, and a matching value
					// is skipped without advancing the group.
					if ((b | 0x13) == 0xF3) {  // check: 0xF3 == B64_NOT_BASE64
						continue;  // ignore not-base64 character (TAB/CR/LF/SP/-)
					}
					switch (bytes) {
					case 0:
						if (ch == '=') {
							throw new ArgumentException();
						}
						x = b;  // 6 bits: 2 bits missing
						bytes++;
						break;
					case 1:
						if (ch == '=') {
							throw new ArgumentException();
						}
						outStream.WriteByte((byte)(x << 2 | b >> 4));  // 8 bits
						x = b;  // 4 bits: 4 bits missing
						bytes++;
						break;
					case 2:
						// A '=' as the third character ends input after one output byte. The
						// closing flag stops the loop, so any characters after it, including a
						// second '=', are not examined.
						if (ch == '=') {
							bytes = 0;
							closed = true;
							break;
						}
						outStream.WriteByte((byte)(x << 4 | b >> 2));  // 8 bits
						x = b;  // 2 bits: 6 bits missing
						bytes++;
						break;
					case 3:
						bytes = 0;
						if (ch == '=') {
							closed = true;
							break;
						}
						outStream.WriteByte((byte)(x << 6 | b));  // 8 bits
						break;
					}  // switch
				}  // for (i = 0; i < inLength; i++)

				// Data characters that stop mid-group without '=' are rejected. For example, five
				// characters leave bytes at 1.
				if (bytes != 0) {  // invalid
					throw new ArgumentException();
				}
				return outStream.ToArray();
			}  // using (MemoryStream outStream)
		}  // public static byte[] DecodeBase64(string base64String)

		// custom
		public static System.Drawing.Bitmap GetBitmap(string base64String)
		{
			// '<' is rewritten to '/' before decoding, so strings carrying '<' in place of '/'
			// still decode. The decoded bytes must be an image format that Bitmap can read.
			byte[] data = Base64.DecodeBase64(base64String.Replace('<', '/'));
			return new Bitmap(new System.IO.MemoryStream(data));
		}
	}
}
