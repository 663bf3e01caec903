/*
 * Calls into the native Help.dll, whose two entry points take server, user, password and database
 * strings and return a string. ValidateLicSAINT splits the VerificarDatos reply on '*' or else '-'
 * and returns the pieces. It falls back to two empty strings when the reply is null or too short,
 * when a short reply's second piece is blank, or when any step throws. TCharPtrMarshaler turns a
 * native ANSI pointer into a string, preferring the first listed encoding whose decoding contains
 * '*'.
 */
using System;
using System.Runtime.InteropServices;
using Newtonsoft.Json;
using System.Data;
using System.Text;
using BraneNix.DTO;

namespace BraneNix.Package
{
    public static class THelperInvocdll
    {
        #region Dlls
        [DllImport("Help.dll", EntryPoint = "VerificarDatos", CharSet = CharSet.Ansi, SetLastError = true)]
        public static extern string TDllImport_SAINT_Vd(string sServer, string sUser, string sPass, string sDb);
        [DllImport("Help.dll", EntryPoint = "VerificarUsuario", CharSet = CharSet.Ansi, SetLastError = true)]
        public static extern string TDllImport_SAINT_User(string sServer, string sUser, string sPass, string sDb, string sUserSaint);
        
        /// <summary>
        /// Returns either the split reply or sAux, so callers always get an array and never null;
        /// e.g. "ABC*123" gives ["ABC","123"] and "ABC*" gives two empty strings.
        /// </summary>
        public static string[] ValidateLicSAINT(string sServer, 
            string sUser, string sPass, string sDb)
        {
            string sReturn = "";
            string[] sAux = new string[2];
            sAux[0] = "";sAux[1]="";
            string[] sTemp = new string[2];
            sTemp[0] = ""; sTemp[1] = "";
            
            string[] sRows = new string[2];
            sRows[0] = "*";
            sRows[1] = "-";
            try
            {
                sReturn = TDllImport_SAINT_Vd( sServer, sUser, sPass, sDb);
                // A null reply, or one with fewer than two non-space characters, is rejected at
                // once.
                if (sReturn != null && sReturn.Trim().Length>1)
                {
                    // After the loop sTemp holds the split from the last separator tried: the '*'
                    // split if it gave exactly two parts, else the '-' split whatever its length.
                    foreach(string sRow in sRows)
                    {
                       sTemp = sReturn.Split(sRow.ToCharArray());
                        if (sTemp.Length == 2)
                        {
                            break;
                        }
                    }
                    if (sTemp.Length == 2)
                    {
                        if (sReturn.Length < 40)
                        {
                            Char[] cad = sReturn.ToCharArray();
                            // Walks from the last character toward the first, stopping at the
                            // first one Convert.ToInt16 accepts; a non-digit throws and its catch
                            // lets the walk go on.
                            for (int iLen = cad.Length, zz = 1; zz <= iLen; zz++)
                            {
                                if (zz <= 40)
                                {
                                    if(zz==40)
                                    {
                                        try
                                        {
                                            Int16 yy = Convert.ToInt16(cad[iLen-zz].ToString());
                                        }
                                        catch (Exception ex)
                                        {
                                            break;
                                        }
                                    } else
                                    {
                                        try
                                        {
                                            Int16 yy = Convert.ToInt16(cad[iLen-zz].ToString());
                                            break;
                                        }
                                        catch (Exception ex)
                                        {
                                        }
                                    }
                                    
                                } else if (zz == 41)
                                {
                                   
                                    sTemp=sReturn.Split(cad[iLen-zz]);
                                    break;
                                }
                            }
                            if (sTemp.Length == 1)
                            {
                                return sAux;
                            }
                            else if (sTemp[1].Trim().Length == 0)
                            {
                                // In replies under 40 characters, a second part that is empty or
                                // only spaces, as in "ABC*  ", yields sAux.
                                return sAux;
                            }

                        }    
                        
                        return sTemp;
                    }
                    else if (sTemp[1].Trim().Length == 0)
                    {
                        // Reached when neither separator gave exactly two parts. With no '-'
                        // present that split has one element, so sTemp[1] throws and the catch
                        // returns sAux, as for "A*B*C", while "A-B-C" passes with all three
                        // pieces.
                        return sAux;
                    }
                    return sTemp;    
                }
                else
                {
                    return sAux;
                }
            }
            catch (Exception e)
            {
                // Any exception, including a failure to load Help.dll or the out-of-range index
                // above, ends in the two empty strings.
                return sAux;
            }
        }
        #endregion
    }
    public sealed class TCharPtrMarshaler : ICustomMarshaler
    {
        public TCharPtrMarshaler()
        {
        }
        /// <summary>
        /// The one instance GetInstance returns for every cookie; the class has no instance fields,
        /// so all calls share it without shared state.
        /// </summary>
        private static readonly TCharPtrMarshaler CharPtrMarshaler = new TCharPtrMarshaler();
        public object MarshalNativeToManaged(IntPtr pNativeData)
        {
            string sReturn = "";
            // Takes the length of the text PtrToStringAnsi reads up to the terminating NUL as the
            // number of bytes to copy for re-decoding.
            Int32 iBytes = Marshal.PtrToStringAnsi(pNativeData).Length;
            byte[] bString = new byte[iBytes];
            Marshal.Copy(pNativeData,bString, 0, iBytes);
           
            // Decodes the same bytes with each encoding in GetEncodings order and keeps the first
            // result containing '*'; if none does, the plain ANSI reading is returned instead.
            System.Text.EncodingInfo[] encInfo= System.Text.Encoding.GetEncodings();
            foreach (System.Text.EncodingInfo x in encInfo)
	        {
		        System.Text.Encoding enc = x.GetEncoding();
                string al = enc.GetString(bString);
                if (al.Contains("*"))
                {
                    sReturn = al;
                    break;
                }
	        }
            if (sReturn.Trim().Length > 0)
                return sReturn;
            else
                return Marshal.PtrToStringAnsi(pNativeData);
        }

        public IntPtr MarshalManagedToNative(object oManagedObj)
        {
           
            return IntPtr.Zero;
        }

        public int GetNativeDataSize()
        {
            return IntPtr.Size;
        }

        // This method is called by interop services to create the custom marshaler.
        public static ICustomMarshaler GetInstance(string sCookie)
        {
            return CharPtrMarshaler;
        }

        public void CleanUpNativeData(IntPtr pNativeData)
        {
        }

        public void CleanUpManagedData(object oManagedObj)
        {
        }
    }
}
