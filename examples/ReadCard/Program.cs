/*
 * Console example that lists the readers SMCAPI reports, opens the one picked by the first
 * argument (0 when none is given) and prints each card field it can read. Every call goes through
 * Try, so a SELLEZOException is printed instead of ending the run. Only a failed ListReader or
 * OpenReader makes Main return, and each later read runs whether or not the one before it failed.
 */
using System;
using SELLEZOLibrary;
using SELLEZOLibrary.Model;

namespace ReadCard
{
    /// <summary>
    /// Reads a card through SMCAPI: ReadCard [reader index, default 0].
    /// </summary>
    class Program
    {
        static SMCAPI api = new SMCAPI();

        static void Main(string[] args)
        {
            string[] readers = null;
            // readers is set inside the lambda, so it stays null only when Try returns false, and
            // Main has already returned by then.
            if (!Try("ListReader", () => readers = api.ListReader())) return;
            for (int i = 0; i < readers.Length; i++) Console.WriteLine("reader " + i + ": " + readers[i]);
            int index = args.Length > 0 ? int.Parse(args[0]) : 0;
            if (index >= readers.Length) { Console.WriteLine("no reader " + index); return; }

            if (!Try("OpenReader", () => Console.WriteLine("attempt " + api.OpenReader(readers[index]) + ", atr " + api.atr))) return;
            Try("ReadCID", () => Console.WriteLine("CID " + api.ReadCID().Trim()));
            Try("ReadPID", () => Console.WriteLine("PID " + api.ReadPID()));
            Try("ReadName", () => Console.WriteLine("name " + api.ReadName()));
            Try("CheckAuthen", () => Console.WriteLine("personalization " + api.CheckAuthen() + ", laser " + api.laser.Trim()));
            Try("AuthenPIN", () => Console.WriteLine("AuthenPIN " + api.AuthenPIN()));
            Try("getPop", () =>
            {
                PeopleData p = api.getPop();
                Console.WriteLine("pop " + p.pid + " " + p.title + p.fname + " " + p.lname + " / " + p.etitle + " " + p.efname + " " + p.elname);
                Console.WriteLine("born " + p.edob + ", sex " + p.sex + ", issued " + p.edIssue + ", expires " + p.edExpiry);
                Console.WriteLine("address " + p.address);
            });
        }

        static bool Try(string call, Action action)
        {
            try { action(); return true; }
            catch (SELLEZOException ex)
            {
                // error_detail is null for an exception built from a message alone, so the message
                // is printed in that case.
                Console.WriteLine(call + " failed: " + (ex.error_detail ?? ex.Message));
                return false;
            }
        }
    }
}
