/*
 * Applies a repeating 8-byte XOR key derived from a secret string, so the same operation both
 * encrypts and decrypts.
 */
using System.Text;

namespace Splash
{
	class CryptoXor64 : ISecurity
	{
		private string InnerSecretKey;
		private byte[] InnerCommuKey = new byte[8];

		public CryptoXor64(string SecretKey)
		{
			this.SecretKey = SecretKey;
		}
		~CryptoXor64()
		{
			this.Close();
		}

		public void Close()
		{

		}

		public byte[] Encrypt(byte[] data, int offset, int count, int encryptedBytes)
		{
			byte[] outArray = new byte[count];
			// The key position continues from the count of bytes already processed. For example,
			// 13 earlier bytes start at key index 5.
			int nIndex = encryptedBytes % 8;

			for (int i = 0; i < count; i++) {
				outArray[i] = (byte)(data[offset++] ^ InnerCommuKey[nIndex++]);
				if (nIndex == 8) {
					nIndex = 0;
				}
			}
			return outArray;
		}

		public byte[] Decrypt(byte[] data, int offset, int count, int decryptedBytes)
		{
			return Encrypt(data, offset, count, decryptedBytes);
		}

		public string SecretKey
		{
			get {
				return InnerSecretKey;
			}
			// Each of the first 8 UTF-8 key bytes is added to shifts[i], wrapping within a byte,
			// and shorter keys fill the remaining slots with shifts[i] alone. For example, "ab"
			// gives 0x61, 0x63, then 0x02 up to 0x40. A null or empty value leaves the previously
			// derived key in place.
			set {
				InnerSecretKey = value;
				if (!string.IsNullOrEmpty(value)) {
					byte[] shifts = new byte[] {  0x00, 0x01, 0x02, 0x04, 0x08, 0x10, 0x20, 0x40  };
					byte[] bytes = Encoding.UTF8.GetBytes(value);
					int nLen = bytes.Length;
					for (int i = 0; i < shifts.Length; i++) {
						if (i < nLen) {
							InnerCommuKey[i] = (byte)(bytes[i] + shifts[i]);
						}
						else {
							InnerCommuKey[i] = shifts[i];
						}
					}
				}
			}
		}
	} //CryptoXor64
} //namespace Splash
