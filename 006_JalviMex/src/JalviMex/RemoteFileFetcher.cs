/*
 * Declares Envio, whose Info is always an empty string, and RemoteFileFetcher, which fetches a URL
 * with a blocking GET and returns the body as Base64. Failures are printed to the console, and the
 * caller learns of them only through a null return.
 */
using System;
using System.IO;
using System.Net;
namespace JalviMex
{
    public static class Envio
    {
        public static string Info => "";
    }
}
namespace FiscalInvoicing
{
    internal class RemoteFileFetcher
    {
        /// <summary>
        /// Returns null instead of throwing, so callers must check the result before use.
        /// </summary>
        public static string DownloadAsBase64(string url)
        {
            try
            {
                HttpWebRequest request = (HttpWebRequest)WebRequest.Create(url);
                request.Method = "GET";
                using (HttpWebResponse response = (HttpWebResponse)request.GetResponse())
                {
                    // GetResponse throws for error statuses, which the catch below handles, so
                    // this check rejects other non-OK success codes such as 204.
                    if (response.StatusCode == HttpStatusCode.OK)
                    {
                        using (Stream responseStream = response.GetResponseStream())
                        using (MemoryStream memoryStream = new MemoryStream())
                        {
                            byte[] buffer = new byte[1024];
                            int bytesRead;
                            // Copies the body in 1024-byte chunks until Read returns 0 at the end
                            // of the stream.
                            while ((bytesRead = responseStream.Read(buffer, 0, buffer.Length)) > 0)
                            {
                                memoryStream.Write(buffer, 0, bytesRead);
                            }

                            byte[] imageBytes = memoryStream.ToArray();
                            string base64String = Convert.ToBase64String(imageBytes);
                            return base64String;
                        }
                    }
                    else
                    {
                        Console.WriteLine($"Error en la respuesta: {response.StatusCode}");
                        return null;
                    }
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("Error: " + ex.Message);
                return null;
            }
        }
    }
}
