/*
 * Carries a numeric failure from the card and biometric layers and builds a readable message for
 * it. The two-number constructor stores a return code that names the failing layer and a status
 * code within it, then calls CheckErrorDetail. That method picks a label by return code and, for
 * the APDU, PB and SAS layers, asks GetSCAPIErrText, GetPBErrText or GetSASErrText to turn the
 * status into text. The result lands in the public error_detail field; the other two constructors
 * leave it unset. The short constants are the values those switches compare against.
 */
using System;

namespace SELLEZOLibrary
{
    [Serializable]
    public class SELLEZOException : Exception
    {
        /// <summary>
        /// SCAPI_SUCCESS and SUCCESS are two names for 0; a return code of 0 has no own case and
        /// lands in the default branch of CheckErrorDetail.
        /// </summary>
        public const short SCAPI_SUCCESS = 0;
        public const short SUCCESS = 0;

        /// <summary>
        /// SCAPI_FAILED and APDU_ERROR both equal -1, so a return code of -1 always takes the
        /// APDU_ERROR branch and its status is read as an SCAPI status.
        /// </summary>
        public const short SCAPI_FAILED = -1;
        public const short APDU_ERROR = -1;

        public const short SCAPI_SCARD_FAILED = -2;

        /// <summary>
        /// A return code of -3 has no case in CheckErrorDetail and gets the generic error label.
        /// </summary>
        public const short SCAPI_BIOCARDAPI_FAILED = -3;

        public const short SCAPI_BRC100T_FAILED = -4;

        /// <summary>
        /// Shares -4 with SCAPI_BRC100T_FAILED; C# forbids two case labels of one value, so
        /// CheckErrorDetail has one -4 case and labels every -4 return code as an IRIS API error.
        /// </summary>
        public const short IRIS_API_ERROR = -4;

        public const short SAS_FAILED = -5;

        public const short PB_API_ERROR = -6;

        public const short APC_FAILED = -9;

        /// <summary>
        /// The decimal status codes from 1001 to 9001 are the ones GetSCAPIErrText looks up.
        /// </summary>
        public const short SCAPI_STATUS_INCORRECT_PIN = 1001;

        public const short SCAPI_STATUS_PIN_CURRENTLY_BLOCKED = 1002;

        public const short SCAPI_STATUS_NO_PERMIT_FROM_CARD_HOLDER = 1003;

        public const short SCAPI_STATUS_NOT_FP_AUTHORIZE = 1004;

        public const short SCAPI_STATUS_NOT_PIN_AUTHORIZE = 1005;

        public const short SCAPI_STATUS_PINBOX_OBJ_ERROR = 1006;

        public const short SCAPI_STATUS_NEW_PIN_NOT_MATCH = 1007;

        public const short SCAPI_STATUS_AUTHENTICATION_FAILED = 1011;

        public const short SCAPI_STATUS_KEY_CURRENTLY_BLOCKED = 1012;

        public const short SCAPI_STATUS_NO_PERMISSION = 1022;

        public const short SCAPI_STATUS_SECURITY_STATUS_NOT_SATISFIED = 1023;

        public const short SCAPI_STATUS_CONDITION_NOT_SATISFIED = 1024;

        public const short SCAPI_STATUS_APPLICATION_NOT_EXIST = 1101;

        public const short SCAPI_STATUS_APPLICATION_INVALIDATED = 1102;

        public const short SCAPI_STATUS_SAME_OR_UNKNOWN_OR_INAPPROPIATE_STATUS = 1103;

        public const short SCAPI_STATUS_FUNCTION_NOT_SUPPORT = 1201;

        public const short SCAPI_STATUS_INPUT_INCORRECT = 1202;

        public const short SCAPI_STATUS_WRONG_OPTION = 1203;

        public const short SCAPI_STATUS_REFERENCE_DATA_INVALID = 1211;

        public const short SCAPI_STATUS_REFERENCE_DATA_NOT_FOUND = 1212;

        public const short SCAPI_STATUS_CARD_LOCKED = 1501;

        public const short SCAPI_STATUS_IDCARD_INTERNAL_ERROR = 1998;

        public const short SCAPI_STATUS_IDCARD_UNKNOWN_ERROR = 1999;

        public const short SCAPI_STATUS_UNKNOWN_READER = 2001;

        public const short SCAPI_STATUS_NO_CARD_PRESENT = 2002;

