/*
 * Holds one fixed-width record of disability registration data and fills every public property
 * from it in a single setData call. The input is already a string. setData slices it at fixed
 * offsets, passes the four 8-character date slices through Tools.getDateTH and reformats the
 * guardian number with spaces. Every other slice is stored as is, and nothing is trimmed, so the
 * descriptions keep whatever padding the record carries.
 */
using SELLEZOLibrary.Utils;

namespace SELLEZOLibrary.Model.publics
{
    public class CrippleModel
    {
        /// <summary>
        /// All fields stay null until setData runs; the public setters also let callers overwrite
        /// any value afterwards.
        /// </summary>
        private string _version;
        private string _NEP_DisabilityStatus;
        private string _NEP_RegdateNEP;
        private string _NEP_RegdateNHSO;
        private string _NEP_RegdateSSI;
        private string _NEP_Transdate;
        private string _NEP_IsDisabilityEye;
        private string _NEP_DescDisabilityEye;
        private string _NEP_IsDisabilityEar;
        private string _NEP_DescDisabilityEar;
        private string _NEP_IsDisabilityBody;
        private string _NEP_DescDisabilityBody;
        private string _NEP_IsDisabilityBehavior;
        private string _NEP_DescDisabilityBehavior;
        private string _NEP_IsDisabilityBrains;
        private string _NEP_DescDisabilityBrains;
        private string _NEP_IsDisabilityLearn;
        private string _NEP_DescDisabilityLearn;
        private string _NEP_GuardianPID;
        private string _NEP_GuardianRelation;
        private string _NEP_BDStatus;
        private string _NEP_IsDisabilityAustitic;
        private string _NEP_DescDisabilityAustitic;

        public string version
        {
            get { return _version; } set { _version = value; }
        }
        public string NEP_DisabilityStatus{ get { return _NEP_DisabilityStatus; } set { _NEP_DisabilityStatus = value; } }
        public string NEP_RegdateNEP{ get { return _NEP_RegdateNEP; } set { _NEP_RegdateNEP = value; } }
        public string NEP_RegdateNHSO{ get { return _NEP_RegdateNHSO; } set { _NEP_RegdateNHSO = value; } }
        public string NEP_RegdateSSI{ get { return _NEP_RegdateSSI; } set { _NEP_RegdateSSI = value; } }
        public string NEP_Transdate{ get { return _NEP_Transdate; } set { _NEP_Transdate = value; } }
        public string NEP_IsDisabilityEye{ get { return _NEP_IsDisabilityEye; } set { _NEP_IsDisabilityEye = value; } }
        public string NEP_DescDisabilityEye{ get { return _NEP_DescDisabilityEye; } set { _NEP_DescDisabilityEye = value; } }
        public string NEP_IsDisabilityEar{ get { return _NEP_IsDisabilityEar; } set { _NEP_IsDisabilityEar = value; } }
        public string NEP_DescDisabilityEar{ get { return _NEP_DescDisabilityEar; } set { _NEP_DescDisabilityEar = value; } }
        public string NEP_IsDisabilityBody{ get { return _NEP_IsDisabilityBody; } set { _NEP_IsDisabilityBody = value; } }
        public string NEP_DescDisabilityBody{ get { return _NEP_DescDisabilityBody; } set { _NEP_DescDisabilityBody = value; } }
        public string NEP_IsDisabilityBehavior{ get { return _NEP_IsDisabilityBehavior; } set { _NEP_IsDisabilityBehavior = value; } }
        public string NEP_DescDisabilityBehavior{ get { return _NEP_DescDisabilityBehavior; } set { _NEP_DescDisabilityBehavior = value; } }
        public string NEP_IsDisabilityBrains{ get { return _NEP_IsDisabilityBrains; } set { _NEP_IsDisabilityBrains = value; } }
        public string NEP_DescDisabilityBrains{ get { return _NEP_DescDisabilityBrains; } set { _NEP_DescDisabilityBrains = value; } }
        public string NEP_IsDisabilityLearn{ get { return _NEP_IsDisabilityLearn; } set { _NEP_IsDisabilityLearn = value; } }
        public string NEP_DescDisabilityLearn{ get { return _NEP_DescDisabilityLearn; } set { _NEP_DescDisabilityLearn = value; } }
        public string NEP_GuardianPID{ get { return _NEP_GuardianPID; } set { _NEP_GuardianPID = value; } }
        public string NEP_GuardianRelation{ get { return _NEP_GuardianRelation; } set { _NEP_GuardianRelation = value; } }
        public string NEP_BDStatus{ get { return _NEP_BDStatus; } set { _NEP_BDStatus = value; } }
        public string NEP_IsDisabilityAustitic{ get { return _NEP_IsDisabilityAustitic; } set { _NEP_IsDisabilityAustitic = value; } }
        public string NEP_DescDisabilityAustitic{ get { return _NEP_DescDisabilityAustitic; } set { _NEP_DescDisabilityAustitic = value; } }

        /// <summary>
        /// Reads characters 0 to 201, so datas must be at least 202 characters long. A shorter
        /// string makes Substring throw ArgumentOutOfRangeException part way through, leaving the
        /// earlier properties already set, and a null string throws NullReferenceException.
        /// </summary>
        public void setData(string datas)
        {
            version = datas.Substring(0, 4);
            NEP_DisabilityStatus = datas.Substring(4, 1);
            // Four 8-character date slices sit back to back at offsets 5, 13, 21 and 29.
            NEP_RegdateNEP = Tools.getDateTH(datas.Substring(5, 8));
            NEP_RegdateNHSO = Tools.getDateTH(datas.Substring(13, 8));
            NEP_RegdateSSI = Tools.getDateTH(datas.Substring(21, 8));
            NEP_Transdate = Tools.getDateTH(datas.Substring(29, 8));
            // From here the record alternates a 1-character flag with a description whose width
            // differs for each pair (11, 25, 27, 29, 8, 11). Each offset is the previous offset
            // plus its width, for example 38 + 11 = 49.
            NEP_IsDisabilityEye = datas.Substring(37, 1);
            NEP_DescDisabilityEye = datas.Substring(38, 11);
            NEP_IsDisabilityEar = datas.Substring(49, 1);
            NEP_DescDisabilityEar = datas.Substring(50, 25);
            NEP_IsDisabilityBody = datas.Substring(75, 1);
            NEP_DescDisabilityBody = datas.Substring(76, 27);
            NEP_IsDisabilityBehavior = datas.Substring(103, 1);
            NEP_DescDisabilityBehavior = datas.Substring(104, 29);
            NEP_IsDisabilityBrains = datas.Substring(133, 1);
            NEP_DescDisabilityBrains = datas.Substring(134, 8);
            NEP_IsDisabilityLearn = datas.Substring(142, 1);
            NEP_DescDisabilityLearn = datas.Substring(143, 11);
            // The 13 characters are split into groups of 1, 4, 5, 2 and 1. Each Insert index
            // counts the spaces already added, so "1234567890123" becomes "1 2345 67890 12 3",
            // which is 17 characters.
            NEP_GuardianPID = datas.Substring(154, 13).Insert(1, " ").Insert(6, " ").Insert(12, " ").Insert(15, " ");
            NEP_GuardianRelation = datas.Substring(167, 25);
            NEP_BDStatus = datas.Substring(192, 1);
            // The last flag and its 8-character description end the parsed span at 202.
            NEP_IsDisabilityAustitic = datas.Substring(193, 1);
            NEP_DescDisabilityAustitic = datas.Substring(194, 8);
        }
    }
}
