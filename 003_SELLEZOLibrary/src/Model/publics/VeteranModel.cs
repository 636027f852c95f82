/*
 * Parses a 31-character veteran record into string properties and turns four of its two-character
 * codes into Thai display labels. setData slices the record and passes the level, war, medal and
 * service codes through the get methods. The update date goes through Tools.getDateTH, and the
 * four one-character flags are stored as read. Every lookup trims its code and matches it exactly,
 * and any unlisted code gives an empty string.
 */
using SELLEZOLibrary.Utils;

namespace SELLEZOLibrary.Model.publics
{
    public class VeteranModel
    {
        string _level;
        string _no;
        string _joinWar;
        string _medal;
        string _update;
        string _army;
        string _salary;
        string _deform;
        string _pensionNormal;
        string _pensionSpecial;
        string _version;

        public string WVOT_Level
        {
            get
            {
                return _level;
            }

            set
            {
                _level = value;
            }
        }
        public string WVOT_No
        {
            get
            {
                return _no;
            }

            set
            {
                _no = value;
            }
        }
        public string WVOT_JoinWar
        {
            get
            {
                return _joinWar;
            }

            set
            {
                _joinWar = value;
            }
        }
        public string WVOT_Medal
        {
            get
            {
                return _medal;
            }

            set
            {
                _medal = value;
            }
        }
        public string WVOT_Update
        {
            get
            {
                return _update;
            }

            set
            {
                _update = value;
            }
        }
        public string WVOT_Army
        {
            get
            {
                return _army;
            }

            set
            {
                _army = value;
            }
        }
        public string WVOT_Salary
        {
            get
            {
                return _salary;
            }

            set
            {
                _salary = value;
            }
        }
        public string WVOT_Deform
        {
            get
            {
                return _deform;
            }

            set
            {
                _deform = value;
            }
        }
        public string WVOT_PensionNormal
        {
            get
            {
                return _pensionNormal;
            }

            set
            {
                _pensionNormal = value;
            }
        }
        public string WVOT_PensionSpecial
        {
            get
            {
                return _pensionSpecial;
            }

            set
            {
                _pensionSpecial = value;
            }
        }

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

        /// <summary>
        /// The version is the last four characters (27–30) here, unlike the other models, which put
        /// it first. datas must be at least 31 characters, or Substring throws.
        /// </summary>
        public void setData(string datas)
        {
            this.version = datas.Substring(27, 4);
            this.WVOT_Level = getLevel(datas.Substring(0, 2));
            // The seven-character number is stored as read, without trimming.
            this.WVOT_No = datas.Substring(2, 7);
            this.WVOT_JoinWar = getJoinWar(datas.Substring(9, 2));
            this.WVOT_Medal = getMedal(datas.Substring(11, 2));
            // Characters 13–20 hold an 8-character yyyyMMdd date. An unparsable value becomes an
            // empty string.
            this.WVOT_Update = Tools.getDateTH(datas.Substring(13, 8));
            this.WVOT_Army = getArmy(datas.Substring(21, 2));
            // These four single characters are kept as raw codes and are not mapped to labels.
            this.WVOT_Salary = datas.Substring(23, 1);
            this.WVOT_Deform = datas.Substring(24, 1);
            this.WVOT_PensionNormal = datas.Substring(25, 1);
            this.WVOT_PensionSpecial = datas.Substring(26, 1);
        }

        /// <summary>
        /// Trimming happens before the match, so a padded slice such as "1 " becomes "1" and
        /// matches no case, returning "". A blank field also returns "".
        /// </summary>
        public string getLevel(string level_code)
        {
            level_code = level_code.Trim();
            string str = "";

            switch (level_code)
            {
                // Only these seven codes have labels. In each pair such as 30/31, the code ending
                // in 1 carries a longer variant of the label for the same class.
                case "10":
                    str = "ทหารผ่านศึกบัตรชันที่ 1";
                    break;
                case "11":
                    str = "ครอบครัวทหารผ่านศึก บัตรชั้นที่ 1";
                    break;
                case "20":
                    str = "ทหารผ่านศึกบัตรชันที่ 2";
                    break;
                case "30":
                    str = "ทหารผ่านศึกบัตรชันที่ 3";
                    break;
                case "31":
                    str = "ทหารผ่านศึกบัตรชันที่ 3  ระหว่างปลดประจำการ";
                    break;
                case "40":
                    str = "ทหารผ่านศึกบัตรชันที่ 4";
                    break;
                case "41":
                    str = "ทหารผ่านศึกบัตรชันที่ 4  ระหว่างปลดประจำการ";
                    break;
            }
            return str;
        }