        public const short SCAPI_STATUS_READER_NOT_OPEN_YET = 2003;

        public const short SCAPI_STATUS_UNKNOWN_CARD_TYPE = 2004;

        public const short SCAPI_STATUS_SYSTEM_CANCELLED = 3001;

        public const short SCAPI_STATUS_COMMUNICATION_ERROR = 3002;

        /// <summary>
        /// CID_NOT_FOUND, ENCODING_ERROR and ENCODING_UNKNOWN_ERROR have no case in GetSCAPIErrText
        /// and come out as UNKNOWN ERROR.
        /// </summary>
        public const short SCAPI_STATUS_CID_NOT_FOUND = 3011;

        public const short SCAPI_STATUS_ENCODING_ERROR = 3012;

        public const short SCAPI_STATUS_ENCODING_UNKNOWN_ERROR = 3099;

        public const short SCAPI_STATUS_NO_LICENSE_MANAGER = 9001;

        /// <summary>
        /// The SW_ status words from 0x6F02 up are looked up by GetSASErrText, not by
        /// GetSCAPIErrText, so they only get a name when the return code is SAS_FAILED.
        /// </summary>
        public const short SW_WRONG_ALGORITHM = 0x6F02;

        public const short SW_WRONG_RANDOM = 0x6F03;

        public const short SW_WRONG_SAM_TYPE = 0x6F04;

        public const short SW_SEED_LOCKED = 0x6F05;

        public const short SW_SEED_NOT_LOCKED = 0x6F06;

        public const short SW_RANDOM_NOT_AVAILABLE = 0x6F07;

        public const short SW_NOT_AVAILABLE = 0x6F08;

        public const short SW_NOT_SUPPORTED = 0x6F09;

        public const short SW_KEY_NOT_AVAILABLE = 0x6F0A;

        public const short SW_KEY_INCORRECT = 0x6F0B;

        public const short SW_GEN_PKI_KEY_FAILED = 0x6F0C;

        public const short SW_SIGN_FAILED = 0x6F0D;

        public const short SW_VERIFY_FAILED = 0x6F0E;

        public const short SW_NOT_MATCH = 0x6F0F;

        public const short SW_LOADFILE_NOT_AVAILABLE = 0x6F10;

        public const short SW_INSTALL_NOT_AVAILABLE = 0x6F11;

        public const short SW_APP_NOT_AVAILABLE = 0x6F12;

        /// <summary>
        /// SW_ALGO_NOT_AVAILABLE has no case in GetSASErrText and reads as UNKNOWN ERROR.
        /// </summary>
        public const short SW_ALGO_NOT_AVAILABLE = 0x6F13;

        public const short SW_PIN_NOT_AVAILABLE = 0x6F1A;

        public const short SW_CARD_NOT_SUPPORTED = 0x6F20;

        public const short SW_NOT_ENABLED = 0x6F99;

        /// <summary>
        /// The SW_SERVICE_ values have no case in any lookup here, so each of them reads as UNKNOWN
        /// ERROR.
        /// </summary>
        public const short SW_SERVICE_NOT_AVAILABLE = 0x6AF1;

        public const short SW_SERVICE_NOT_SUPPORTED = 0x6AF2;

        public const short SW_SERVICE_NOT_ENABLED = 0x6AF3;

        public const short SW_SERVICE_NOT_AUTHENTICATED = 0x6AF4;

        /// <summary>
        /// The SAS_STATUS_ values are hexadecimal, so 0x1001 is 4097 and cannot collide with the
        /// decimal SCAPI status 1001; the two sets are read by different methods anyway.
        /// </summary>
        public const short SAS_STATUS_REQUEST_FAILED = 0x1001;

        public const short SAS_STATUS_INVALID_MESSAGE = 0x1002;

        public const short SAS_STATUS_ALGO_NOT_AVAILABLE = 0x1004;

        public const short SAS_STATUS_AUTHEN_FAILED = 0x1010;

        public const short SAS_STATUS_KEY_NOT_AVAILABLE = 0x100A;

        public const short SAS_STATUS_VERIFY_FAILED = 0x100E;

        public const short PB_VALIDATE_SCORE_INSUFFICIENT = 51;

        public const short PB_E_STORE_BIO_HEADER_FAILED = 52;

        public const short PB_E_STORE_REF_DATA_FAILED = 53;

