/*
 * Parses a fixed-width education record into a version string, a list of up to eight degree
 * entries and an update date. setData walks the entries with a moving offset, creates one
 * EducationInfo for each non-blank entry, and formats the dates with Tools.getDateTH.
 */
using SELLEZOLibrary.Utils;
using System.Collections.Generic;

namespace SELLEZOLibrary.Model.publics
{
    public class EducationModel
    {
        string _version;
        List<EducationInfo> _list_education_info;
        string _update;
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

        public List<EducationInfo> list_education_info
        {
            get
            {
                return _list_education_info;
            }

            set
            {
                _list_education_info = value;
            }
        }

        public string MOE_Update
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

        /// <summary>
        /// Each entry is 137 characters (17+8+50+4+50+8), starting at offset 4. Eight entries end
        /// exactly at 4+8×137 = 1100, where the update date sits, so datas needs at least 1108
        /// characters.
        /// </summary>
        public void setData(string datas)
        {
            this.version = datas.Substring(0, 4);
            int ibuff = 4;
            // Widths of degree, faculty, major, GPA, graduate and graduation date, in that order.
            // ibuff advances by each width after its slice.
            int[] intLen = { 17, 8, 50, 4, 50, 8 };
            this.list_education_info = new List<EducationInfo>();
            for (int i = 0; i < 8; i++)
            {
                // A blank 17-character degree field ends the list and skips every later slot. If
                // the second entry's degree is all spaces, the list holds one item even when later
                // slots contain data.
                if (datas.Substring(ibuff, intLen[0]).Trim() == "") { break; }
                EducationInfo ei = new EducationInfo();
                // These fields keep their fixed-width padding; only the date is reformatted.
                ei._Degree = datas.Substring(ibuff, intLen[0]);
                ibuff += intLen[0];
                ei._Faculty = datas.Substring(ibuff, intLen[1]);
                ibuff += intLen[1];
                ei._Major = datas.Substring(ibuff, intLen[2]);
                ibuff += intLen[2];
                ei._GPA = datas.Substring(ibuff, intLen[3]);
                ibuff += intLen[3];
                ei._Graduate = datas.Substring(ibuff, intLen[4]);
                ibuff += intLen[4];
                ei._GradDate = Tools.getDateTH(datas.Substring(ibuff, intLen[5]));
                ibuff += intLen[5];
                this.list_education_info.Add(ei);
            }            
            // Read at a fixed offset, whatever number of entries the loop consumed.
            this.MOE_Update = Tools.getDateTH(datas.Substring(1100, 8));
        }

        /// <summary>
        /// Holds one education entry. Five fields are raw padded slices, and the graduation date is
        /// a formatted Thai date or an empty string.
        /// </summary>
        public class EducationInfo
        {
            string _degree;
            string _faculty;
            string _major;
            string _gpa;
            string _graduate;
            string _grad_date;

            public string _Degree
            {
                get
                {
                    return _degree;
                }

                set
                {
                    _degree = value;
                }
            }

            public string _Faculty
            {
                get
                {
                    return _faculty;
                }

                set
                {
                    _faculty = value;
                }
            }

            public string _Major
            {
                get
                {
                    return _major;
                }

                set
                {
                    _major = value;
                }
            }

            public string _GPA
            {
                get
                {
                    return _gpa;
                }

                set
                {
                    _gpa = value;
                }
            }

            public string _Graduate
            {
                get
                {
                    return _graduate;
                }

                set
                {
                    _graduate = value;
                }
            }

            public string _GradDate
            {
                get
                {
                    return _grad_date;
                }

                set
                {
                    _grad_date = value;
                }
            }
        }

    }
}
