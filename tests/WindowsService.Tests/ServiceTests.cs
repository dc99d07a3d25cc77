/*
 * Runs the service executable under mono-service as an end-to-end test and checks how it reacts to
 * Unix signals. MonoServiceFactAttribute skips the test when ServiceTests.MonoService finds no
 * mono-service on PATH. The test writes a free loopback port into the server's preferences and
 * starts the process. After each signal sent through Signal, it polls with DBLIST requests through
 * WaitFor, and LogCount compares the stop lines in the server log before and after. The finally
 * block kills a process that is still running, deletes the temporary work folder, and deletes the
 * company folder only if the test created it.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Reflection;
using System.Threading;
using Xunit;

namespace WindowsService.Tests
{
    /// <summary>A test that needs mono-service; it is skipped where mono-service is not installed.</summary>
    public sealed class MonoServiceFactAttribute : FactAttribute
    {
        public MonoServiceFactAttribute()
        {
            // A non-null Skip makes xUnit report the test as skipped instead of running it.
            if (ServiceTests.MonoService == null) Skip = "mono-service is not installed";
        }
    }

    public class ServiceTests
    {
        /// <summary>
        /// Takes the first PATH folder holding a file named mono-service, or null if none does;
        /// with PATH unset, the single empty entry makes it look for mono-service in the current
        /// directory.
        /// </summary>
        internal static readonly string MonoService = (Environment.GetEnvironmentVariable("PATH") ?? "")
            .Split(Path.PathSeparator).Select(folder => Path.Combine(folder, "mono-service")).FirstOrDefault(File.Exists);

        /// <summary>
        /// The service exe under mono-service, on a free loopback port written into its preferences: it answers DBLIST,
        /// SIGUSR1 (pause) stops the server, SIGUSR2 (continue) starts it again, SIGTERM stops the service.
        /// </summary>
        [MonoServiceFact]
        public void ServiceAnswersPausesContinuesAndStopsOnSignals()
        {
            Assembly service = typeof(WindowsServiceInstaller).Assembly;
            string company = service.GetCustomAttribute<AssemblyCompanyAttribute>()?.Company ?? "";
            string companyFolder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), company);
            string dataFolder = Path.Combine(companyFolder, "Contact Manager Server");
            // Read before the folders are created, so cleanup removes the company folder only when
            // this run made it.
            bool existed = Directory.Exists(companyFolder);
            string work = Path.Combine(Path.GetTempPath(), "ServiceTests-" + Guid.NewGuid().ToString("N"));
            string lockFile = Path.Combine(work, "service.lock");
            string serverLog = Path.Combine(dataFolder, "Log", "ContactManagerServer.txt");
            Directory.CreateDirectory(work);
            Directory.CreateDirectory(dataFolder);

            // The port the server reads at each start: the preference Port of its data folder.
            int port = FreePort();
            LibraryGlobal.PreferencesMgnt.ChangePrefsDirectory(dataFolder + Path.DirectorySeparatorChar, false);
            LibraryGlobal.PreferencesMgnt.SetPreferences("Port", port, "HttpNetwork");
            string url = "http://127.0.0.1:" + port;
            // Counts the stop lines already in the log, so a log left over from earlier runs still
            // allows an exact check for one new line.
            int stopped = LogCount(serverLog, "service is stopped.");

            // --no-daemon keeps mono-service in the foreground, so running.Id is the process that
            // the signals reach.
            var start = new ProcessStartInfo(MonoService, "--no-daemon -l:" + lockFile + " -d:" + work + " " + Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "WindowsService.exe"))
            {
                UseShellExecute = false,
                RedirectStandardOutput = true,
                RedirectStandardError = true,
            };
            start.EnvironmentVariables["MONO_IOMAP"] = "all";
            start.EnvironmentVariables["HTTP_SERVER_ADDRESS"] = "127.0.0.1";
            Process running = Process.Start(start);
            // Reading both redirected streams asynchronously drains the pipes, so a full buffer
            // cannot stall the service.
            running.BeginOutputReadLine();
            running.BeginErrorReadLine();
            try
            {
                // Allows up to 60 seconds (240 retries of 250 ms) for startup; a null answer means
                // the request got no reply.
                string answer = WaitFor(() => LibraryHTTP.HttpClientMod.POSTrequest(url, "DBLIST"), text => text != null, 60);
                Assert.StartsWith("]|[SERVICE]|[True]|[", answer);

                Signal("USR1", running.Id);
                Assert.Null(WaitFor(() => LibraryHTTP.HttpClientMod.POSTrequest(url, "DBLIST"), text => text == null, 20));
                Signal("USR2", running.Id);
                Assert.StartsWith("]|[SERVICE]|[", WaitFor(() => LibraryHTTP.HttpClientMod.POSTrequest(url, "DBLIST"), text => text != null, 20));

                Signal("TERM", running.Id);
                Assert.True(running.WaitForExit(30000), "the service did not stop on SIGTERM");
                Assert.False(File.Exists(lockFile));
                Assert.Null(LibraryHTTP.HttpClientMod.POSTrequest(url, "DBLIST"));
                Assert.Equal(stopped + 1, LogCount(serverLog, "service is stopped."));
            }
            finally
            {
                // Reached when an assertion failed before SIGTERM, so no service is left running
                // on the port.
                if (!running.HasExited) Signal("KILL", running.Id);
                Directory.Delete(work, true);
                if (!existed) Directory.Delete(companyFolder, true);
            }
        }

        private static int FreePort()
        {
            var listener = new TcpListener(IPAddress.Loopback, 0);
            listener.Start();
            int port = ((IPEndPoint)listener.LocalEndpoint).Port;
            listener.Stop();
            return port;
        }

        private static void Signal(string name, int processId)
        {
            // Waits for kill to finish, so the signal has been sent before polling begins.
            Process.Start("kill", "-" + name + " " + processId).WaitForExit();
        }

        private static int LogCount(string logFile, string line)
        {
            // EndsWith matches the message whatever comes before it on the line; a missing log
            // counts as zero.
            return File.Exists(logFile) ? File.ReadAllLines(logFile).Count(text => text.EndsWith(line)) : 0;
        }

        /// <summary>
        /// Calls request once, then every 250 ms until isDone holds or seconds*4 retries pass. For
        /// seconds=20 that is 80 retries. It returns the last answer either way, so the caller's
        /// assertion reports a timeout.
        /// </summary>
        private static string WaitFor(Func<string> request, Func<string, bool> isDone, int seconds)
        {
            string answer = request();
            for (int tries = 0; !isDone(answer) && tries < seconds * 4; tries++)
            {
                Thread.Sleep(250);
                answer = request();
            }
            return answer;
        }
    }
}
