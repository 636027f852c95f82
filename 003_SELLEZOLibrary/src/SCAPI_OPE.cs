/*
 * Declares the operation-level calls of the native scapi_ope.dll together with the numeric codes
 * passed into and out of them. Each extern method is a static P/Invoke entry point that returns a
 * short and writes its results back through ref parameters. Text buffers use VBByRefStr, so the
 * native side writes into the managed string passed in. The class inherits the key ids and MAC
 * calls of SCAPI_SASM.
 */
using System.Runtime.InteropServices;

namespace SELLEZOLibrary
{
    public class SCAPI_OPE : SCAPI_SASM
    {
        /// <summary>
        /// Each applet state is a single distinct bit: 0x04, 0x08 and 0x80.
        /// </summary>
        public int APPLET_STATE_ADMINISTRATOR = 0x04;
        public int APPLET_STATE_OPERATIONAL = 0x08;
        public int APPLET_STATE_LOCKED = 0x80;
        public int AUTH_STATUS_AUTHENTICATED = 0x00001;
        public int AUTH_STATUS_NOT_AUTHENTICATE = 0x00000;

        /// <summary>
        /// These are plain public instance fields rather than constants, so reading them needs an
        /// object. The PIN ids and authorize modes below are static and are read through the type.
        /// </summary>
        public int pin_size = 32;
        public int VERIFY_PIN_STT_PASS = 1;
        public int VERIFY_PIN_STT_FAILED = -1;

        public static int PIN_ID_1 = 0;
        public static int PIN_ID_2 = 1;
        public static int AUTHORIZE_FP = 0;
        public static int AUTHORIZE_PIN = 1;

        /// <summary>
        /// The block ids repeat, and most are 0, so the number alone does not tell which of these
        /// names a caller meant.
        /// </summary>
        public int DATA_BLOCK_MOI_1 = 0;
        public int DATA_BLOCK_MOI_2 = 1;
        public int DATA_BLOCK_MOI_3 = 2;
        public int DATA_BLOCK_MOI2_1 = 0;
        public int DATA_BLOCK_MOI3_1 = 0;
        public int DATA_BLOCK_MOI4_1 = 0;
        public int DATA_BLOCK_MOI5_1 = 0;
        public int DATA_BLOCK_HTH_1 = 0;
        public int DATA_BLOCK_HTH_2 = 1;
        public int DATA_BLOCK_NEP_1 = 0;
        public int DATA_BLOCK_MOE_1 = 0;

        /// <summary>
        /// The sharing values fit the int share_data parameter of VerifyPIN and VerifyPIN_OBJ;
        /// 0x8000 is a single bit.
        /// </summary>
        public int SHARE_DATA_NONE = 0;
        public int SHARE_DATA_MOI = 0x8000;

        /// <summary>
        /// Request type and mode values for the req_type and req_mode parameters of the two
        /// match-status calls.
        /// </summary>
        public int REQ_TYPE_NORMAL = 0;
        public int REQ_TYPE_3DES = 1;
        public int REQ_TYPE_RSA = 2;
        public int REQ_MODE_ENCRYPT = 0;
        public int REQ_MODE_DECRYPT = 1;

        public int MATCH_STATUS_NOT_MATCH = 0;
        public int MATCH_STATUS_MATCH = 1;
        public int MATCH_STATUS_MATCHED = 2;
        public int MATCH_STATUS_BLOCK_SIZE = 150;

