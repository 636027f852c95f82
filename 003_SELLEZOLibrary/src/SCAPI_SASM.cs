/*
 * Serves as the base class of SCAPI_OPE and holds key id codes, a MAC length and P/Invoke
 * declarations for the envelope, MAC and ignore-card calls in scapi_ope.dll. The codes are public
 * instance fields that callers pass as plain ints. The extern methods are static, return a short
 * and write their outputs through ref parameters and VBByRefStr strings.
 */
using System.Runtime.InteropServices;

namespace SELLEZOLibrary
{
    public class SCAPI_SASM
    {
        /// <summary>
        /// The key ids run from 0 to 13 with no gaps or repeats; EnvelopeGMSx takes one as its int
        /// key_id.
        /// </summary>
        public int SAS_INT_AUTH_RMACKEY_ADMIN = 0;
        public int SAS_INT_AUTH_FPKEY_ADMIN = 1;
        public int SAS_INT_AUTH_FPKEY_MOI = 2;
        public int SAS_INT_AUTH_FPKEY_HTH = 3;
        public int SAS_INT_AUTH_FPKEY_MOI2 = 4;
        public int SAS_INT_AUTH_FPKEY_MOI3 = 5;
        public int SAS_INT_AUTH_FPKEY_MOI4 = 6;
        public int SAS_INT_AUTH_FPKEY_WVOT = 7;
        public int SAS_INT_AUTH_FPKEY_MOD = 8;
        public int SAS_INT_AUTH_FPKEY_MOA = 9;
        public int SAS_INT_AUTH_FPKEY_NHSO = 10;
        public int SAS_INT_AUTH_FPKEY_NEP = 11;
        public int SAS_INT_AUTH_FPKEY_MOE = 12;
        public int SAS_INT_AUTH_FPKEY_MOI5 = 13;
        public int MAC_LENGTH = 4;

        [DllImport("scapi_ope.dll", EntryPoint = "EnvelopeGMSx", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
        public static extern short EnvelopeGMSx(int key_id, [MarshalAs(UnmanagedType.VBByRefStr)] ref string cryptogram, int cryptogram_len, [MarshalAs(UnmanagedType.VBByRefStr)] ref string request, ref int request_len, ref int status);

        /// <summary>
        /// GenerateMAC and VerifyMAC share one signature. mac_len is by reference, and MAC_LENGTH
        /// above gives 4 as the MAC size.
        /// </summary>
        [DllImport("scapi_ope.dll", EntryPoint = "GenerateMAC", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
        public static extern short GenerateMAC([MarshalAs(UnmanagedType.VBByRefStr)] ref string cid, [MarshalAs(UnmanagedType.VBByRefStr)] ref string buf, int buf_len, [MarshalAs(UnmanagedType.VBByRefStr)] ref string mac, ref int mac_len, ref int status);

        [DllImport("scapi_ope.dll", EntryPoint = "VerifyMAC", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
        public static extern short VerifyMAC([MarshalAs(UnmanagedType.VBByRefStr)] ref string cid, [MarshalAs(UnmanagedType.VBByRefStr)] ref string buf, int buf_len, [MarshalAs(UnmanagedType.VBByRefStr)] ref string mac, ref int mac_len, ref int status);

        [DllImport("scapi_ope.dll", EntryPoint = "GetRMAC", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
        public static extern short GetRMAC([MarshalAs(UnmanagedType.VBByRefStr)] ref string ibuf, int ibuf_len, [MarshalAs(UnmanagedType.VBByRefStr)] ref string obuf, ref int obuf_len, ref int status);

        /// <summary>
        /// Takes no arguments and reports only through its short return value.
        /// </summary>
        [DllImport("scapi_ope.dll", EntryPoint = "SetIgnoreCard", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
        public static extern short SetIgnoreCard();
    }
}