        public const short PB_E_FINALIZE_FAILED = 54;

        /// <summary>
        /// PB_E_INTERNAL_MIN and PB_E_INTERNAL_MAX bound an inclusive range, 1 to 21, that
        /// GetPBErrText reports as an internal error.
        /// </summary>
        public const short PB_E_INTERNAL_MIN = 1;

        public const short PB_E_INTERNAL_MAX = 21;

        /// <summary>
        /// Picks the branch in CheckErrorDetail; only the two-number constructor sets it, and
        /// nothing outside the class can change it, so it stays 0 for the other constructors.
        /// </summary>
        int return_code;

        /// <summary>
        /// Public and writable; a caller that changes error_status must call CheckErrorDetail again
        /// for error_detail to follow.
        /// </summary>
        public int error_status;
        public string error_detail;

        /// <summary>
        /// Neither of these constructors sets return_code, error_status or error_detail, so
        /// error_detail stays null.
        /// </summary>
        public SELLEZOException() : base() { }
        public SELLEZOException(string message) : base(message) { }

        /// <summary>
        /// rc names the failing layer and status the code inside it; for example, (-1, 1001) yields
        /// error_detail [1001] : SCAPI error : PIN INCORRECT. The base constructor gets no message,
        /// so Exception.Message does not carry error_detail.
        /// </summary>
        public SELLEZOException(int rc,int status)
        {
            return_code = rc;
            error_status = status;

            // Runs last because it reads both fields set above.
            CheckErrorDetail();

        }

        /// <summary>
        /// Rebuilds error_detail from the current return_code and error_status, overwriting any
        /// earlier text; each branch starts with the status in decimal inside brackets.
        /// </summary>
        public void CheckErrorDetail()
        {            

            switch (return_code)
            {
                case APDU_ERROR:
                    error_detail = "[" + error_status + "] : SCAPI error : " + GetSCAPIErrText(error_status);
                    break;
                case SCAPI_SCARD_FAILED:
                    // Prints the status as hexadecimal with the X format; for example 255 gives
                    // [255] : SCard error : 0xFF, and a negative int prints as its eight-digit
                    // two's-complement form.
                    error_detail = "[" + error_status + "] : SCard error : 0x" + string.Format("{0:X}", error_status);
                    break;
                case IRIS_API_ERROR:
                    // No lookup table exists for this layer, so the status appears twice, for
                    // example [7] : IRIS API error : 7.
                    error_detail = "[" + error_status + "] : IRIS API error : " + Convert.ToString(error_status);
                    break;
                case PB_API_ERROR:
                    error_detail = "[" + error_status + "] : PRECISE BIO API error : " + GetPBErrText(error_status);
                    break;
                case SAS_FAILED:
                    error_detail = "[" + error_status + "] : SAS error : " + GetSASErrText(error_status);
                    break;
                case APC_FAILED:
                    error_detail = "[" + error_status + "] : APC error : " + Convert.ToString(error_status);
                    break;
                // Catches 0, -3 and any value not listed, including positive return codes.
                default:
                    error_detail = "[" + error_status + "] : error : " + Convert.ToString(error_status);
                    break;
            }
        }

