using System.Runtime.InteropServices;

namespace SELLEZOLibrary
{
    /// <summary>
    /// Reader, card and applet calls of the native library. Inherits SCAPI_OPE, so one instance
    /// gives access to every constant set.
    /// </summary>
    public class SCAPI_COM : SCAPI_OPE
    {
        public const short SCAPI_SUCCESS = 0;

        /// <summary>
        /// AIDs are hex text, two characters per byte.
        /// </summary>
        public const string ADM_AID = "A000000084060002";
        public const string MOI_AID = "A000000054480001";

        /// <summary>
        /// The list comes back as entries of a two-digit decimal length followed by the name.
        /// </summary>
        [DllImport("scapi_ope.dll", EntryPoint = "ListReader", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
        public static extern short ListReader([MarshalAs(UnmanagedType.VBByRefStr)] ref string reader_list, ref int status);

        [DllImport("scapi_ope.dll", EntryPoint = "OpenReader", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
        public static extern short OpenReader([MarshalAs(UnmanagedType.VBByRefStr)] ref string reader_name, ref int status);

        [DllImport("scapi_ope.dll", EntryPoint = "GetCardStatus", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
        public static extern short GetCardStatus([MarshalAs(UnmanagedType.VBByRefStr)] ref string atr, ref int atr_len, int card_type, ref int attempt, ref int status);

        /// <summary>
        /// aid is the first byte of the AID's bytes, aid_len their count.
        /// </summary>
        [DllImport("scapi_ope.dll", EntryPoint = "SelectApplet", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
        public static extern short SelectApplet(ref byte aid, int aid_len, ref int status);

        [DllImport("scapi_ope.dll", EntryPoint = "GetCardInfo", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
        public static extern short GetCardInfo([MarshalAs(UnmanagedType.VBByRefStr)] ref string card_id, [MarshalAs(UnmanagedType.VBByRefStr)] ref string exp_date, [MarshalAs(UnmanagedType.VBByRefStr)] ref string approve_info, [MarshalAs(UnmanagedType.VBByRefStr)] ref string vendor_id, [MarshalAs(UnmanagedType.VBByRefStr)] ref string issue_date, ref int status);
    }
}
