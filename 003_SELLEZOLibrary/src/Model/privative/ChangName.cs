/*
 * Parses one fixed-width record of marriage and divorce details. setData turns the raw bytes into
 * a string with Tools.bin2str, cuts each field out at a hard-coded offset and stores it in a
 * private property. Only the name is cleaned up, and the three date slices go through
 * Tools.getDateTH.
 */
using System;
using SELLEZOLibrary.Utils;

namespace SELLEZOLibrary.Model.privative
{
    class ChangName
    {
        /// <summary>
        /// Every backing field stays null until setData runs, and the properties are private, so
        /// only code inside this class can read the parsed values.
        /// </summary>
        private string _version;
        private string _marry_pid;
        private string _marry_name;
        private string _marry_date;
        private string _marry_document;
        private string _marry_location;
        private string _divorce_date;
        private string _divorce_document;
        private string _divorce_location;
        private string _date_update;

        private string version
        {
            get { return _version; } set { _version = value; }
        }
        private string marry_pid
        {
            get { return _marry_pid; } set { _marry_pid = value; }
        }
        private string marry_name
        {
            get { return _marry_name; } set { _marry_name = value; }
        }
        private string marry_date
        {
            get { return _marry_date; } set { _marry_date = value; }
        }
        private string marry_document
        {
            get { return _marry_document; } set { _marry_document = value; }
        }
        private string marry_location
        {
            get { return _marry_location; } set { _marry_location = value; }
        }
        private string divorce_date
        {
            get { return _divorce_date; } set { _divorce_date = value; }
        }
        private string divorce_document
        {
            get { return _divorce_document; } set { _divorce_document = value; }
        }
        private string divorce_location
        {
            get { return _divorce_location; } set { _divorce_location = value; }
        }
        private string date_update
        {
            get { return _date_update; } set { _date_update = value; }
        }

        public void setData(byte[] datax)
        {
            string datas = Tools.bin2str(datax);

            // The offsets run back to back from 0 to 243, with widths 4, 13, 80, 8, 15, 50, 8, 15
            // and 50, so widening one field means shifting every later offset.
            version = datas.Substring(0, 4);
            marry_pid = datas.Substring(4, 13);
            // Padding '#' characters become spaces and the ends are trimmed, so "AB#CD####"
            // becomes "AB CD".
            marry_name = datas.Substring(17, 80).Replace("#", " ").Trim();
            marry_date = Tools.getDateTH(datas.Substring(97, 8));

            marry_document = datas.Substring(105, 15);
            marry_location = datas.Substring(120, 50);
            divorce_date = Tools.getDateTH(datas.Substring(170, 8));

            divorce_document = datas.Substring(178, 15);
            divorce_location = datas.Substring(193, 50);
            // This read skips characters 243 to 498 and ends at 507, so the decoded string must be
            // at least 507 characters long or Substring throws ArgumentOutOfRangeException.
            date_update = Tools.getDateTH(datas.Substring(499, 8));
        }
    }
}