        /// <summary>
        /// Maps both SAS_STATUS_ and SW_ codes to text, returning UNKNOWN ERROR for anything
        /// unlisted. Two texts repeat, KEY NOT AVAILABLE and PKI VERIFY FAILED, so the bracketed
        /// number in error_detail, not the text, tells those codes apart.
        /// </summary>
        public string GetSASErrText(int status)
        {

            // Every path through the switch, default included, assigns errText, so the empty start
            // value is never returned.
            string errText = "";
            switch (status)
            {
                // The short constants widen to int; the SW_ values such as 0x6F02 stay
                // positive because they are below 0x8000.
                case SAS_STATUS_REQUEST_FAILED:
                    errText = "REQUEST FAILED";
                    break;
                case SAS_STATUS_INVALID_MESSAGE:
                    errText = "INVALID MESSAGE";
                    break;
                case SAS_STATUS_ALGO_NOT_AVAILABLE:
                    errText = "ALGORITHM NOT AVAILABLE";
                    break;
                case SAS_STATUS_KEY_NOT_AVAILABLE:
                    errText = "KEY NOT AVAILABLE";
                    break;
                case SW_WRONG_ALGORITHM:
                    errText = "WRONG ALGORITHM";
                    break;
                case SW_WRONG_RANDOM:
                    errText = "WRONG RANDOM";
                    break;
                case SW_WRONG_SAM_TYPE:
                    errText = "WRONG SAM TYPE";
                    break;
                case SW_SEED_LOCKED:
                    errText = "SEED LOCKED";
                    break;
                case SW_SEED_NOT_LOCKED:
                    errText = "SEED NOT LOCKED";
                    break;
                case SW_RANDOM_NOT_AVAILABLE:
                    errText = "RANDOM NOT AVAILABLE";
                    break;
                case SW_NOT_AVAILABLE:
                    errText = "NOT AVAILABLE";
                    break;
                case SW_NOT_SUPPORTED:
                    errText = "NOT SUPPORTED";
                    break;
                case SW_KEY_NOT_AVAILABLE:
                    errText = "KEY NOT AVAILABLE";
                    break;
                case SW_KEY_INCORRECT:
                    errText = "KEY INCORRECT";
                    break;
                case SW_GEN_PKI_KEY_FAILED:
                    errText = "GEN PKI KEY FAILED";
                    break;
                case SW_SIGN_FAILED:
                    errText = "PKI SIGN FAILED";
                    break;
                case SW_VERIFY_FAILED:
                    errText = "PKI VERIFY FAILED";
                    break;
                case SW_NOT_MATCH:
                    errText = "NOT MATCH";
                    break;
                case SW_LOADFILE_NOT_AVAILABLE:
                    errText = "LOADFILE NOT AVAILABLE";
                    break;
                case SW_INSTALL_NOT_AVAILABLE:
                    errText = "INSTALL NOT AVAILABLE";
                    break;
                case SW_APP_NOT_AVAILABLE:
                    errText = "APP NOT AVAILABLE";
                    break;
                case SW_PIN_NOT_AVAILABLE:
                    errText = "PIN NOT AVAILABLE";
                    break;
                case SW_CARD_NOT_SUPPORTED:
                    errText = "CARD NOT SUPPORTED";
                    break;
                case SW_NOT_ENABLED:
                    errText = "NOT ENABLED";
                    break;
                case SAS_STATUS_AUTHEN_FAILED:
                    errText = "AUTHENTICATE TO SAS FAILED";
                    break;
                case SAS_STATUS_VERIFY_FAILED:
                    errText = "PKI VERIFY FAILED";
                    break;
                default:
                    errText = "UNKNOWN ERROR";
                    break;
            }
            return errText;
        }

        /// <summary>
        /// Checks the listed codes first: 51 gives VALIDATE SCORE INSUFFICIENT and 52 to 54 give
        /// the internal-error text.
        /// </summary>
        public string GetPBErrText(int status)
        {

            string errText = "";
            switch (status)
            {
                case PB_VALIDATE_SCORE_INSUFFICIENT:
                    errText = "VALIDATE SCORE INSUFFICIENT";
                    break;
                case PB_E_STORE_BIO_HEADER_FAILED:
                case PB_E_STORE_REF_DATA_FAILED:
                case PB_E_FINALIZE_FAILED:
                    errText = "PRECISE BIO API INTERNAL ERROR";
                    break;
                default:
                    // Only statuses missing from the cases above reach this range test: 1 or 21
                    // gives PRECISE BIO API INTERNAL ERROR, while 0, 22 to 50, 55 and above, and
                    // negatives give UNKNOWN ERROR.
                    if ((status >= PB_E_INTERNAL_MIN) && (status <= PB_E_INTERNAL_MAX))
                    {
                        errText = "PRECISE BIO API INTERNAL ERROR";
                    }
                    else
                    {
                        errText = "UNKNOWN ERROR";
                    }
                    break;
            }
            return errText;
        }

