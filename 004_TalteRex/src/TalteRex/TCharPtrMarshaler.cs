/*
 * Custom marshaler that turns a native, null-terminated byte string into a managed string. It
 * takes the byte count from an ANSI read of the pointer, copies those bytes and decodes them with
 * each encoding the platform lists. The first decoding that contains a fixed marker text is
 * returned; otherwise the plain ANSI string is returned. The managed-to-native direction yields a
 * null pointer, and neither cleanup method frees anything.
 */
using System;
using System.Runtime.InteropServices;
using System.Text;

namespace TalteRex
{
	public sealed class TCharPtrMarshaler : ICustomMarshaler 
	{
        private static readonly TCharPtrMarshaler Instance = new TCharPtrMarshaler();
        
		public Object MarshalNativeToManaged(IntPtr pNativeData)
		{
			String encodedString = "";

            // The length of the ANSI-decoded string is used as the number of bytes to copy.
            int ilen = Marshal.PtrToStringAnsi(pNativeData).Length;
            byte[] encodedBytes = new byte[ilen];

            // Copy the Byte values
            Marshal.Copy(pNativeData, encodedBytes, 0, ilen);

            foreach (EncodingInfo encodingInfo in Encoding.GetEncodings())
            {
               string gentlyDecodedString = encodingInfo.GetEncoding().GetString(encodedBytes);

               // The search stops at the first encoding whose output contains the marker, so the
               // order of Encoding.GetEncodings decides which decoding wins.
               if (gentlyDecodedString.Contains("cylavan@gmail.com"))
               {
                       encodedString = gentlyDecodedString;
                       break;
               }
            }

            // A result that is empty or only whitespace counts as no match.
            if (encodedString.Trim().Length > 0)
                  return encodedString;

            return Marshal.PtrToStringAnsi(pNativeData);
		}

		public IntPtr MarshalManagedToNative(Object oManagedObj)
		{
			return IntPtr.Zero;
		}
		public int GetNativeDataSize()
		{
			return IntPtr.Size;		//apuntamos a la direccion de memoria
									//pointer to the memory address
		}
		
		/// <summary>
		/// The interop runtime calls this static factory; the cookie is ignored and the single
		/// shared instance is returned.
		/// </summary>
		public static ICustomMarshaler GetInstance(String sCookie)
		{
			return Instance;
		}

        public void CleanUpNativeData(IntPtr pNativeData)
        {
                        
        }

        public void CleanUpManagedData(Object oManagedObj)
        {
            
        }

        ~TCharPtrMarshaler()
        {
        }
    }
}
