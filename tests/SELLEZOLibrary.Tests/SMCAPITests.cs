/*
 * Tests SMCAPI against simulated readers. Each test gets a fresh temporary folder named through
 * SCAPI_READERS, with one file per reader whose name is the reader's name. Each file holds
 * key=value lines describing the inserted card: ATR, CID, PIN and tries, applet states and the MOI
 * record. Card writes these lines over a default card, and Open writes "READER 1" and opens it
 * with a new SMCAPI. Dispose deletes the folder after each test.
 */
using System;
using System.Collections.Generic;
using System.IO;
using SELLEZOLibrary;
using Xunit;

namespace SELLEZOLibrary.Tests
{
    /// <summary>Each test lays its card files into its own SCAPI_READERS folder.</summary>
    public class SMCAPITests : IDisposable
    {
        const string ADM = "A000000084060002", MOI = "A000000054480001";
        /// <summary>
        /// xUnit builds a new instance for each test, so the Guid gives every test its own folder.
        /// </summary>
        readonly string dir = Path.Combine(Path.GetTempPath(), "scapi-" + Guid.NewGuid().ToString("N"));
        /// <summary>
        /// This is the PeopleData layout from ParserTests, but its address has an empty part
        /// ("##"). GetPop_ParsesTheMoiBlock therefore expects the double space to stay.
        /// </summary>
        static readonly string Block = ParserTests.Lay(5690, 0, "0003", 4, "1234567890123", 17, "MR.#John#M#Doe", 117, "Mr.#John#M#Doe",
            217, "25300215", 225, "1", 226, "1100-01-0001", 246, "Bang Rak", 346, "3100100001234", 359, "25600115", 367, "25690114",
            5497, "1/2#Moo 3##Sub#Dist#Prov", 5657, "12345678901234");

        public SMCAPITests()
        {
            Directory.CreateDirectory(dir);
            Environment.SetEnvironmentVariable("SCAPI_READERS", dir);
        }

        public void Dispose() { Directory.Delete(dir, true); }

        /// <summary>Writes a reader holding a type-32 card, with the given key=value lines over the defaults.</summary>
        void Card(string reader, params string[] lines)
        {
            // By default the typed PIN matches the card's PIN, three tries remain and the MOI
            // record holds Block.
            var kv = new Dictionary<string, string> {
                { "card", "inserted" }, { "type", "32" }, { "atr", "3B7896000029A0000000000000" }, { "cid", "0123456789ABCDEF" },
                { "laser", "JT1-1234567-89" }, { "version", "0003" }, { "authorize", "PIN" }, { "pin", "1234" }, { "tries", "3" },
                { "key", "K3Y" }, { ADM + ".state", "8" }, { MOI + ".state", "8" }, { MOI + ".0", Block }, { "typed_pin", "1234" } };
            // Each line is split at its first '=', so a value may itself contain '='. A key
            // replaces the default, and a later line beats an earlier one.
            foreach (string l in lines) kv[l.Substring(0, l.IndexOf('='))] = l.Substring(l.IndexOf('=') + 1);
            var text = new List<string>();
            foreach (var p in kv) text.Add(p.Key + "=" + p.Value);
            File.WriteAllLines(Path.Combine(dir, reader), text);
        }

        SMCAPI Open(params string[] lines)
        {
            Card("READER 1", lines);
            var api = new SMCAPI();
            api.OpenReader("READER 1");
            return api;
        }

        [Fact]
        public void ListReader_GivesTheReadersByName()
        {
            Card("PRECISE BIOMETRICS PRECISE 250 MC 0");
            Card("ACS ACR39U 0");
            // The readers come back in name order, not in the order their files were written.
            Assert.Equal(new[] { "ACS ACR39U 0", "PRECISE BIOMETRICS PRECISE 250 MC 0" }, new SMCAPI().ListReader());
        }

        [Fact]
        public void OpenReader_FillsTheAtr()
        {
            Card("R");
            var api = new SMCAPI();
            api.OpenReader("R");
            Assert.Equal("3B7896000029A0000000000000", api.atr);
        }

        [Fact]
        public void ReadPidNameAndCid()
        {
            // The short MOI record gives the version, the PID and then a name. The title and first
            // name are joined, so "A#B#C#D" reads as "AB C D".
            var api = Open(MOI + ".0=0003" + "1234567890123" + "A#B#C#D");
            Assert.Equal(1234567890123L, api.ReadPID());
            Assert.Equal("AB C D", api.ReadName());
            Assert.Equal("0123456789ABCDEF", api.ReadCID());
        }

        [Fact]
        public void CheckAuthen_GivesTheAuthorizationAndLaser()
        {
            var api = Open();
            Assert.Equal(1, api.CheckAuthen());
            Assert.Equal("JT1-1234567-89", api.laser.Trim());
            Assert.Equal(0, Open("authorize=FP").CheckAuthen());
        }

        [Fact]
        public void AuthenPIN_GivesZeroTheTriesLeftOrThrowsWhenBlocked()
        {
            Assert.Equal(0, Open().AuthenPIN());
            // A wrong typed PIN returns the tries left, 3 − 1 = 2, while zero tries makes
            // AuthenPIN throw.
            Assert.Equal(2, Open("typed_pin=9999").AuthenPIN());
            var ex = Assert.Throws<SELLEZOException>(() => Open("tries=0").AuthenPIN());
            Assert.Equal("[1002] : SCAPI error : PIN CURRENTLY BLOCKED", ex.error_detail);
        }

        [Fact]
        public void CheckCardAuthen_NeedsAVerifiedHolder()
        {
            var api = Open();
            Assert.Equal("Not Match on Card", Assert.Throws<SELLEZOException>(() => api.CheckCardAuthen("server")).Message);
            api.AuthenPIN();
            // The SAM's request: key id 01 (FP key admin), the length 0012 of the card's cryptogram of "server" as hex, then it.
            string env = api.CheckCardAuthen("server");
            Assert.StartsWith("010012", env);
            // The 12 hex digits after the prefix are the six bytes of "server". They must differ
            // from its plain hex, so the card's cryptogram is not the input.
            Assert.NotEqual(SMCAPI.Bin2Str("server"), env.Substring(6, 12));
        }

        [Fact]
        public void GetPop_ParsesTheMoiBlock()
        {
            var p = Open().getPop();
            Assert.Equal(new[] { "1234567890123", "MR.", "John", "Doe", "Bang Rak", "3100100001234", "1/2 Moo 3  Sub Dist Prov", "12345678901234" },
                new[] { p.pid, p.title, p.fname, p.lname, p.r_addr, p.emp_pid, p.address, p.nImage });
            Assert.Equal("14 Jan 2026", p.edExpiry);
        }

        [Fact]
        public void Failure_CarriesTheErrorDetail()
        {
            // With card=none, OpenReader itself fails and carries status 2002.
            Card("R", "card=none");
            var ex = Assert.Throws<SELLEZOException>(() => new SMCAPI().OpenReader("R"));
            Assert.Equal("[2002] : SCAPI error : NO CARD PRESENT", ex.error_detail);
        }
    }
}
