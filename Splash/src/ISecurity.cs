/*
 * Declares the encryption contract that UdpClientPlus calls on datagrams once a non-empty
 * SecretKey is set, always passing offset 0.
 */
namespace Splash
{
    public interface ISecurity
    {
        #region 密匙控制函数，用于XOR加密和AES等，以及收发数据报
        byte[] Encrypt(byte[] data, int offset, int count, int encryptedBytes);
        byte[] Decrypt(byte[] data, int offset, int count, int decryptedBytes);
        void Close();

        string SecretKey { get; set; }
        #endregion
    }
}