        /// <summary>
        /// Maps the decimal SCAPI status codes to text; CheckErrorDetail calls it only when the
        /// return code is -1. Cases are grouped by the thousands and hundreds digits of the code,
        /// and any unlisted status gives UNKNOWN ERROR.
        /// </summary>
        public string GetSCAPIErrText(int status)
        {

            string errText = "";
            switch (status)
            {
                case SCAPI_STATUS_INCORRECT_PIN:
                    errText = "PIN INCORRECT";
                    break;
                case SCAPI_STATUS_PIN_CURRENTLY_BLOCKED:
                    errText = "PIN CURRENTLY BLOCKED";
                    break;
                case SCAPI_STATUS_NO_PERMIT_FROM_CARD_HOLDER:
                    errText = "NO PERMISSION FROM CARD HOLDER";
                    break;
                case SCAPI_STATUS_NOT_FP_AUTHORIZE:
                    errText = "CURRENTLY PIN2 AUTHORIZE IS NOT FINGER PRINT";
                    break;
                case SCAPI_STATUS_NOT_PIN_AUTHORIZE:
                    errText = "CURRENTLY PIN2 AUTHORIZE IS NOT NUMBERIC";
                    break;
                case SCAPI_STATUS_PINBOX_OBJ_ERROR:
                    errText = "PINBOX OBJECT ERROR";
                    break;
                case SCAPI_STATUS_NEW_PIN_NOT_MATCH:
                    errText = "NEW PIN NOT MATCH";
                    break;
                case SCAPI_STATUS_AUTHENTICATION_FAILED:
                    errText = "AUTHENTICATE FAILED";
                    break;
                case SCAPI_STATUS_KEY_CURRENTLY_BLOCKED:
                    errText = "KEY CURRENTLY BLOCKED";
                    break;

                // 9001 sits among the 1000s here; switch case order does not change which text a
                // status gets.
                case SCAPI_STATUS_NO_LICENSE_MANAGER:
                    errText = "NO LICENSE MANAGER";
                    break;

                case SCAPI_STATUS_APPLICATION_NOT_EXIST:
                    errText = "APPLICATION NOT EXIST";
                    break;
                case SCAPI_STATUS_APPLICATION_INVALIDATED:
                    errText = "APPLICATION INVALID";
                    break;
                case SCAPI_STATUS_SAME_OR_UNKNOWN_OR_INAPPROPIATE_STATUS:
                    errText = "INAPPROPIATE STATUS";
                    break;

                case SCAPI_STATUS_NO_PERMISSION:
                    errText = "NO PERMISSION";
                    break;
                case SCAPI_STATUS_SECURITY_STATUS_NOT_SATISFIED:
                    errText = "SECURITY STATUS NOT SATISFIED";
                    break;
                case SCAPI_STATUS_CONDITION_NOT_SATISFIED:
                    errText = "CONDITION NOT SATISFIED";
                    break;

                case SCAPI_STATUS_FUNCTION_NOT_SUPPORT:
                    errText = "FUNCTION NOT SUPPORT";
                    break;
                case SCAPI_STATUS_INPUT_INCORRECT:
                    errText = "INPUT INCORRECT";
                    break;
                case SCAPI_STATUS_WRONG_OPTION:
                    errText = "WRONG OPTION";
                    break;
                case SCAPI_STATUS_REFERENCE_DATA_INVALID:
                    errText = "REFERENCE DATA INVALID";
                    break;
                case SCAPI_STATUS_REFERENCE_DATA_NOT_FOUND:
                    errText = "REFERENCE DATA NOT FOUND";
                    break;
                case SCAPI_STATUS_CARD_LOCKED:
                    errText = "CARD IS LOCKED";
                    break;

                case SCAPI_STATUS_IDCARD_INTERNAL_ERROR:
                    errText = "IDCARD INTERNAL ERROR";
                    break;
                case SCAPI_STATUS_IDCARD_UNKNOWN_ERROR:
                    errText = "IDCARD UNKNOWN ERROR";
                    break;

                case SCAPI_STATUS_UNKNOWN_READER:
                    errText = "UNKNOWN READER";
                    break;
                case SCAPI_STATUS_NO_CARD_PRESENT:
                    errText = "NO CARD PRESENT";
                    break;
                case SCAPI_STATUS_READER_NOT_OPEN_YET:
                    errText = "READER NOT OPEN";
                    break;
                case SCAPI_STATUS_UNKNOWN_CARD_TYPE:
                    errText = "UNKNOWN CARD TYPE";
                    break;

                case SCAPI_STATUS_SYSTEM_CANCELLED:
                    errText = "SYSTEM CANCELLED";
                    break;
                case SCAPI_STATUS_COMMUNICATION_ERROR:
                    errText = "COMMUNICATION ERROR";
                    break;

                default:
                    errText = "UNKNOWN ERROR";
                    break;
            }
            return errText;
        }
    }
}