        /// <summary>
        /// Each output of the info calls arrives through ref parameters; the short return value and
        /// the status argument are separate results.
        /// </summary>
        [DllImport("scapi_ope.dll", EntryPoint = "GetInfoADM", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
        public static extern short GetInfoADM([MarshalAs(UnmanagedType.VBByRefStr)] ref string version, ref int version_status, ref int authorize, [MarshalAs(UnmanagedType.VBByRefStr)] ref string laser_number, ref int status);

        [DllImport("scapi_ope.dll", EntryPoint = "GetInfoACM", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
        public static extern short GetInfoACM([MarshalAs(UnmanagedType.VBByRefStr)] ref string version, ref int auth_status, ref int status);

        [DllImport("scapi_ope.dll", EntryPoint = "GetInfoTemplate", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
        public static extern short GetInfoTemplate([MarshalAs(UnmanagedType.VBByRefStr)] ref string version, ref int version_status, [MarshalAs(UnmanagedType.VBByRefStr)] ref string share_data, ref int status);

        /// <summary>
        /// The string given as data_buf sets the buffer the native call writes into, so it should
        /// be passed in already sized for data_size characters.
        /// </summary>
        [DllImport("scapi_ope.dll", EntryPoint = "ReadData", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
        public static extern short ReadData(int block_id, int offset, int data_size, [MarshalAs(UnmanagedType.VBByRefStr)] ref string data_buf, ref int status);

        [DllImport("scapi_ope.dll", EntryPoint = "ReadDataRaw", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
        public static extern short ReadDataRaw(int block_id, int offset, int data_size, [MarshalAs(UnmanagedType.VBByRefStr)] ref string data_buf, ref int status);
        
        /// <summary>
        /// in_buf and in_size carry the request. out_buf, out_size, match_stt and status are by
        /// reference so the native call can write them, and the _Session variant below has the same
        /// signature.
        /// </summary>
        [DllImport("scapi_ope.dll", EntryPoint = "GetMatchStatus", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
        public static extern short GetMatchStatus(int req_type, int req_mode, [MarshalAs(UnmanagedType.VBByRefStr)] ref string in_buf, int in_size, [MarshalAs(UnmanagedType.VBByRefStr)] ref string out_buf, ref int out_size, ref int match_stt, ref int status);

        [DllImport("scapi_ope.dll", EntryPoint = "GetMatchStatus_Session", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
        public static extern short GetMatchStatus_Session(int req_type, int req_mode, [MarshalAs(UnmanagedType.VBByRefStr)] ref string in_buf, int in_size, [MarshalAs(UnmanagedType.VBByRefStr)] ref string out_buf, ref int out_size, ref int match_stt, ref int status);
        
        [DllImport("scapi_ope.dll", EntryPoint = "SwitchAuthorize", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
        public static extern short SwitchAuthorize(ref int status);

        /// <summary>
        /// pin_len is passed by value while dpin_len is by reference, so only the derived length
        /// can come back.
        /// </summary>
        [DllImport("scapi_ope.dll", EntryPoint = "DerivePIN", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
        public static extern short DerivePIN([MarshalAs(UnmanagedType.VBByRefStr)] ref string pin, int pin_len, [MarshalAs(UnmanagedType.VBByRefStr)] ref string dpin, ref int dpin_len);

        /// <summary>
        /// try_remain is by reference, so the call can hand back a remaining count alongside
        /// status.
        /// </summary>
        [DllImport("scapi_ope.dll", EntryPoint = "VerifyPIN", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
        public static extern short VerifyPIN(int pin_id, int share_data, ref int try_remain, ref int status);

        [DllImport("scapi_ope.dll", EntryPoint = "ChangePIN", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
        public static extern short ChangePIN(int pin_id, ref int try_remain, ref int status);

        [DllImport("scapi_ope.dll", EntryPoint = "OverwritePIN1", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
        public static extern short OverwritePIN1(ref int status);

        /// <summary>
        /// The _OBJ variants add string identifiers (pin_oid, cpin_oid, npin1_oid, npin2_oid) to
        /// the matching VerifyPIN, ChangePIN and OverwritePIN1 calls.
        /// </summary>
        [DllImport("scapi_ope.dll", EntryPoint = "VerifyPIN_OBJ", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
        public static extern short VerifyPIN_OBJ(int pin_id, [MarshalAs(UnmanagedType.VBByRefStr)] ref string pin_oid, int share_data, ref int try_remain, ref int status);

        [DllImport("scapi_ope.dll", EntryPoint = "ChangePIN_OBJ", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
        public static extern short ChangePIN_OBJ(int pin_id, [MarshalAs(UnmanagedType.VBByRefStr)] ref string cpin_oid, [MarshalAs(UnmanagedType.VBByRefStr)] ref string npin1_oid, [MarshalAs(UnmanagedType.VBByRefStr)] ref string npin2_oid, ref int try_remain, ref int status);

        [DllImport("scapi_ope.dll", EntryPoint = "OverwritePIN1_OBJ", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
        public static extern short OverwritePIN1_OBJ([MarshalAs(UnmanagedType.VBByRefStr)] ref string pin_oid, ref int status);
    }
}
