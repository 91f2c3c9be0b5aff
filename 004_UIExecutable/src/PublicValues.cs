/*
 * Two static helpers check connectivity and estimate download speed by contacting public hosts,
 * returning a fallback value instead of throwing.
 */
using System;
using System.IO;
using System.Net;
using System.Linq;
using System.Net.NetworkInformation;


namespace UIExecutable
{
  class PublicValues
  {
    public static Boolean IsInternetAvailable()
    {
      try
      {
        Ping myPing = new Ping();
        String host = "google.com";
        byte[] buffer = new byte[32];
        int timeout = 1000;
        PingOptions pingOptions = new PingOptions();
        // Sends one ping with a 32-byte payload and a one-second timeout; any status other than
        // Success counts as offline.
        PingReply reply = myPing.Send(host, timeout, buffer, pingOptions);
        return (reply.Status == IPStatus.Success);
      }
      catch (Exception)
      {
        return false;
      }
    }

    public static Double GetSpeedInternet()
    {
      Double averageSpeed = 0.0;
      try
      {
        Double[] speedArray = new Double[5];

        for (int i = 0; i < speedArray.Length; i++)
        {
          int fileSize = 261;
          WebClient webClient = new WebClient();
          DateTime startTime = DateTime.Now;
          String tempFile = Path.GetTempFileName();
          // True JQuery file size is 0.26 Mb (261 kb) 
          webClient.DownloadFile("http://ajax.googleapis.com/ajax/libs/jquery/1.8.3/jquery.js", tempFile);
          DateTime endTime = DateTime.Now;
          webClient.Dispose();
          File.Delete(tempFile);
          // Divides the fixed 261 by the elapsed seconds and rounds the result, so a 0.5 s
          // download gives 522.
          speedArray[i] = Math.Round(fileSize / (endTime - startTime).TotalSeconds);
        }
        averageSpeed = speedArray.Average();
        return averageSpeed;
      }
      catch (Exception)
      {
        // An exception in any run discards all of them and returns 0.0, because the average is set
        // only after the loop.
        return averageSpeed;
      }


    }
  }
}
