/*
 * Turns one fixed-width record string into text fields for a first-name change and a last-name
 * change. setData slices the string at hard-coded offsets and trims the free-text slices. It turns
 * '#' into spaces in the two description slices and passes each 8-character date slice to
 * Utils.Tools.getDateTH.
 */
using System;

namespace SELLEZOLibrary.Model.privative
{
    public class RenameModel
    {
        private string version1;
        private String ChangeFNameNo1;
        private String ChangeFNameRCodeDesc1;
        private String ChangeFNameDate1;
        private String ChangeFName1;
        private String ChangeLNameNo1;
        private String ChangeLNameRCodeDesc1;
        private String ChangeLNameDate1;
        private String ChangeLName1;
        private String date_update1;

        public string version { get => version1; set => version1 = value; }
        public string ChangeFNameNo { get => ChangeFNameNo1; set => ChangeFNameNo1 = value; }
        public string ChangeFNameRCodeDesc { get => ChangeFNameRCodeDesc1; set => ChangeFNameRCodeDesc1 = value; }
        public string ChangeFNameDate { get => ChangeFNameDate1; set => ChangeFNameDate1 = value; }
        public string ChangeFName { get => ChangeFName1; set => ChangeFName1 = value; }
        public string ChangeLNameNo { get => ChangeLNameNo1; set => ChangeLNameNo1 = value; }
        public string ChangeLNameRCodeDesc { get => ChangeLNameRCodeDesc1; set => ChangeLNameRCodeDesc1 = value; }
        public string ChangeLNameDate { get => ChangeLNameDate1; set => ChangeLNameDate1 = value; }
        public string ChangeLName { get => ChangeLName1; set => ChangeLName1 = value; }
        public string date_update { get => date_update1; set => date_update1 = value; }

        /// <summary>
        /// Needs datas of at least 506 characters, since the last slice covers 498 to 505; shorter
        /// input makes Substring throw ArgumentOutOfRangeException. The two name blocks share one
        /// layout, starting at 4 and 123: 11 characters of number, 40 of description, 8 of date, 60
        /// of name. Characters 242 to 497 are not read.
        /// </summary>
        public void setData(String datas){
            version = datas.Substring(0, 4);
            ChangeFNameNo = datas.Substring(4, 11).Trim();
            ChangeFNameRCodeDesc = datas.Substring(15, 40).Replace("#"," ").Trim();
            ChangeFNameDate = Utils.Tools.getDateTH(datas.Substring(55,8));
            ChangeFName = datas.Substring(63,60).Trim();
            ChangeLNameNo = datas.Substring(123,11).Trim();
            ChangeLNameRCodeDesc = datas.Substring(134,40).Replace("#", " ").Trim();
            ChangeLNameDate = Utils.Tools.getDateTH(datas.Substring(174, 8));
            ChangeLName = datas.Substring(182, 60).Trim();
            date_update = Utils.Tools.getDateTH(datas.Substring(498, 8));
        }
    }
}
