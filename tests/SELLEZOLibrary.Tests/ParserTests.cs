/*
 * Tests that feed hand-built fixed-width records to each model's setData and check the parsed
 * fields, plus SMCAPI.Bin2Str and the error text of SELLEZOException. Lay writes a record as
 * offset/text pairs over spaces, so each test spells out its layout, and TH gives the expected
 * Thai-culture text of a date. In these records '#' separates the parts of a name or address, and
 * the parsed output turns it into spaces. Dates are eight-digit yyyymmdd strings with Buddhist
 * years. The assembly attribute turns off parallel runs, because SMCAPITests sets the process-wide
 * SCAPI_READERS variable for each test.
 */
using System;
using System.Globalization;
using System.Text;
using SELLEZOLibrary;
using SELLEZOLibrary.Model;
using SELLEZOLibrary.Model.privative;
using SELLEZOLibrary.Model.publics;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace SELLEZOLibrary.Tests
{
    public class ParserTests
    {
        /// <summary>A record of len spaces with each (offset, text) pair laid in.</summary>
        internal static string Lay(int len, params object[] at)
        {
            var b = new StringBuilder(new string(' ', len));
            // at is read in pairs: at[i] is a boxed int offset and at[i + 1] is its text.
            for (int i = 0; i < at.Length; i += 2)
            {
                string s = (string)at[i + 1];
                // Remove then Insert overwrites s.Length characters in place, so the record keeps
                // its length. For example, Lay(6, 2, "ab") gives "  ab  ".
                b.Remove((int)at[i], s.Length).Insert((int)at[i], s);
            }
            return b.ToString();
        }

        /// <summary>The Thai-culture text of a date (the card stores Buddhist years).</summary>
        internal static string TH(int y, int m, int d)
        {
            // The th-TH culture uses the Thai Buddhist calendar, so new DateTime(1987, 2, 15)
            // prints year 2530. That is the year stored on the card as "25300215", since 2530 −
            // 543 = 1987.
            return new DateTime(y, m, d).ToString("d MMM yyyy", new CultureInfo("th-TH"));
        }

        [Fact]
        public void PeopleData_ReadsTheMoiBlock()
        {
            var p = new PeopleData();
            // The offsets are the PeopleData layout: the version at 0, the 13-digit PID at 4, the
            // Thai name at 17 and the English name at 117, each name as title#first#middle#last.
            // Then come birth date, sex, bp1no, registered address, emp_pid, issue and expiry
            // dates, the photo at 377 and the '#' address at 5497.
            p.setData(Lay(5690, 0, "0003", 4, "1234567890123", 17, "MR.#John#M#Doe", 117, "Mr.#John#M#Doe",
                217, "25300215", 225, "1", 226, "1100-01-0001", 246, "Bang Rak District", 346, "3100100001234",
                359, "25600115", 367, "25690114", 377, "XXPHOTO", 5497, "1/2#Moo 3#Sub#Dist#Prov", 5657, "12345678901234"));
            Assert.Equal(new[] { "0003", "1234567890123", "MR.", "John", "M", "Doe", "Mr.", "John", "M", "Doe", "1", "1100-01-0001" },
                new[] { p.version, p.pid, p.title, p.fname, p.mname, p.lname, p.etitle, p.efname, p.emname, p.elname, p.sex, p.bp1no });
            Assert.Equal(TH(1987, 2, 15), p.dob);
            // The e-prefixed dates use English month names and the Gregorian year, while dob keeps
            // the Thai-culture text.
            Assert.Equal("15 Feb 1987", p.edob);
            Assert.Equal("Bang Rak District", p.r_addr);
            Assert.Equal("3100100001234", p.emp_pid);
            Assert.Equal(TH(2017, 1, 15), p.dIssue);
            Assert.Equal("14 Jan 2026", p.edExpiry);
            // The photo bytes are taken from 379, two characters after the field's start, so
            // Images begins with "PHOTO" rather than "XX".
            Assert.Equal("PHOTO", Encoding.ASCII.GetString(p.Images.ToArray(), 0, 5));
            Assert.Equal("1/2 Moo 3 Sub Dist Prov", p.address);
            Assert.Equal("12345678901234", p.nImage);
        }

        [Fact]
        public void BirthModel_ReadsAddressesPidAndRegistrar()
        {
            var m = new BirthModel();
            m.setData(Lay(827, 0, "0001", 4, "Hospital#Sub#Dist#Prov", 154, "25300215", 162, "9#Sub2##Prov2",
                320, "1234567890123", 333, "Jane##Doe", 413, "Mother", 443, "Office", 483, "MR.#Reg#M#Strar", 819, "25600115"));
            // After the first part of a birth address, the second, third and fourth parts get the
            // prefixes ต., อ. and จ.
            Assert.Equal("Hospital ต.Sub อ.Dist จ.Prov", m.brith_location);
            // The empty third part of "9#Sub2##Prov2" gets no prefix, but it still leaves a double
            // space between its neighbours.
            Assert.Equal("9 ต.Sub2  จ.Prov2", m.birth_in_house);
            Assert.Equal(TH(1987, 2, 15), m.date_birth);
            // PIDs are shown in 1-4-5-2-1 digit groups.
            Assert.Equal("1 2345 67890 12 3", m.infomer_pid);
            Assert.Equal("Jane Doe", m.infomer_name);
            Assert.Equal("Mother", m.infomer_relation.Trim());
            Assert.Equal("MR.Reg M Strar", m.registrar_name);
            Assert.Equal(TH(2017, 1, 15), m.date_update);
        }

        [Fact]
        public void RenameModel_ReadsBothChanges()
        {
            var m = new RenameModel();
            // The two change entries start 119 characters apart, at 4 and 123. Each holds an
            // 11-character number, a '#' reason, a date and the new name, and the update date sits
            // at 498.
            m.setData(Lay(506, 0, "0001", 4, "00000000011", 15, "By#request", 55, "25600115", 63, "Newfirst",
                123, "00000000022", 134, "Marriage", 174, "25610220", 182, "Newlast", 498, "25620305"));
            Assert.Equal(new[] { "0001", "00000000011", "By request", "Newfirst", "00000000022", "Marriage", "Newlast" },
                new[] { m.version, m.ChangeFNameNo, m.ChangeFNameRCodeDesc, m.ChangeFName, m.ChangeLNameNo, m.ChangeLNameRCodeDesc, m.ChangeLName });
            Assert.Equal(TH(2017, 1, 15), m.ChangeFNameDate);
            Assert.Equal(TH(2018, 2, 20), m.ChangeLNameDate);
            Assert.Equal(TH(2019, 3, 5), m.date_update);
        }

        [Fact]
        public void RegistrationModel_ReadsHouseAndParents()
        {
            var m = new RegistrationModel();
            m.setData(Lay(753, 0, "0001", 4, "12345678901", 15, "1/2#Road##City", 175, "10", 215, "Thai", 235, "Buddhism",
                255, "1111111111119", 268, "Father#Name", 348, "Thai", 368, "2222222222228", 381, "Mother#Name", 461, "Lao",
                481, "25600115", 745, "25620305"));
            // The house id is grouped 4-6-1. Unlike BirthModel, the address drops the empty part
            // between "Road" and "City", so it has no double space.
            Assert.Equal(new[] { "0001", "1234 567890 1", "1/2 Road City", "10", "Thai", "Buddhism", "1 1111 11111 11 9", "Father Name", "Thai", "2 2222 22222 22 8", "Mother Name", "Lao" },
                new[] { m.version, m.hid, m.address, m.rcode, m.nation, m.religion, m.f_pid, m.f_name, m.f_nation, m.m_pid, m.m_name, m.m_nation });
            Assert.Equal(TH(2017, 1, 15), m.date_in);
            Assert.Equal(TH(2019, 3, 5), m.date_update);
        }

        [Fact]
        public void HospitalModel_ReadsTheEntitlement()
        {
            var m = new HospitalModel();
            m.setData(Lay(501, 0, "0001", 4, "UC", 64, "Sub", 164, "Hosp1", 244, "Hosp2", 324, "Y", 325, "25600115", 333, "25620114",
                341, "25600120", 349, "N", 350, "123456789012345", 365, "CC01", 369, "CCdesc", 389, "UCS", 392, "89",
                394, "000123456", 403, "000654321", 412, "000111222", 421, "OPdesc"));
            // Padded fixed-width fields come back with their trailing spaces, so the test trims
            // them before comparing.
            Assert.Equal(new[] { "0001", "UC", "Sub", "Hosp1", "Hosp2", "Y", "N", "123456789012345", "CC01", "CCdesc", "UCS", "89", "000123456", "000654321", "000111222", "OPdesc" },
                new[] { m.version, m.NHSO_Privilege.Trim(), m.NHSO_SubPrivilege.Trim(), m.NHSO_Hospital1.Trim(), m.NHSO_Hospital2.Trim(), m.NHSO_Pay, m.NHSO_Change, m.NHSO_CardID,
                    m.NHSO_CCCode, m.NHSO_CCDesc.Trim(), m.NHSO_MainINSCLCode, m.NHSO_SubINSCLCode, m.NHSO_HMainCode, m.NHSO_HSubCode, m.NHSO_HMainOPCode, m.NHSO_HMainOPDesc.Trim() });
            // Issue, expiry and update dates are three separate eight-digit fields at 325, 333 and
            // 341.
            Assert.Equal(new[] { TH(2017, 1, 15), TH(2019, 1, 14), TH(2017, 1, 20) }, new[] { m.NHSO_IssueDate, m.NHSO_ExpireDate, m.NHSO_Update });
        }

        [Fact]
        public void SoldierModel_ReadsTheServiceRecord()
        {
            var m = new SoldierModel();
            m.setData(Lay(530, 0, "0001", 4, "1234567890123", 17, "25600115", 25, "12/3", 55, "TT", 85, "AA", 115, "CC", 145, "2560",
                149, "2", 150, "Drawn", 180, "STD0000001", 190, "3", 191, "2559", 195, "DOC-1", 215, "25590101", 223, "25600401",
                231, "Army", 246, "Private", 261, "LOGO", 274, "G1", 284, "Unit23", 334, "Unit5", 384, "25600301", 392, "Called",
                422, "25600302", 430, "Fit", 460, "Reserve", 490, "25620101", 498, "25630101", 506, "25640101", 514, "25650101", 522, "25660101"));
            Assert.Equal("1 2345 67890 12 3", m.MOD_PID);
            Assert.Equal(new[] { "12/3", "TT", "AA", "CC", "2560", "2", "Drawn", "STD0000001", "3", "2559", "DOC-1", "Army", "Private", "LOGO", "G1", "Unit23", "Unit5", "Called", "Fit", "Reserve" },
                new[] { m.MOD_AddrHNo, m.MOD_AddrTT, m.MOD_AddrAA, m.MOD_AddrCC, m.MOD_SelectYear, m.MOD_SelectType, m.MOD_SelectResult, m.MOD_StdID, m.MOD_StdLv, m.MOD_StdYear,
                    m.MOD_StdDocNo, m.MOD_Department, m.MOD_Rank, m.MOD_Logo, m.MOD_Group, m.MOD_Unit2_3, m.MOD_Unit5, m.MOD_CallResult, m.MOD_BodyChkResult, m.MOD_ReserveType }, new TrimComparer());
            Assert.Equal(new[] { TH(2017, 1, 15), TH(2016, 1, 1), TH(2017, 4, 1), TH(2017, 3, 1), TH(2017, 3, 2), TH(2019, 1, 1), TH(2020, 1, 1), TH(2021, 1, 1), TH(2022, 1, 1), TH(2023, 1, 1) },
                new[] { m.MOD_RegisDate, m.MOD_StdDocNoDate, m.MOD_InGroupDate, m.MOD_CallDate, m.MOD_BodyChkDate, m.MOD_Reserve1Date, m.MOD_Reserve2Date, m.MOD_Reserve3Date, m.MOD_RetireDate, m.MOD_Update });
        }

        [Fact]
        public void CrippleModel_ReadsFlagsAndDescriptions()
        {
            var m = new CrippleModel();
            m.setData(Lay(202, 0, "0001", 4, "1", 5, "25600115", 13, "25600116", 21, "25600117", 29, "25600118", 37, "Y", 38, "Blind",
                49, "N", 50, "Deaf", 75, "Y", 76, "Body", 103, "N", 104, "Behavior", 133, "Y", 134, "Brains", 142, "N", 143, "Learn",
                154, "1234567890123", 167, "Father", 192, "A", 193, "Y", 194, "Autism"));
            Assert.Equal(new[] { "0001", "1", "Y", "Blind", "N", "Deaf", "Y", "Body", "N", "Behavior", "Y", "Brains", "N", "Learn", "1 2345 67890 12 3", "Father", "A", "Y", "Autism" },
                new[] { m.version, m.NEP_DisabilityStatus, m.NEP_IsDisabilityEye, m.NEP_DescDisabilityEye, m.NEP_IsDisabilityEar, m.NEP_DescDisabilityEar,
                    m.NEP_IsDisabilityBody, m.NEP_DescDisabilityBody, m.NEP_IsDisabilityBehavior, m.NEP_DescDisabilityBehavior, m.NEP_IsDisabilityBrains, m.NEP_DescDisabilityBrains,
                    m.NEP_IsDisabilityLearn, m.NEP_DescDisabilityLearn, m.NEP_GuardianPID, m.NEP_GuardianRelation, m.NEP_BDStatus, m.NEP_IsDisabilityAustitic, m.NEP_DescDisabilityAustitic }, new TrimComparer());
            Assert.Equal(new[] { TH(2017, 1, 15), TH(2017, 1, 16), TH(2017, 1, 17), TH(2017, 1, 18) }, new[] { m.NEP_RegdateNEP, m.NEP_RegdateNHSO, m.NEP_RegdateSSI, m.NEP_Transdate });
        }

        [Fact]
        public void EducationModel_StopsAtTheFirstBlankDegree()
        {
            var m = new EducationModel();
            // Entries are 137 wide from offset 4: the third is blank, so the fourth is not read.
            m.setData(Lay(1108, 0, "0001", 4, "Bachelor", 21, "Science", 29, "Physics", 79, "3.50", 83, "Uni A", 133, "25500315",
                141, "Master", 270, "25520401", 415, "Doctor", 1100, "25600115"));
            Assert.Equal(2, m.list_education_info.Count);
            var e = m.list_education_info[0];
            Assert.Equal(new[] { "Bachelor", "Science", "Physics", "3.50", "Uni A" }, new[] { e._Degree, e._Faculty, e._Major, e._GPA, e._Graduate }, new TrimComparer());
            Assert.Equal(TH(2007, 3, 15), e._GradDate);
            Assert.Equal("Master", m.list_education_info[1]._Degree.Trim());
            Assert.Equal(TH(2009, 4, 1), m.list_education_info[1]._GradDate);
            Assert.Equal(TH(2017, 1, 15), m.MOE_Update);
        }

        [Fact]
        public void VeteranModel_LooksUpItsCodes()
        {
            var m = new VeteranModel();
            // The version here is the last field, at offset 27, not the first. The two-digit
            // level, war, medal and army codes are looked up into Thai text, while the flag
            // characters are kept as they are.
            m.setData(Lay(31, 0, "11", 2, "0001234", 9, "12", 11, "22", 13, "25600115", 21, "03", 23, "1", 24, "0", 25, "1", 26, "0", 27, "0001"));
            Assert.Equal(new[] { "0001", "ครอบครัวทหารผ่านศึก บัตรชั้นที่ 1", "0001234", "สงครามเวียดนาม", "พิทักษ์เสรีชน ชั้นที่ 1", "ทหารอากาศ", "1", "0", "1", "0" },
                new[] { m.version, m.WVOT_Level, m.WVOT_No, m.WVOT_JoinWar, m.WVOT_Medal, m.WVOT_Army, m.WVOT_Salary, m.WVOT_Deform, m.WVOT_PensionNormal, m.WVOT_PensionSpecial });
            Assert.Equal(TH(2017, 1, 15), m.WVOT_Update);
            // A code missing from a lookup, blanks included, gives an empty string, not an
            // exception.
            Assert.Equal(new[] { "", "", "", "" }, new[] { m.getLevel("99"), m.getJoinWar("07"), m.getMedal("  "), m.getArmy("09") });
        }

        [Fact]
        public void Bin2Str_GivesTwoHexDigitsPerCharacter()
        {
            // Each character becomes two upper-case hex digits, zero-padded: 'A' gives 41, U+0005
            // gives 05 and 'z' gives 7A.
            Assert.Equal("41057A", SMCAPI.Bin2Str("A\u0005z"));
        }

        /// <summary>
        /// The rc value picks the source named in "[status] : &lt;source&gt; error : &lt;text&gt;".
        /// For -1, -5 and -6 the status is looked up, and a code missing from the table gives
        /// UNKNOWN ERROR. SCard (-2) shows the status as unsigned hex, so -2146435050 + 2^32 gives
        /// 0x80100016. IRIS (-4) and APC (-9) show the bare number, and an rc with no case, -3
        /// here, leaves the source out.
        /// </summary>
        [Theory]
        [InlineData(-1, 1001, "[1001] : SCAPI error : PIN INCORRECT")]
        [InlineData(-1, 3011, "[3011] : SCAPI error : UNKNOWN ERROR")]
        [InlineData(-2, -2146435050, "[-2146435050] : SCard error : 0x80100016")]
        [InlineData(-4, 7, "[7] : IRIS API error : 7")]
        [InlineData(-5, 0x6F0B, "[28427] : SAS error : KEY INCORRECT")]
        [InlineData(-5, 0x1010, "[4112] : SAS error : AUTHENTICATE TO SAS FAILED")]
        [InlineData(-6, 51, "[51] : PRECISE BIO API error : VALIDATE SCORE INSUFFICIENT")]
        [InlineData(-6, 53, "[53] : PRECISE BIO API error : PRECISE BIO API INTERNAL ERROR")]
        [InlineData(-6, 21, "[21] : PRECISE BIO API error : PRECISE BIO API INTERNAL ERROR")]
        [InlineData(-6, 22, "[22] : PRECISE BIO API error : UNKNOWN ERROR")]
        [InlineData(-9, 3, "[3] : APC error : 3")]
        [InlineData(-3, 5, "[5] : error : 5")]
        public void CheckErrorDetail_NamesEachKindOfFailure(int rc, int status, string detail)
        {
            Assert.Equal(detail, new SELLEZOException(rc, status).error_detail);
        }

        [Fact]
        public void MessageException_HasNoErrorDetail()
        {
            // The message-only constructor leaves error_detail null and keeps the text as Message.
            var ex = new SELLEZOException("Not Match on Card");
            Assert.Null(ex.error_detail);
            Assert.Equal("Not Match on Card", ex.Message);
        }

        class TrimComparer : System.Collections.Generic.IEqualityComparer<string>
        {
            /// <summary>
            /// Parsed fixed-width fields keep their padding, so both sides are trimmed. GetHashCode
            /// trims too, so strings that are equal here also hash alike.
            /// </summary>
            public bool Equals(string a, string b) { return a.Trim() == b.Trim(); }
            public int GetHashCode(string s) { return s.Trim().GetHashCode(); }
        }
    }
}
