/*
 * Lists the device kinds the NetDVR code distinguishes.
 */
namespace NetDVR
{
    public class Dfn
    {
      public enum TypeOfDevice:int
      {
           Hikvision,
           Dahua,
           CGI
      };
    }
}
