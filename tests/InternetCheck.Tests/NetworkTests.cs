/*
 * Exercises the Network report end to end by running Program.Main under a WinForms timer that
 * dismisses the purchase dialog and then passes the visible report to one test step. Steps read
 * controls by their names and fire protected event methods through reflection. Closing the report
 * ends Main. RunMain then disposes any forms still open. Tests share static state and the global
 * default proxy, so the assembly turns off parallel runs.
 */
using System;
using System.Linq;
using System.Net;
using System.Net.NetworkInformation;
using System.Windows.Forms;
using InternetCheck;
using Xunit;
using Help = InternetCheck.Help;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

// The jobs of the network report, through form Network as Program.Main runs it. Each test starts
// behind the purchase pop-up, which it dismisses as a user would, by pressing its OK button.
public class NetworkTests
{
    // Runs Program.Main; each tick clicks OK on an open message box, then hands the report window
    // to the test's step once, which closes it. After 30 s the run is ended and the test fails.
    static bool popupDismissed;

    static void RunMain(Action<Network> step)
    {
        // Set once the step has run, so the step never runs twice in one RunMain.
        bool done = false;
        int ticks = 0;
        Timer driver = new Timer { Interval = 200 };
        driver.Tick += (sender, e) =>
        {
            // 150 ticks at 200 ms each give the 30 s limit; ExitThread ends Application.Run, so
            // Main returns.
            if (++ticks > 150) Application.ExitThread();
            // Requiring Modal limits clicks to dialogs shown with ShowDialog; a window shown
            // without ShowDialog that has an accept button, such as a Help window, stays open.
            Form box = Application.OpenForms.Cast<Form>().FirstOrDefault(f => !(f is Network) && f.AcceptButton != null && f.Modal);
            if (box != null)
            {
                popupDismissed = true;
                ((Button)box.AcceptButton).PerformClick();
                // At most one dialog is handled per tick; the step only runs on a later tick with
                // no dialog left.
                return;
            }
            Network report = Application.OpenForms.OfType<Network>().FirstOrDefault();
            if (report == null || !report.Visible || done) return;
            done = true;
            step(report);
        };
        driver.Start();
        try
        {
            Program.Main();
        }
        finally
        {
            driver.Dispose();
            // ToList copies the collection first, because disposing a form removes it from
            // OpenForms during the loop.
            foreach (Form f in Application.OpenForms.Cast<Form>().ToList()) f.Dispose();
        }
        Assert.True(done && ticks <= 150, "the report window did not show, or was not closed");
    }

    /// <summary>
    /// The string indexer searches only direct children by Name; an unknown name gives null and a
    /// NullReferenceException.
    /// </summary>
    static string Box(Form form, string name) { return form.Controls[name].Text; }

    static void Raise(Control control, string method, EventArgs e)
    {
        // Protected On* methods are the only way to raise a link click or double-click without
        // real input.
        control.GetType().GetMethod(method, System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).Invoke(control, new object[] { e });
    }

    [Fact]
    public void Report_AfterThePopUp_FillsTheBoxesAndMarksEmptyOnesRed()
    {
        // Reset because the flag is static and an earlier test has already set it.
        popupDismissed = false;
        RunMain(report =>
        {
            Assert.True(popupDismissed);
            Assert.Equal("Settings for Computer - " + Environment.MachineName, Box(report, "lblHead"));
            Assert.Equal("127.0.0.1", Box(report, "txtWAN"));
            // The router box shows a gateway of an adapter that is up, wherever that adapter is listed.
            var gateways = NetworkInterface.GetAllNetworkInterfaces().Where(n => n.OperationalStatus == OperationalStatus.Up)
                .SelectMany(n => n.GetIPProperties().GatewayAddresses).Select(g => g.Address.ToString()).ToList();
            // Checked only when some adapter that is up has a gateway.
            if (gateways.Count > 0) Assert.Contains(Box(report, "txtRouter"), gateways);
            foreach (string name in new[] { "txtLAN", "txtWAN", "txtRouter", "txtDNS" })
                Assert.Equal(Box(report, name) == "", report.Controls[name].BackColor == System.Drawing.Color.Red);
            // The expected log is written with CRLF and converted to this platform's line ending.
            Assert.Equal("Start Checker - GetWAN\r\nStart GetDefaultGateWay\r\nStart GetDNS\r\nEnd Checker\r\n".Replace("\r\n", Environment.NewLine), Box(report, "txtMsg"));
            report.Close();
        });
    }

    [Fact]
    public void Report_WhenTheWanLookupFails_LeavesWanRedAndLogsTheError()
    {
        IWebProxy proxy = WebRequest.DefaultWebProxy;
        // Port 9 on the loopback address serves as a proxy that requests are not expected to get
        // through.
        WebRequest.DefaultWebProxy = new WebProxy("http://127.0.0.1:9");
        try
        {
            RunMain(report =>
            {
                Assert.Equal("", Box(report, "txtWAN"));
                Assert.Equal(System.Drawing.Color.Red, report.Controls["txtWAN"].BackColor);
                string[] log = Box(report, "txtMsg").Split(new[] { Environment.NewLine }, StringSplitOptions.None);
                Assert.Equal(new[] { "Start Checker - GetWAN", "Start GetDefaultGateWay" }, new[] { log[0], log[2] });
                // The middle line holds the error message, whose text depends on how the request
                // failed.
                Assert.NotEqual("", log[1]);
                report.Close();
            });
        }
        finally
        {
            // Restored because DefaultWebProxy is process-wide and later tests need the normal
            // proxy.
            WebRequest.DefaultWebProxy = proxy;
        }
    }

    [Fact]
    public void HelpLinks_EachOpenAHelpWindowWithTheirText()
    {
        RunMain(report =>
        {
            var links = new[] { ("hlpLAN", "LAN (Local Area Network) ADDRESS"), ("hlpWAN", "WAN (Wide Area Network) ADDRESS"), ("hlpRouter", "ROUTER"), ("hlpDNS", "DNS SERVERS") };
            foreach (var (name, heading) in links)
            {
                LinkLabel link = (LinkLabel)report.Controls[name];
                Raise(link, "OnLinkClicked", new LinkLabelLinkClickedEventArgs(link.Links[0]));
                // Last picks the newest window, because Help windows from earlier links stay open.
                Help help = Application.OpenForms.OfType<Help>().Last();
                Assert.True(help.Visible);
                Assert.Contains(help.Controls.Cast<Control>(), c => c.Text.StartsWith(heading + Environment.NewLine + Environment.NewLine));
            }
            // Four windows means each click opened its own window.
            Assert.Equal(4, Application.OpenForms.OfType<Help>().Count());
            report.Close();
        });
    }

    [Fact]
    public void DnsLabel_DoubleClickShowsAndHidesTheLog()
    {
        RunMain(report =>
        {
            Control log = report.Controls["txtMsg"];
            Assert.False(log.Visible);
            Raise(report.Controls["lblDNS"], "OnDoubleClick", EventArgs.Empty);
            Assert.True(log.Visible);
            Raise(report.Controls["lblDNS"], "OnDoubleClick", EventArgs.Empty);
            Assert.False(log.Visible);
            report.Close();
        });
    }

    [Fact]
    public void CloseButton_ClosesTheWindowAndEndsTheProgram()
    {
        RunMain(report =>
        {
            ((Button)report.Controls["btnClose"]).PerformClick();
            Assert.True(report.IsDisposed);
        });
    }
}
