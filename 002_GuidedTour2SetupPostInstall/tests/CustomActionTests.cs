/*
 * Tests the setup's post-install custom action inside a throwaway Program Files tree built for
 * each test. The constructor lays out the payload, copies iexplore.exe from the stubs folder and
 * points programfiles, PATH and Mono's event log at that tree before any test calls the action.
 * Results are read back from iexplore.log, from getfacl output and from the Application log
 * entries for the action's source.
 */
using System;
using System.Collections;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Threading;
using Xunit;

namespace GuidedTour2.Setup.PostInstall.Tests
{
  /// <summary>
  /// Each test lays the setup's payload in a Program Files folder of its own and points programfiles,
  /// PATH and Mono's event log at it, as the setup's host would run the custom action here.
  /// </summary>
  public class CustomActionTests
  {
    const string Message = "The TaskManagement event source was created successfully.";
    /// <summary>
    /// Resolved five folders above the build output directory, so it depends on the output folder's
    /// depth.
    /// </summary>
    static readonly string Stubs = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../../stubs"));
    static readonly string OriginalPath = Environment.GetEnvironmentVariable("PATH");

    /// <summary>
    /// xUnit makes one instance per test, so each test gets its own random folder and event log.
    /// </summary>
    readonly string programFiles = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName;

    string Product => Path.Combine(programFiles, "Visual Basic .NET Guided Tour");

    public CustomActionTests()
    {
      Directory.CreateDirectory(Path.Combine(programFiles, "Internet Explorer"));
      File.Copy(Path.Combine(Stubs, "iexplore.exe"), Path.Combine(programFiles, "Internet Explorer", "iexplore.exe"));
      Directory.CreateDirectory(Path.Combine(Product, "setup"));
      Directory.CreateDirectory(Path.Combine(Product, "projects/taskmanagement/database"));
      File.WriteAllText(Path.Combine(Product, "setup/read_me_get_started.htm"), "");
      File.WriteAllText(Path.Combine(Product, "projects/taskmanagement/database/tasks.mdb"), "");
      Environment.SetEnvironmentVariable("programfiles", programFiles);
      // The entries are colon-separated, as on Unix, and the stubs come first so their commands
      // win over any with the same name.
      Environment.SetEnvironmentVariable("PATH", Stubs + ":" + OriginalPath);
      // Keeps the event log inside the tree, so each test starts with no sources and no
      // Application log.
      Environment.SetEnvironmentVariable("MONO_EVENTLOG_TYPE", "local:" + Path.Combine(programFiles, "eventlog"));
    }

    static string[] Entries() =>
      new EventLog("Application").Entries.Cast<EventLogEntry>()
        .Where(e => e.Source == CustomAction.EVENT_LOG_SOURCE).Select(e => e.Message.Trim()).ToArray();

    // The custom action starts the browser without waiting for it.
    static bool Eventually(Func<bool> done)
    {
      // Polls up to 100 times at 100 ms each, about ten seconds, then checks once more.
      for (int i = 0; i < 100 && !done(); i++) Thread.Sleep(100);
      return done();
    }

    static string Acl(string path)
    {
      var getfacl = Process.Start(new ProcessStartInfo("getfacl", "-p \"" + path + "\"") { UseShellExecute = false, RedirectStandardOutput = true });
      // Reads all output before waiting, so a full pipe cannot stall getfacl.
      string acl = getfacl.StandardOutput.ReadToEnd();
      getfacl.WaitForExit();
      return acl;
    }

    [Fact]
    public void InstallShowsTheReadmeGrantsAspnetAndWritesTheEntry()
    {
      new CustomAction().Install(new Hashtable());

      string log = Path.Combine(programFiles, "Internet Explorer", "iexplore.log");
      Assert.True(Eventually(() => File.Exists(log)));
      // The path uses backslashes, e.g. /tmp/abc gives /tmp/abc\Visual Basic .NET Guided
      // Tour\setup\read_me_get_started.htm.
      Assert.Equal(programFiles + "\\Visual Basic .NET Guided Tour\\setup\\read_me_get_started.htm", File.ReadAllText(log).Trim());
      foreach (string granted in new[] { "projects/taskmanagement/database", "projects/taskmanagement/database/tasks.mdb" })
        Assert.Contains("user:aspnet:rwx", Acl(Path.Combine(Product, granted)));
      Assert.Equal(new[] { Message }, Entries());
    }

    [Fact]
    public void CreateEventSourceIsTrueWhenTheSourceIsMadeAndWhenItExists()
    {
      Assert.False(EventLog.SourceExists(CustomAction.EVENT_LOG_SOURCE));
      Assert.True(CustomAction.CreateEventSource());
      Assert.True(EventLog.SourceExists(CustomAction.EVENT_LOG_SOURCE));
      Assert.True(CustomAction.CreateEventSource());
    }

    [Fact]
    public void InstallThrowsAndWritesNoEntryWhenCaclsIsMissing()
    {
      // Only the temp tree is left on PATH, so neither the stubs nor system commands can be found.
      Environment.SetEnvironmentVariable("PATH", programFiles);

      Assert.ThrowsAny<Exception>(() => new CustomAction().Install(new Hashtable()));
      Assert.False(EventLog.Exists("Application"));
    }
  }
}