        /// <summary>
        /// Same trim-then-exact-match pattern. Codes 01–06, 10–13, 19 and 20 are listed, and any
        /// other value, such as "07", returns "".
        /// </summary>
        public string getJoinWar(string join_war_code)
        {
            join_war_code = join_war_code.Trim();
            string str = "";
            switch (join_war_code)
            {
                case "01":
                    str = "ป้องกันและปราบปรามฯ";
                    break;
                case "02":
                    str = "กรณีพิพาทอินโดจีน";
                    break;
                case "03":
                    str = "สงครามมหาเอเชียบูรพา";
                    break;
                case "04":
                    str = "ปราบปรามจลาจล";
                    break;
                case "05":
                    str = "ปรากบฎแมนฮัตตัน";
                    break;
                case "06":
                    str = "ในประเทศอื่นๆ";
                    break;
                case "10":
                    str = "สงครามโลกครั้งที่ 1";
                    break;
                case "11":
                    str = "สงครามเกาหลี";
                    break;
                case "12":
                    str = "สงครามเวียดนาม";
                    break;
                case "13":
                    str = "ราชการพิเศษ";
                    break;
                case "19":
                    str = "นอกประเทศอื่นๆ";
                    break;
                case "20":
                    str = "กบฎพระองค์เจ้าบวรเดช";
                    break;
            }
            return str;
        }

        /// <summary>
        /// Medal codes are listed for 11–19, 21–26 and 31–34. A code like "20" or "27" falls
        /// through and returns "".
        /// </summary>
        public string getMedal(string medal_code)
        {
            medal_code = medal_code.Trim();
            string str = "";
            switch (medal_code)
            {
                case "11":
                    str = "เครื่องราชฯ อันมีศักดิ์รามาธิบดี ชั้นที่";
                    break;
                case "12":
                    str = "เหรียญกล้าหาญ";
                    break;
                case "13":
                    str = "ดุษฎีมาลา เข็มกล้าหาญ";
                    break;
                case "14":
                    str = "ชัยสมรภูมิประดับเปลวระเบิด";
                    break;
                case "15":
                    str = "เครื่องราชฯ อันมีศักดิ์รามาธิบดี ชั้นที่ 5";
                    break;
                case "16":
                    str = "เครื่องราชฯ อันมีศักดิ์รามาธิบดี ชั้นที่ 6";
                    break;
                case "17":
                    str = "เครื่องราชฯ อันมีศักดิ์รามาธิบดี ชั้นที่ 2";
                    break;
                case "18":
                    str = "เครื่องราชฯ อันมีศักดิ์รามาธิบดี ชั้นที่ 3";
                    break;
                case "19":
                    str = "เครื่องราชฯ อันมีศักดิ์รามาธิบดี ชั้นที่ 4";
                    break;
                case "21":
                    str = "ชัยสมรภูมิสงครามอินโดจีน";
                    break;
                case "22":
                    str = "พิทักษ์เสรีชน ชั้นที่ 1";
                    break;
                case "23":
                    str = "งานพระราชสงคราม ยุโรป";
                    break;
                case "24":
                    str = "ชัยสมรภูมิ (เอเซียบูรพา)";
                    break;
                case "25":
                    str = "ชัยสมรภูมิ (เกาหลี)";
                    break;
                case "26":
                    str = "ชัยสมรภูมิ (เวียดนาม)";
                    break;
                case "31":
                    str = "พิทักษ์รัฐธรรมนูญ";
                    break;
                case "32":
                    str = "ช่วยราชการเขตภายใน";
                    break;
                case "33":
                    str = "ราชการชายแดน";
                    break;
                case "34":
                    str = "พิทักษ์เสรีชน ชั้นที่ 2";
                    break;
            }
            return str;
        }

        /// <summary>
        /// Service codes 01–08 and 10–12 are listed. "09" and anything else return "".
        /// </summary>
        public string getArmy(string army_code)
        {
            army_code = army_code.Trim();
            string str = "";
            switch (army_code)
            {
                case "01":
                    str = "ทหารบก";
                    break;
                case "02":
                    str = "ทหารเรือ";
                    break;
                case "03":
                    str = "ทหารอากาศ";
                    break;
                case "04":
                    str = "ตำรวจ";
                    break;
                case "05":
                    str = "พลเรือน";
                    break;
                case "06":
                    str = "ข้าราชการพลเรือน";
                    break;
                case "07":
                    str = "อส.ทพ.(ทบ)";
                    break;
                case "08":
                    str = "ชาวเขา";
                    break;
                case "10":
                    str = "กองอาสาiรักษาดินแดน";
                    break;
                case "11":
                    str = "อส.ทพ.(ทร)";
                    break;
                case "12":
                    str = "อส.ทสพ.(ทบ)";
                    break;
            }
            return str;
        }


    }
}
