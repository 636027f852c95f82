/*
 * Fills its properties from one fixed-width text record. setData reads contiguous fields from
 * offset 0 up to 530, keeps text fields untrimmed with their padding, and passes every
 * eight-character date field through Tools.getDateTH. It also reformats the 13-character
 * identifier with spaces. No exception is caught, so a record shorter than 530 characters makes
 * Substring throw out of setData after the earlier properties have been set.
 */
using SELLEZOLibrary.Utils;

namespace SELLEZOLibrary.Model.publics
{
    public class SoldierModel
    {
        public string version { get; set; }
        public string MOD_PID { get; set; }
        public string MOD_RegisDate { get; set; }
        public string MOD_AddrHNo { get; set; }
        public string MOD_AddrTT { get; set; }
        public string MOD_AddrAA { get; set; }
        public string MOD_AddrCC { get; set; }
        public string MOD_SelectYear { get; set; }
        public string MOD_SelectType { get; set; }
        public string MOD_SelectResult { get; set; }
        public string MOD_StdID { get; set; }
        public string MOD_StdLv { get; set; }
        public string MOD_StdYear { get; set; }
        public string MOD_StdDocNo { get; set; }
        public string MOD_StdDocNoDate { get; set; }
        public string MOD_InGroupDate { get; set; }
        public string MOD_Department { get; set; }
        public string MOD_Rank { get; set; }
        public string MOD_Logo { get; set; }
        public string MOD_Group { get; set; }
        public string MOD_Unit2_3 { get; set; }
        public string MOD_Unit5 { get; set; }
        public string MOD_CallDate { get; set; }
        public string MOD_CallResult { get; set; }
        public string MOD_BodyChkDate { get; set; }
        public string MOD_BodyChkResult { get; set; }
        public string MOD_ReserveType { get; set; }
        public string MOD_Reserve1Date { get; set; }
        public string MOD_Reserve2Date { get; set; }
        public string MOD_Reserve3Date { get; set; }
        public string MOD_RetireDate { get; set; }
        public string MOD_Update { get; set; }

        /// <summary>
        /// Offsets are fixed, and each field starts where the previous one ends; for example the
        /// four 30-character address parts sit at 25, 55, 85 and 115.
        /// </summary>
        public void setData(string datas)
        {
            version = datas.Substring(0, 4);
            // Each Insert counts positions in the already-lengthened string, giving groups of 1,
            // 4, 5, 2 and 1 characters; for example "1234567890123" becomes "1 2345 67890 12 3",
            // 17 characters long.
            MOD_PID = datas.Substring(4, 13).Insert(1, " ").Insert(6, " ").Insert(12," ").Insert(15, " ");
            MOD_RegisDate  =Tools.getDateTH(datas.Substring(17,8));
            MOD_AddrHNo = datas.Substring(25,30);
            MOD_AddrTT = datas.Substring(55, 30);
            MOD_AddrAA = datas.Substring(85, 30);
            MOD_AddrCC = datas.Substring(115, 30);
            MOD_SelectYear = datas.Substring(145, 4);
            MOD_SelectType = datas.Substring(149, 1);
            MOD_SelectResult = datas.Substring(150, 30);
            MOD_StdID = datas.Substring(180, 10);
            MOD_StdLv = datas.Substring(190, 1);
            MOD_StdYear = datas.Substring(191, 4);
            MOD_StdDocNo = datas.Substring(195, 20);
            MOD_StdDocNoDate = Tools.getDateTH(datas.Substring(215, 8));
            MOD_InGroupDate = Tools.getDateTH(datas.Substring(223, 8));
            MOD_Department = datas.Substring(231, 15);
            MOD_Rank = datas.Substring(246, 15);
            MOD_Logo = datas.Substring(261, 13);
            MOD_Group = datas.Substring(274, 10);
            MOD_Unit2_3 = datas.Substring(284, 50);
            MOD_Unit5 = datas.Substring(334, 50);
            MOD_CallDate =  Tools.getDateTH(datas.Substring(384, 8));
            MOD_CallResult = datas.Substring(392, 30);
            MOD_BodyChkDate = Tools.getDateTH(datas.Substring(422, 8));
            MOD_BodyChkResult = datas.Substring(430, 30);
            MOD_ReserveType = datas.Substring(460, 30);
            // The three reserve dates, the retire date and the update date are consecutive
            // eight-character fields from 490 to 530, which is why the record needs at least 530
            // characters.
            MOD_Reserve1Date =  Tools.getDateTH(datas.Substring(490, 8));
            MOD_Reserve2Date =  Tools.getDateTH(datas.Substring(498, 8));
            MOD_Reserve3Date =  Tools.getDateTH(datas.Substring(506, 8));
            MOD_RetireDate =  Tools.getDateTH(datas.Substring(514, 8));
            MOD_Update =  Tools.getDateTH(datas.Substring(522, 8));
        }
    }
}
