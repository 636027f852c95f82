/*
 * Turns one fixed-width text record into a person's details. setData cuts each field at a fixed
 * character offset, trims it, and stores it in the public properties. The Thai and English name
 * blocks are split on '#'. Each of the three eight-character date fields is passed to both
 * Tools.getDateTH and Tools.getDateEN. One 5118-character slice becomes bytes exposed as a
 * MemoryStream in Images.
 */
using System;
using System.IO;
using System.Text;
using SELLEZOLibrary.Model;
using SELLEZOLibrary.Model.publics;
using SELLEZOLibrary.Utils;

namespace SELLEZOLibrary.Model
{
    public class PeopleData
    {
        public  string version { get; set; }
        public  string pid { get; set; }
        public  string title { get; set; }
        public  string fname { get; set; }
        public  string mname { get; set; }
        public  string lname { get; set; }
        public  string etitle { get; set; }
        public  string efname { get; set; }
        public  string emname { get; set; }
        public  string elname { get; set; }
        public  string sex { get; set; }
        public  string bp1no { get; set; }
        public  string r_addr { get; set; }
        public  string emp_pid { get; set; }
        public  string dob { get; set; }
        public  string edob { get; set; }
        public  string address { get; set; }
        public  string dIssue { get; set; }
        public  string dExpiry { get; set; }
        public  string edIssue { get; set; }
        public  string edExpiry { get; set; }
        public  MemoryStream Images { get; set; }
        public  string nImage { get; set; }
        /// <summary>
        /// The record must be at least 5671 characters, because the last field ends at 5657 + 14.
        /// Any exception is swallowed, such as one from a shorter string or from a name block with
        /// fewer than four parts. Properties set before the failure keep their new values, and the
        /// rest keep their old ones.
        /// </summary>
        public void setData(String datas)
        {
            try{
                version = datas.Substring(0,4);
                pid = datas.Substring(4,13);
                // Each 100-character name block is trimmed and then split, so it needs four
                // '#'-separated parts; for example "A#B#C#D" gives title A, first B, middle C and
                // last D.
                title = datas.Substring(17,100).Trim().Split('#')[0];
                fname = datas.Substring(17,100).Trim().Split('#')[1];
                mname = datas.Substring(17,100).Trim().Split('#')[2];
                lname = datas.Substring(17,100).Trim().Split('#')[3];
                etitle = datas.Substring(117,100).Trim().Split('#')[0];
                efname = datas.Substring(117,100).Trim().Split('#')[1];
                emname = datas.Substring(117,100).Trim().Split('#')[2];
                elname = datas.Substring(117,100).Trim().Split('#')[3];
                String dobStr = datas.Substring(217,8).Trim();
                dob = Tools.getDateTH(dobStr);
                edob = Tools.getDateEN(dobStr);
                sex = datas.Substring(225,1).Trim();
                bp1no = datas.Substring(226,20).Trim();
                r_addr = datas.Substring(246,100).Trim();
                emp_pid = datas.Substring(346,13).Trim();
                String dIssueStr = datas.Substring(359,8).Trim();
                dIssue = Tools.getDateTH(dIssueStr);
                edIssue = Tools.getDateEN(dIssueStr);
                String dExpiryStr = datas.Substring(367,8).Trim();
                dExpiry = Tools.getDateTH(dExpiryStr);
                edExpiry = Tools.getDateEN(dExpiryStr);
                // The byte count comes from Encoding.Default on the running platform, so it can
                // differ from 5118.
                byte[] imgByte = Encoding.Default.GetBytes(datas.Substring(379,5118));
                Images= new MemoryStream(imgByte);
                address = datas.Substring(5497,160).Replace('#', ' ').Trim();
                nImage = datas.Substring(5657,14).Trim();
            }
            catch { }
        }
    }
}
