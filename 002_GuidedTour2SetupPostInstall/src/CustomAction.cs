/*
 * Runs as an installer custom action: after the base install it opens a readme page in the
 * browser, grants the aspnet account change access to a database folder and file through cacls,
 * and registers an event log source. Each external process is started in sequence, and the cacls
 * runs are waited on before moving on.
 */
using System;
using System.ComponentModel;
using System.Collections;
using System.Configuration.Install;
using System.Diagnostics;

namespace GuidedTour2.Setup.PostInstall
{
  /// <summary>
  /// RunInstaller(true) lets installer tools discover and run this class.
  /// </summary>
  [RunInstaller(true)]
  public class CustomAction : Installer
  {
    public const string EVENT_LOG_SOURCE = "TaskManagement";
    private System.ComponentModel.Container components = null;

    public CustomAction()
    {
      InitializeComponent();
    }

    private void InitializeComponent()
    {
      components = new System.ComponentModel.Container();
    }

    /// <summary>
    /// Returns true when the source already exists or was just created, and false only when
    /// creation throws, such as without registry write rights.
    /// </summary>
    public static bool CreateEventSource()
    {
      // Search for the source name in the registry.
      if(!EventLog.SourceExists(EVENT_LOG_SOURCE))
      {
        try
        {
          //Create the event source if it does not exist. 
          EventLog.CreateEventSource(EVENT_LOG_SOURCE, "Application");
          return true;
        }
        catch
        {
          return false;
        }
      }
      else
      {
        return true;
      }
    }

    public override void Install(IDictionary stateSaver)
    {
      base.Install(stateSaver);

      try
      {
        // A missing programfiles variable concatenates as empty, so each path would start with a
        // backslash.
        string readme      = Environment.GetEnvironmentVariable("programfiles") + "\\Visual Basic .NET Guided Tour\\setup\\";
        string projectsDir = Environment.GetEnvironmentVariable("programfiles") + "\\Visual Basic .NET Guided Tour\\projects\\";
        string ieDir       = Environment.GetEnvironmentVariable("programfiles") + "\\Internet Explorer\\";

        // start ie to show the readme file
        ProcessStartInfo psieStartInfo = new ProcessStartInfo();
        psieStartInfo.FileName = ieDir + "iexplore.exe";
        psieStartInfo.Arguments = "\"" + readme + "read_me_get_started.htm\"";
        // The browser process is not awaited, so installation continues while the page stays open.
        psieStartInfo.UseShellExecute = true;
        Process.Start(psieStartInfo);

        // set up database folder permission
        ProcessStartInfo cacls1 = new ProcessStartInfo();
        cacls1.FileName = "cacls.exe";
        // /E edits the existing access list instead of replacing it; /G grants aspnet Change (C)
        // access.
        cacls1.Arguments = "\"" + projectsDir+"taskmanagement\\database" + "\" /E /G aspnet:C" ;
        cacls1.UseShellExecute = false;
        // Output is read asynchronously so cacls cannot block on a full pipe; with no handler
        // attached, the lines are discarded.
        cacls1.RedirectStandardOutput = true;
        cacls1.RedirectStandardError = true;
        Process process1 = Process.Start(cacls1);
        process1.BeginOutputReadLine();
        process1.BeginErrorReadLine();
        process1.WaitForExit();
        process1.Close();

        // set up access database file permission
        ProcessStartInfo cacls2 = new ProcessStartInfo();
        cacls2.FileName = "cacls.exe";
        cacls2.Arguments = "\"" + projectsDir+"taskmanagement\\database\\tasks.mdb" + "\" /E /G aspnet:C" ;
        cacls2.UseShellExecute = false;
        cacls2.RedirectStandardOutput = true;
        cacls2.RedirectStandardError = true;
        Process process2 = Process.Start(cacls2);
        process2.BeginOutputReadLine();
        process2.BeginErrorReadLine();
        process2.WaitForExit();
        process2.Close();

        // set up event log
        if (CreateEventSource())
        {
          // Also runs when the source already existed, because CreateEventSource returns true in
          // that case too.
          EventLog.WriteEntry(CustomAction.EVENT_LOG_SOURCE,
            "The TaskManagement event source was created successfully.");
        }
      }
      catch (Exception e)
      {
        throw e;
      }
    }
  }
}
