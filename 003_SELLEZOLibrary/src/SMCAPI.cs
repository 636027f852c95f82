/*
 * Wraps the reader library's native calls into methods that open a reader, select a card applet,
 * read identity fields, verify a PIN, run a card match step and read the full population block.
 * Each card operation first selects the applet it needs, because a previous call may have left
 * another applet selected. Non-success native results become SELLEZOException with the result code
 * and status word. Any other exception is rewrapped with its message, while existing
 * SELLEZOException instances are rethrown as they are. The atr, atr_len and laser fields are
 * output buffers that OpenReader and CheckAuthen fill as side effects.
 */
using SELLEZOLibrary.Model;
using SELLEZOLibrary.Model.privative;
using SELLEZOLibrary.Model.publics;
using SELLEZOLibrary.Utils;
using System;
using System.Collections.Generic;
using System.Globalization;

namespace SELLEZOLibrary
{
    /// <summary>
    /// Wraps the card-reader native calls, turning every non-success result into an SELLEZOException
    /// that carries the result code and the status word or length the call returned.
    /// </summary>
    public class SMCAPI : SCAPI_COM
    {
        /// <summary>
        /// A space-filled buffer that GetCardStatus writes the ATR into. OpenReader trims it
        /// afterwards, and atr_len receives the length the native call reports.
        /// </summary>
        public string atr = new string(' ', 100);
        public int atr_len = 0;
        /// <summary>
        /// A 20-character buffer that GetInfoADM fills during CheckAuthen. It keeps its value
        /// between calls.
        /// </summary>
        public string laser = new string(' ', 20);

        public SMCAPI()
        {

        }

        #region action window

        #region Reader
        /// <summary>
        /// The native call fills a 300-character buffer with entries made of a two-digit length
        /// followed by that many characters of name. For example, "05Alpha07Reader2" yields
        /// ["Alpha", "Reader2"]. Any parse or Substring failure ends the loop, and the names
        /// already collected are kept.
        /// </summary>
        public string[] ListReader()
        {
            try
            {
                string szListDeviceBuf = new string(' ', 300);

                List<string> m_reader = new List<string>();
                int iLength = 0;
                int iResult = SCAPI_COM.ListReader(ref szListDeviceBuf, ref iLength);

                if (iResult != SCAPI_SUCCESS)
                {
                    // On failure the reported length is passed as the second code, in place of a
                    // status word.
                    throw new SELLEZOException(iResult, iLength);
                }

                szListDeviceBuf = szListDeviceBuf.Trim();
                while (szListDeviceBuf.Length != 0)
                {
                    try
                    {
                        int n = Int32.Parse(szListDeviceBuf.Substring(0, 2));
                        m_reader.Add(szListDeviceBuf.Substring(2, n));
                        n = n + 2;
                        szListDeviceBuf = szListDeviceBuf.Substring(n);
                    }
                    catch
                    {
                        szListDeviceBuf = "";
                    }
                }
                return m_reader.ToArray();
            }
            catch (SELLEZOException ex)
            {
                // Rethrown directly so the general catch below does not wrap a SELLEZOException a
                // second time.
                throw ex;
            }
            catch (Exception ex)
            {
                throw new SELLEZOException(ex.Message);
            }
        }

        /// <summary>
        /// Opens the named reader, then asks for the card status, which fills atr and atr_len. It
        /// returns the attempt value from that status call, not anything from the open call.
        /// </summary>
        public int OpenReader(string reader)
        {
            try
            {
                int sw = 0;
                int iResult = SCAPI_COM.OpenReader(ref reader, ref sw);
                if (iResult != SCAPI_SUCCESS)
                {
                    throw new SELLEZOException(iResult, sw);
                }
                int attempt = 0;
                // Reset because OpenReader may have written sw, and the status call reuses it as
                // an output.
                sw = 0;
                int card_type = 100;
                iResult = SCAPI_COM.GetCardStatus(ref atr, ref atr_len, card_type, ref attempt, ref sw);
                if (iResult != SCAPI_SUCCESS)
                {
                    throw new SELLEZOException(iResult, sw);
                }
                atr = atr.Trim();

                return attempt;
            }
            catch (SELLEZOException ex)
            {
                throw ex;
            }
            catch (Exception ex)
            {
                throw new SELLEZOException(ex.Message);
            }
        }
        #endregion

        #region application

