/*
 * Tests WindowsService1 in two ways: by running it under mono-service with its event log sent to a
 * fresh temporary folder and checking the entries written at start and at stop, and by finding its
 * RunInstaller installer through reflection and checking what that installer would register. The
 * first test needs the mono-service and kill commands on the path.
 */
using System;
using System.ComponentModel;
using System.Configuration.Install;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.ServiceProcess;
using System.Threading;
using WindowsService1;
using Xunit;

namespace CSharpTests
{
    public class WindowsServiceTests
    {
        [Fact]
        public void StartingAndStoppingUnderMonoServiceWritesBothEntries()
        {
            string folder = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"));
            string lockFile = Path.Combine(folder, "service.lock");
            string log = Path.Combine(folder, "NewLog1");
            Directory.CreateDirectory(folder);
            // The -l: option names the lock file in which mono-service records the process id,
            // which the kill below reads.
            var start = new ProcessStartInfo("mono-service", "-l:" + lockFile + " \"" + typeof(Service1).Assembly.Location + "\"")
            {
                UseShellExecute = false,
            };
            // The local event log keeps each log as a subfolder of folder, with one numbered .log
            // file per entry; the checks below expect NewLog1 with entries 1.log and 2.log.
            start.EnvironmentVariables["MONO_EVENTLOG_TYPE"] = "local:" + folder;
            Process.Start(start).WaitForExit();
            // The Starting entry is polled for rather than expected at once; exactly one file must
            // exist before the stop is sent.
            Assert.True(WaitFor(() => Directory.Exists(log) && Directory.GetFiles(log, "*.log").Length == 1));
            // SIGTERM to the recorded process id makes mono-service stop the service, which writes
            // the second entry.
            Process.Start("kill", "-TERM " + File.ReadAllText(lockFile).Trim()).WaitForExit();
            Assert.True(WaitFor(() => Directory.GetFiles(log, "*.log").Length == 2));

            string[] entries = { File.ReadAllText(Path.Combine(log, "1.log")), File.ReadAllText(Path.Combine(log, "2.log")) };
            Assert.All(entries, entry => Assert.Contains("Source: VBSource1", entry));
            Assert.EndsWith("Starting WindowsService1.", entries[0]);
            Assert.EndsWith("Stopping WindowsService1.", entries[1]);
        }

        [Fact]
        public void InstallerToolFindsServiceInstallerForService1UnderLocalSystem()
        {
            // installutil creates each Installer of the assembly that is marked RunInstaller(true).
            Type type = typeof(Service1).Assembly.GetTypes().Single(t =>
                typeof(Installer).IsAssignableFrom(t) && t.GetCustomAttributes(typeof(RunInstallerAttribute), false)
                    .Cast<RunInstallerAttribute>().Any(a => a.RunInstaller));
            var installer = (Installer)Activator.CreateInstance(type);

            var service = installer.Installers.OfType<ServiceInstaller>().Single();
            var process = installer.Installers.OfType<ServiceProcessInstaller>().Single();
            // new Service1() gives the name that the service sets for itself, so the installer
            // must register that same name.
            Assert.Equal(new Service1().ServiceName, service.ServiceName);
            Assert.Equal(ServiceAccount.LocalSystem, process.Account);
        }

        /// <summary>
        /// Polls up to 100 times at 100 ms, about 10 seconds, then tests once more, so a condition
        /// that turns true at the very end still counts.
        /// </summary>
        private static bool WaitFor(Func<bool> condition)
        {
            for (int i = 0; i < 100 && !condition(); i++)
            {
                Thread.Sleep(100);
            }
            return condition();
        }
    }
}
