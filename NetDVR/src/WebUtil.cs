/*
 * Downloads whatever a URL returns into a byte array. It returns true with imageBuffer set, or
 * false with the exception message, including errors that GetResponse throws.
 */
using System;
using System.Net;
using System.IO;

namespace NetDVR
{
    class WebUtil
    {
        public static bool CaptureImageByUrl(string url, ref byte[] imageBuffer, ref string Message)
        {
            try
	        {
                     HttpWebRequest req = (HttpWebRequest)WebRequest.Create(url);
                     HttpWebResponse res = (HttpWebResponse)req.GetResponse();

                    Stream stream = res.GetResponseStream();
                    MemoryStream ms = new MemoryStream();

                    int n;

                    byte[] buffer = new byte[1024];
                      // Copies 1024-byte chunks until Read returns 0, so a response of any length
                      // is read fully.
                      while ( (n = stream.Read(buffer, 0, 1024)) > 0) 
                      {
                          ms.Write(buffer, 0, n);
                      }

                      // Rewinds before reading back; otherwise the Read below would start at the
                      // end and copy nothing.
                      ms.Position = 0;

                      byte[] ImageByteArray = new byte[ms.Length];
                      ms.Read(ImageByteArray, 0, (int)ms.Length);
                      imageBuffer = ImageByteArray;
                       
                      ms.Dispose();

                    stream.Close();
                    stream = null;
                      
                    res.Close();
                    res = null;
                    req=null;

                    return true;
	        }
	        catch (Exception E)
	        {
                Message = E.Message;
                return false;
		        
	        }


        }
    }
}