        #region APDU
        /// <summary>
        /// Turns a hex string into bytes two characters at a time. For example, "A000" becomes
        /// {0xA0, 0x00}. An odd final character is dropped by the integer division, non-hex text
        /// throws FormatException, and both reach the caller as SELLEZOException.
        /// </summary>
        private void SelectApplet(string aid_str)
        {
            try
            {
                byte[] aid = new byte[aid_str.Length / 2];
                for (int i = 0; i < aid.Length; i++)
                {
                    var hexadecimal = aid_str.Substring(i * 2, 2);
                    aid[i] = byte.Parse(hexadecimal, NumberStyles.HexNumber, CultureInfo.InvariantCulture);
                }
                int sw = 0;
                // The native call takes a reference to the first element plus the length. An empty
                // AID string makes aid[0] throw IndexOutOfRangeException, which the catch below
                // wraps.
                Int16 iResult = SCAPI_COM.SelectApplet(ref aid[0], aid.Length, ref sw);
                if (iResult != SCAPI_SUCCESS)
                {
                    throw new SELLEZOException(iResult, sw);
                }
            }
            catch (SELLEZOException ex)
            {
                throw ex;
            }
            catch (Exception ex)
            {
                throw new SELLEZOException(ex.Message);
            }
        }
        #endregion

        #region POP card
        /// <summary>
        /// The ID number is 13 characters at offset 4 of the MOI applet; long.Parse throws on
        /// non-digits, which becomes an SELLEZOException.
        /// </summary>
        public long ReadPID()
        {
            try
            {
                // The ID is read from the MOI applet, so it is selected here even if an ADM
                // operation ran just before.
                SelectApplet(SCAPI_COM.MOI_AID);

                int iSw1Sw2 = 0;
                string data = new string(' ', 13);
                int iResult = SCAPI_OPE.ReadData(DATA_BLOCK_MOI_1,
                    4,
                    13,
                    ref data,
                    ref iSw1Sw2);

                if (iResult != SCAPI_SUCCESS)
                {
                    throw new SELLEZOException(iResult, iSw1Sw2);
                }

                // long.Parse accepts surrounding spaces in the 13-character buffer. A leading zero
                // is lost in the returned number.
                return long.Parse(data);

            }
            catch (SELLEZOException ex)
            {
                throw ex;
            }
            catch (Exception ex)
            {
                throw new SELLEZOException(ex.Message);
            }
        }


        /// <summary>
        /// Reads 100 characters at offset 17 of the MOI block and joins the first four
        /// '#'-separated parts into one display name.
        /// </summary>
        public string ReadName()
        {
            try
            {
                SelectApplet(SCAPI_COM.MOI_AID);

                int iSw1Sw2 = 0;
                string data = new string(' ', 100);
                int iResult = SCAPI_OPE.ReadData(DATA_BLOCK_MOI_1,
                    17,
                    100,
                    ref data,
                    ref iSw1Sw2);

                if (iResult != SCAPI_SUCCESS)
                {
                    throw new SELLEZOException(iResult, iSw1Sw2);
                }

                string[] names = data.Split('#');
                // Parts 0 and 1 are joined with no space, and parts 2 and 3 follow after single
                // spaces. "Mr.#John##Smith" gives "Mr.John  Smith". With fewer than four parts,
                // the indexing throws and the error is wrapped.
                data = names[0].Trim() + names[1].Trim() + " " + names[2].Trim() + " " + names[3].Trim();
                return data;

            }
            catch (SELLEZOException ex)
            {
                throw ex;
            }
            catch (Exception ex)
            {
                throw new SELLEZOException(ex.Message);
            }
        }


        //card info
        public string ReadCID()
        {
            try
            {
                // Card info comes from the ADM applet. Only card_id is returned; the expiry,
                // approval, vendor and issue outputs are discarded.
                SelectApplet(SCAPI_COM.ADM_AID);

                string card_id = new string(' ', 16);
                string card_exp_date = new string(' ', 20);
                string card_approve_info = new string(' ', 20);
                string card_vendor_id = new string(' ', 20);
                string card_issue_date = new string(' ', 20);
                int iSW1SW2 = 0;

                int iResult = SCAPI_COM.GetCardInfo(ref card_id, ref card_exp_date, ref card_approve_info,
                    ref card_vendor_id, ref card_issue_date, ref iSW1SW2);

                if (iResult != SCAPI_SUCCESS)
                {
                    throw new SELLEZOException(iResult, iSW1SW2);                    
                }

                // Returned as the 16-character buffer the native call wrote, without trimming.
                return card_id;

            }
            catch (SELLEZOException ex)
            {
                throw ex;
            }
            catch (Exception ex)
            {
                throw new SELLEZOException(ex.Message);
            }
        }

        public int CheckAuthen()
        {
            try
            {
                SelectApplet(SCAPI_COM.ADM_AID);

                string card_csn = new string(' ', 20);
                int flag = 0;
                int persolization = 0;
                int sw = 0;
                // Besides the returned personalization value, this call writes into the laser
                // field.
                int iResult = SCAPI_OPE.GetInfoADM(ref card_csn, ref flag, ref persolization, ref laser, ref sw);

                if (iResult != SCAPI_SUCCESS)
                {
                    throw new SELLEZOException(iResult, sw);
                }
                return persolization;
            }
            catch (SELLEZOException ex)
            {
                throw ex;
            }
            catch (Exception ex)
            {
                throw new SELLEZOException(ex.Message);
            }
        }

