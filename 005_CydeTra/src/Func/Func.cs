/*
 * Downloads a URL with a single GET request and returns the body as Base64 text; on a non-OK
 * status or any exception it prints a console message and returns null, so callers must check for
 * null rather than catch.
 */
using System;
using System.IO;
using System.Linq;
using System.Net;

namespace CydeTra.Func
{
    public static class Func
    {

        public static String DescargarYConvertirABase64(this String url)
        {
            try
            {
                HttpWebRequest request = (HttpWebRequest)WebRequest.Create(url);
                request.Method = "GET";

                using (HttpWebResponse response = (HttpWebResponse)request.GetResponse())
                {
                    // Only 200 counts as success; GetResponse already throws for most error
                    // statuses, so those end in the catch below.
                    if (response.StatusCode == HttpStatusCode.OK)
                    {
                        using (Stream stream = response.GetResponseStream())
                        using (MemoryStream ms = new MemoryStream())
                        {
                            // The body is copied in 1024-byte chunks until Read returns 0, so the
                            // whole file is held in memory before encoding.
                            byte[] buffer = new byte[1024];
                            int bytesRead;
                            while ((bytesRead = stream.Read(buffer, 0, buffer.Length)) > 0)
                            {
                                ms.Write(buffer, 0, bytesRead);
                            }
                            byte[] fileBytes = ms.ToArray();
                            string base64 = Convert.ToBase64String(fileBytes);

                            return base64;                            
                        }
                    }
                    else
                    {
                        Console.WriteLine($"Error al descargar el archivo. Código de estado: {response.StatusCode}");
                        return null;
                    }
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("Ocurrió un error al descargar y convertir el archivo: " + ex.Message);
                return null;
            }
        }
    }
}
