/*
 * Turns one fixed-width record string into display-ready text fields. setData cuts the string at
 * hard-coded offsets. It sends the two 150-character address blocks, split on '#', to
 * Utils.Tools.getAddress, and the 8-character date slices to Utils.Tools.getDateTH. It stores the
 * results through the public properties, which only wrap the private backing fields.
 */
using System;

namespace SELLEZOLibrary.Model.privative
{
    public class BirthModel
    {
        private String Version;
        private String brith_location1;
        private String date_birth1;
        private String birth_in_house1;
        private String date_in_house1;
        private String infomer_pid1;
        private String infomer_name1;
        private String infomer_relation1;
        private String office_registration1;
        private String registrar_name1;
        private String date_update1;

        public string version { get => Version; set => Version = value; }
        public string brith_location { get => brith_location1; set => brith_location1 = value; }
        public string date_birth { get => date_birth1; set => date_birth1 = value; }
        public string birth_in_house { get => birth_in_house1; set => birth_in_house1 = value; }
        public string date_in_house { get => date_in_house1; set => date_in_house1 = value; }
        public string infomer_pid { get => infomer_pid1; set => infomer_pid1 = value; }
        public string infomer_name { get => infomer_name1; set => infomer_name1 = value; }
        public string infomer_relation { get => infomer_relation1; set => infomer_relation1 = value; }
        public string office_registration { get => office_registration1; set => office_registration1 = value; }
        public string registrar_name { get => registrar_name1; set => registrar_name1 = value; }
        public string date_update { get => date_update1; set => date_update1 = value; }

        /// <summary>
        /// Needs datas of at least 827 characters, because the last slice starts at 819 and is 8
        /// long; shorter input makes Substring throw ArgumentOutOfRangeException. Characters 563 to
        /// 818 are not read.
        /// </summary>
        public void setData(String datas)
        {
            version = datas.Substring(0, 4);
            brith_location = Utils.Tools.getAddress(datas.Substring(4, 150).Split('#'));
            date_birth = Utils.Tools.getDateTH(datas.Substring(154, 8));
            birth_in_house = Utils.Tools.getAddress(datas.Substring(162, 150).Split('#'));
            date_in_house = Utils.Tools.getDateTH(datas.Substring(312, 8));
            // Takes 13 characters and inserts four spaces, each index counted in the already
            // lengthened string: 1234567890123 becomes 1 2345 67890 12 3.
            infomer_pid = datas.Substring(320, 13).Insert(1, " ").Insert(6, " ").Insert(12, " ").Insert(15," ");
            // Turns '#' into spaces, then replaces each non-overlapping pair of spaces with one
            // and trims both ends.
            infomer_name = datas.Substring(333, 80).Replace("#", " ").Replace("  "," ").Trim();
            infomer_relation = datas.Substring(413, 30);
            office_registration = datas.Substring(443, 40);
            registrar_name = datas.Substring(483, 80);
            // The 80-character slice must hold at least three '#' marks, or indexing the split
            // throws IndexOutOfRangeException. Parts 0 and 1 are joined with no space, then parts
            // 2 and 3 follow with spaces, so A#B#C#D gives AB C D after trimming.
            registrar_name = (registrar_name.Split('#')[0] + registrar_name.Split('#')[1] + " " + registrar_name.Split('#')[2] + " " + registrar_name.Split('#')[3] + " ").Replace("  ", " ").Trim();
            date_update = Utils.Tools.getDateTH(datas.Substring(819, 8));
        }
    }
}
