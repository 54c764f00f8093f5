// Stand-in for the download manager's COM link transmitter (IDManLib): there is no download manager here, so it records each link it is handed.
using System.Collections.Generic;

namespace IDManLib
{
    public class SentLink
    {
        public string Url, LocalPath, LocalFileName;
    }

    public class CIDMLinkTransmitter
    {
        /// <summary>Every link handed over, in order; what a download manager would have received.</summary>
        public static readonly List<SentLink> Sent = new List<SentLink>();

        public void SendLinkToIDM(string sUrl, string sReferer, string sCookies, string sPostData, string sUsername, string sPassword, string sLocalPath, string sLocalFileName, long lFilesize)
        {
            lock (Sent)
                Sent.Add(new SentLink { Url = sUrl, LocalPath = sLocalPath, LocalFileName = sLocalFileName });
        }
    }
}
