/*
 * Declares entry points in two native libraries, which the runtime loads on first call. On each
 * call the runtime marshals the managed strings or byte arrays.
 */
using System.Runtime.InteropServices;

namespace TalteRex
{
   public static class THelperInvocdll
   {
        /// <summary>
        /// Strings use default marshaling; SetLastError lets a caller read the native error code
        /// through Marshal.GetLastWin32Error after the call.
        /// </summary>
        [DllImport("Help.dll", EntryPoint = "VerificarDatos", SetLastError = true)]
        public static extern string TDllImport_SAINT_Vd(string sServer, string sUser, string sPass, string sDb);

        /// <summary>
        /// Sends ANSI strings and passes the returned pointer through TCharPtrMarshaler to build
        /// the result string.
        /// </summary>
        [DllImport("Help.dll", EntryPoint = "VerificarUsuario", SetLastError = true, CharSet = CharSet.Ansi)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalTypeRef = typeof(TCharPtrMarshaler))]
        public static extern string TDllImport_SAINT_User(string sServer, string sUser, string sPass, string sDb, string sUserSaint);

        //PrintReport 
        [DllImport("prnReports.dll", EntryPoint = "ImprimirRPT", SetLastError = true)]
        public static extern int TDllImport_SAINT_RB(byte[] CnxST, byte[] sTypeRep, byte[] sFormatName, byte[] sPrinter, byte[] sCopy, byte[] sfldnames, byte[] sfldvalues, byte[] sOperadores, byte[] sDevice);
    }
}
