/*
 * Slices one fixed-width record string into address, religion, nationality and parent fields by
 * character offset, and exposes each slice as a string property. setData fills every property in
 * one pass. Until it runs, all properties are null. Identifier fields get spaces inserted, text
 * fields are trimmed, and the two date fields are formatted through Tools.getDateTH.
 */
using SELLEZOLibrary.Utils;
using System;

namespace SELLEZOLibrary.Model.privative
{
    public class RegistrationModel
    {

        string _version;
        string _houseID;
        string _address;
        string _rcode;
        string _nationality;
        string _religion;
        string _father_cardID;
        string _father_name;
        string _father_nationality;
        string _mother_cardID;
        string _mother_name;
        string _mother_nationality;
        string _dateIn;
        string _dateUpdate;

        public string version
        {
            get
            {
                return _version;
            }

            set
            {
                _version = value;
            }
        }
        public string hid
        {
            get
            {
                return _houseID;
            }

            set
            {
                _houseID = value;
            }
        }
        public string address
        {
            get
            {
                return _address;
            }

            set
            {
                _address = value;
            }
        }
        public string rcode
        {
            get
            {
                return _rcode;
            }

            set
            {
                _rcode = value;
            }
        }
        public string nation
        {
            get
            {
                return _nationality;
            }

            set
            {
                _nationality = value;
            }
        }
        public string religion
        {
            get
            {
                return _religion;
            }

            set
            {
                _religion = value;
            }
        }
        public string f_pid
        {
            get
            {
                return _father_cardID;
            }

            set
            {
                _father_cardID = value;
            }
        }
        public string f_name
        {
            get
            {
                return _father_name;
            }

            set
            {
                _father_name = value;
            }
        }
        public string f_nation
        {
            get
            {
                return _father_nationality;
            }

            set
            {
                _father_nationality = value;
            }
        }
        public string m_pid
        {
            get
            {
                return _mother_cardID;
            }

            set
            {
                _mother_cardID = value;
            }
        }
        public string m_name
        {
            get
            {
                return _mother_name;
            }

            set
            {
                _mother_name = value;
            }
        }
        public string m_nation
        {
            get
            {
                return _mother_nationality;
            }

            set
            {
                _mother_nationality = value;
            }
        }
        public string date_in
        {
            get
            {
                return _dateIn;
            }

            set
            {
                _dateIn = value;
            }
        }
        public string date_update
        {
            get
            {
                return _dateUpdate;
            }

            set
            {
                _dateUpdate = value;
            }
        }


        /// <summary>
        /// Reads fixed offsets only, so datas must hold at least 753 characters (the last slice is
        /// 8 characters at 745), or Substring throws ArgumentOutOfRangeException. Slices run back
        /// to back from 0 to 489, then skip to 745.
        /// </summary>
        public void setData(string datas)
        {
            this.version = datas.Substring(0, 4);
            // The second Insert index counts the space added by the first, giving groups of 4, 6
            // and 1: "12345678901" becomes "1234 5678901" and then "1234 567890 1".
            this.hid = datas.Substring(4, 11).Insert(4, " ").Insert(11, " ");
            // The '#' separators become spaces, then one pass turns each pair of spaces into one
            // before trimming.
            this.address = datas.Substring(15, 160).Replace("#", " ").Replace("  ", " ").Trim();
            this.rcode = datas.Substring(175, 40).Trim();
            this.nation = datas.Substring(215, 20).Trim();
            this.religion = datas.Substring(235, 20).Trim();
            // Each Insert index counts the spaces already added, so 13 characters split 1-4-5-2-1:
            // "1234567890123" becomes "1 2345 67890 12 3". Nothing is trimmed first, so padding
            // shifts the groups.
            this.f_pid = datas.Substring(255, 13).Insert(1, " ").Insert(6, " ").Insert(12, " ").Insert(15, " ");
            this.f_name = datas.Substring(268, 80).Replace("#", " ").Trim();
            this.f_nation = datas.Substring(348, 20).Trim();
            // Same layout as the father block, 113 characters further on: 13 for the ID, 80 for
            // the name and 20 for the nationality.
            this.m_pid = datas.Substring(368, 13).Insert(1, " ").Insert(6, " ").Insert(12, " ").Insert(15, " ");
            this.m_name = datas.Substring(381, 80).Replace("#", " ").Trim();
            this.m_nation = datas.Substring(461, 20).Trim();
            // getDateTH takes an 8-character yyyyMMdd slice and yields an empty string when the
            // text does not parse as a date.
            this.date_in = Tools.getDateTH(datas.Substring(481, 8));
            this.date_update = Tools.getDateTH(datas.Substring(745, 8));
        }



    }
}
