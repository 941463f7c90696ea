/*
 * Shared test plumbing. Run rethrows any failure of the body on the calling thread. WaitFor pumps
 * messages until a condition holds or 15 seconds pass. NewChecker builds a checker over a fresh
 * ten-word list. The assembly attribute stops tests from running in parallel, so form-driving
 * tests never overlap.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Threading;
using System.Windows.Forms;
using DevExpress.XtraSpellChecker;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace SpellChecker.Tests {
    // Runs a test body on a thread of its own that may own forms, and pumps it while waiting.
    static class Ui {
        public static void Run(Action body) {
            Exception error = null;
            Thread thread = new Thread(() => { try { body(); } catch(Exception e) { error = e; } });
            // Windows Forms windows need a single-threaded apartment thread.
            thread.SetApartmentState(ApartmentState.STA);
            thread.Start();
            thread.Join();
            // An exception on the other thread would otherwise be lost, so it is rethrown here
            // with the original kept as the inner exception.
            if(error != null) throw new Exception(error.Message, error);
        }
        public static void WaitFor(Func<bool> condition) {
            Stopwatch watch = Stopwatch.StartNew();
            while(!condition()) {
                Assert.True(watch.ElapsedMilliseconds < 15000, "timed out");
                Application.DoEvents();
                Thread.Sleep(20);
            }
        }
        public static DevExpress.XtraSpellChecker.SpellChecker NewChecker() {
            string folder = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(folder);
            // Each call gets a new folder, so words added to one checker's custom dictionary
            // cannot reach another test. The list holds "worlds", "wild" and "world", the
            // suggestions CheckTests expects.
            File.WriteAllLines(Path.Combine(folder, "words.txt"), "hello world worlds the cat sat on mat dog wild".Split(' '));
            DevExpress.XtraSpellChecker.SpellChecker checker = new DevExpress.XtraSpellChecker.SpellChecker();
            checker.Dictionaries.Add(new SpellCheckerDictionary(Path.Combine(folder, "words.txt")));
            // The custom dictionary path points into the same folder; the file itself is not
            // written here.
            checker.Dictionaries.Add(new SpellCheckerCustomDictionary(Path.Combine(folder, "custom.txt")));
            return checker;
        }
    }
}
