/*
 * Checks that Starter.StartAppAssistantNoAdmin hands the root path to the started program as one
 * argument: it plants a shell script where that program is looked for, and compares the argument
 * lines the script records with the expected array.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Threading;
using Xunit;

namespace VelveVia.Tests
{
    public class StarterTests
    {
        // Mono starts "D:\APP1\App.exe" as /APP1/App.exe (drive letter dropped, slashes turned), so a
        // script put there for the test records the arguments the started program receives.
        [Theory]
        [InlineData("C:\\ERP Kok\\a\"b\\", new[] { "C:\\ERP Kok\\a\"b\\", "App.exe" })]
        [InlineData(null, new[] { "App.exe" })]
        public void StartedAppReceivesTheRootPathAsOneArgument(string rootPath, string[] expected)
        {
            const string appDir = "/APP1";
            string app = appDir + "/App.exe";
            // A fresh name for each run keeps a leftover record from an earlier run from being
            // read.
            string record = Path.Combine(Path.GetTempPath(), "VelveVia_" + Guid.NewGuid().ToString("N"));
            // Cleanup removes the directory only if this test created it.
            bool madeDir = !Directory.Exists(appDir);
            Assert.False(File.Exists(app), app + " already exists");
            Directory.CreateDirectory(appDir);
            try
            {
                // The script writes to .tmp and then renames it, so the polling loop never reads a
                // half-written record.
                File.WriteAllText(app, "#!/bin/sh\nfor a in \"$@\"; do printf '%s\\n' \"$a\"; done > '" + record + ".tmp'\nmv '" + record + ".tmp' '" + record + "'\n");
                Process.Start("chmod", "+x " + app).WaitForExit();

                Starter.StartAppAssistantNoAdmin(rootPath);

                // Polls up to 100 times at 100 ms, about 10 seconds; if no record appears,
                // File.ReadAllLines throws and the test fails.
                for (int i = 0; i < 100 && !File.Exists(record); i++) Thread.Sleep(100);
                Assert.Equal(expected, File.ReadAllLines(record));
            }
            finally
            {
                File.Delete(app);
                if (madeDir) Directory.Delete(appDir);
                File.Delete(record);
            }
        }
    }
}