        public int AuthenPIN()
        {
            try
            {
                SelectApplet(SCAPI_COM.ADM_AID);

                int retryCount = 0;
                int sw = 0;
                // Verifies PIN 2 against the MOI shared data, using the ADM applet selected above.
                int iResult = SCAPI_OPE.VerifyPIN(SCAPI_OPE.PIN_ID_2, SHARE_DATA_MOI, ref retryCount, ref sw);

                // Returns 0 on success and also when the status is "no permit from card holder".
                // It returns the remaining retry count on an incorrect PIN, and throws on any
                // other status.
                if ((iResult != SCAPI_SUCCESS) && (sw != SELLEZOException.SCAPI_STATUS_NO_PERMIT_FROM_CARD_HOLDER))
                {
                    if (sw == SELLEZOException.SCAPI_STATUS_INCORRECT_PIN) { return retryCount; }
                    else
                    {
                        throw new SELLEZOException(iResult, sw);
                    }
                }

                return 0;
            }
            catch (SELLEZOException ex)
            {
                throw ex;
            }
            catch (Exception ex)
            {
                throw new SELLEZOException(ex.Message);
            }
        }

        public string CheckCardAuthen(string server_key)
        {
            try
            {
                SelectApplet(SCAPI_COM.ADM_AID);

                // The key's characters are sent as their hex text, so the input length doubles.
                // The output buffer below is sized to match.
                string cl_data = Bin2Str(server_key);
                int cl_data_len = cl_data.Length;
                string cl_out = new string(' ', cl_data_len);
                int cl_out_len = cl_out.Length;
                int result = 0;
                int sw = 0;
                // The first step asks the card for a 3DES encrypt match on the hex data. Its
                // cl_out result feeds the envelope call that follows.
                int iResult = SCAPI_OPE.GetMatchStatus(REQ_TYPE_3DES, REQ_MODE_ENCRYPT, ref cl_data, cl_data_len, ref cl_out, ref cl_out_len, ref result, ref sw); 

                if (iResult != SCAPI_SUCCESS)
                {
                    throw new SELLEZOException(iResult, sw);
                }
                if (result != MATCH_STATUS_MATCH) //ตรวจ 1 ตรงกัน 0 ไม่ตรงกัน
                {
                    throw new SELLEZOException("Not Match on Card");
                }

                string out_data = new string(' ', 225);
                int out_len = out_data.Length;

                // Reset so the status word from the match step cannot be mistaken for the envelope
                // call's status.
                sw = 0;
                iResult = SCAPI_SASM.EnvelopeGMSx(SAS_INT_AUTH_FPKEY_ADMIN, ref cl_out, cl_out_len, ref out_data, ref out_len, ref sw);

                if (iResult != SCAPI_SUCCESS)
                {
                    throw new SELLEZOException(iResult, sw);
                }

                // Returns the whole 225-character buffer. out_len is not used to cut it.
                return out_data;

            }
            catch (SELLEZOException ex)
            {
                throw ex;
            }
            catch (Exception ex)
            {
                throw new SELLEZOException(ex.Message);
            }
        }

        /// <summary>
        /// Writes each character's code as two uppercase hex digits, so "AB" becomes "4142" and
        /// '\n' becomes "0A". For a code above 0xFF, only the last two hex digits are kept: 0x141
        /// gives "41".
        /// </summary>
        public static string Bin2Str(string BinIn)
        {
            string result = "";

            char[] values = BinIn.ToCharArray();
            char letter;
            string letter_for;
            for (int i = 0; i < values.Length; i++)
            {
                letter = values[i];
                letter_for = "0" + ((int)letter).ToString("X");
                result += letter_for.Substring(letter_for.Length - 2, 2);
            }
            return result;
        }
        #endregion

        #endregion

        #region POP data
        /// <summary>
        /// Reads the whole 5690-character block from offset 0 and leaves parsing to PeopleData.setData;
        /// AllInfo is not used here.
        /// </summary>
        public PeopleData getPop(bool AllInfo = false)
        {
            // Only the applet selection sits in the try, and the catch just rethrows. A failure
            // inside setData reaches the caller as its original exception type.
            try { SelectApplet(SCAPI_COM.MOI_AID); }
            catch (SELLEZOException ex) { throw ex; }

            string popData = new string(' ', 5690);
            int sw1sw2 = 0;

            // Reads the whole 5690-character MOI block in one call, starting at offset 0.
            int result = SCAPI_OPE.ReadData(DATA_BLOCK_MOI_1, 0, 5690, ref popData, ref sw1sw2);

            if (result != SCAPI_SUCCESS)
            {
                // Throws the generic failure code instead of the native result, keeping the status
                // word.
                throw new SELLEZOException(SELLEZOException.SCAPI_FAILED, sw1sw2);
            }

            PeopleData p = new PeopleData();
            p.setData(popData);
            return p;
        }
        #endregion

        #endregion
    }
}
