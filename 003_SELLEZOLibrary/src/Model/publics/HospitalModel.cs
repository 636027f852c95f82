/*
 * Maps a fixed-width text record onto string properties. setData slices consecutive fields, each
 * starting where the previous one ends, from offset 0 to 501, and sends the three date fields
 * through Tools.getDateTH.
 */
using System;
using SELLEZOLibrary.Utils;

namespace SELLEZOLibrary.Model.publics
{
    public class HospitalModel
    {
        public String version { get; set; }
        public String NHSO_Privilege { get; set; }
        public String NHSO_SubPrivilege { get; set; }
        public String NHSO_Hospital1 { get; set; }
        public String NHSO_Hospital2 { get; set; }
        public String NHSO_Pay { get; set; }
        public String NHSO_IssueDate { get; set; }
        public String NHSO_ExpireDate { get; set; }
        public String NHSO_Update { get; set; }
        public String NHSO_Change { get; set; }
        public String NHSO_CardID { get; set; }
        public String NHSO_CCCode { get; set; }
        public String NHSO_CCDesc { get; set; }
        public String NHSO_MainINSCLCode { get; set; }
        public String NHSO_SubINSCLCode { get; set; }
        public String NHSO_HMainCode { get; set; }
        public String NHSO_HSubCode { get; set; }
        public String NHSO_HMainOPCode { get; set; }
        public String NHSO_HMainOPDesc { get; set; }




        /// <summary>
        /// Fields are not trimmed, so padding stays in each value. A string shorter than 501
        /// characters makes Substring throw ArgumentOutOfRangeException, which reaches the caller
        /// because nothing here catches it. Properties set before that point keep their new values.
        /// </summary>
        public void setData(String datas)
        {
            version = datas.Substring(0, 4);
            NHSO_Privilege = datas.Substring(4, 60);
            NHSO_SubPrivilege = datas.Substring(64, 100);
            NHSO_Hospital1 = datas.Substring(164, 80);
            NHSO_Hospital2 = datas.Substring(244, 80);
            NHSO_Pay = datas.Substring(324, 1);
            // Issue, expiry and update dates are the eight characters at offsets 325, 333 and 341,
            // each passed to Tools.getDateTH unchanged.
            NHSO_IssueDate = Tools.getDateTH(datas.Substring(325, 8));
            NHSO_ExpireDate =  Tools.getDateTH(datas.Substring(333, 8));
            NHSO_Update =  Tools.getDateTH(datas.Substring(341, 8));
            NHSO_Change = datas.Substring(349, 1);
            NHSO_CardID = datas.Substring(350, 15);
            NHSO_CCCode = datas.Substring(365, 4);
            NHSO_CCDesc = datas.Substring(369, 20);
            NHSO_MainINSCLCode = datas.Substring(389, 3);
            NHSO_SubINSCLCode = datas.Substring(392, 2);
            NHSO_HMainCode = datas.Substring(394, 9);
            NHSO_HSubCode = datas.Substring(403, 9);
            NHSO_HMainOPCode = datas.Substring(412, 9);
            NHSO_HMainOPDesc = datas.Substring(421, 80);
        }
    }
}
