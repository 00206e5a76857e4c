/*
 * Fills a Windows Forms window with this computer's network settings when it loads: a local IPv4
 * address, the public address returned by a web lookup, the default gateway and the DNS server
 * list. Network_Load calls the four lookup helpers in turn and writes each result into its
 * read-only box. Progress lines and exception messages go to the hidden txtMsg log, which the
 * helpers also write to. prcValidate then paints red every box that is still empty. Help links
 * open separate Help windows with fixed explanations, and double-clicking the DNS label shows or
 * hides the log.
 */
using System;
using System.Data;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.NetworkInformation;
using System.Net.Sockets;
using System.Windows.Forms;

namespace InternetCheck
{
    public partial class Network : Form
    {
        public Network()
        {
            // InitializeComponent attaches Network_Load to the Load event, so the lookups run when
            // the form is first shown, not here.
            InitializeComponent();
        }

        private void Network_Load(object sender, EventArgs e)
        {
            try
            {

                lblHead.Text = "Settings for Computer - " + Environment.MachineName;

                // The message box is modal, so none of the lookups below start until the user
                // dismisses it.
                MessageBox.Show("IXTEVIK Solutions " + Environment.NewLine
                                                  + Environment.NewLine
                                                  + "To Stop this POP-UP" + Environment.NewLine
                                                  + "please Purchase the Full Version" + Environment.NewLine
                                                  + "at http://IXTEVIKSolutions.example");


                string LocalIPE;
                string LocalIPW;




                LocalIPE = GetLocalIPv4(NetworkInterfaceType.Ethernet);
                LocalIPW = GetLocalIPv4(NetworkInterfaceType.Wireless80211);

                // Ethernet takes priority, and wireless is used only when no running Ethernet
                // adapter has an IPv4 address. If neither type has one, txtLAN ends up empty and
                // prcValidate later marks it red.
                if (LocalIPE != "")
                {
                    lblLAN.Text = "LAN Cabled Ethernet:";
                    txtLAN.Text = LocalIPE;
                }
                else
                {
                    lblLAN.Text = "LAN Wireless:";
                    txtLAN.Text = LocalIPW;
                }

                // Progress lines build up in txtMsg, so the log shows how far the sequence got
                // before any exception.
                txtMsg.Text = txtMsg.Text + "Start Checker - GetWAN" + Environment.NewLine;

                txtWAN.Text = GetWAN();

                txtMsg.Text = txtMsg.Text + "Start GetDefaultGateWay" + Environment.NewLine;

                // GetDefaultGateway has no catch of its own. An exception there jumps to the catch
                // below and skips the DNS lookup, which leaves txtDNS empty and red.
                txtRouter.Text = Convert.ToString(GetDefaultGateway());

                txtMsg.Text = txtMsg.Text + "Start GetDNS" + Environment.NewLine;

                txtDNS.Text = DisplayDnsAddresses();

                txtMsg.Text = txtMsg.Text + "End Checker" + Environment.NewLine;

                btnClose.Select();

                // The log stays hidden unless the user double-clicks the DNS label.
                txtMsg.Visible = false;

                prcValidate();
            }
            catch (Exception ex)
            {
                // prcValidate also runs after a failure, so the boxes that were not filled before
                // the exception are still flagged.
                txtMsg.Text = txtMsg.Text + ex.Message + Environment.NewLine;
                prcValidate();
            }
        }



        public string GetLocalIPv4(NetworkInterfaceType _type)
        {

            try
            {

                string output = "";
                foreach (NetworkInterface item in NetworkInterface.GetAllNetworkInterfaces())
                {
                    if (item.NetworkInterfaceType == _type && item.OperationalStatus == OperationalStatus.Up)
                    {
                        foreach (UnicastIPAddressInformation ip in item.GetIPProperties().UnicastAddresses)
                        {
                            if (ip.Address.AddressFamily == AddressFamily.InterNetwork)
                            {
                                output = ip.Address.ToString();
                            }
                        }
                    }
                }
                return output;
            }
            catch (Exception ex)
            {
                txtMsg.Text = txtMsg.Text + ex.Message + Environment.NewLine;
                return "";
            }
        }

        public static IPAddress GetDefaultGateway()
        {
            // The first adapter that is up and has a gateway is inspected, so a loopback, virtual or
            // down adapter listed before it does not leave the router box empty.
            var card = NetworkInterface.GetAllNetworkInterfaces().FirstOrDefault(n => n.OperationalStatus == OperationalStatus.Up && n.GetIPProperties().GatewayAddresses.Count > 0);
            // Null results reach Convert.ToString in Network_Load, which turns them into an empty
            // string, so prcValidate marks the router box red.
            if (card == null) return null;

            // Only the first gateway listed for that adapter is returned, even when it has
            // several.
            var address = card.GetIPProperties().GatewayAddresses.FirstOrDefault();
            if (address == null) return null;
            return address.Address;
        }

        /// <summary>
        /// Returns the response body of the lookup URL exactly as read, with no trimming or
        /// parsing. After an exception it logs the message and returns an empty string. The request
        /// is synchronous, so Network_Load waits for it.
        /// </summary>
        public string GetWAN()
        {
            try
            {
                // using PHP code
                WebClient client = new WebClient();
                string str = "";

                using (client)
                using (StreamReader sr = new StreamReader(client.OpenRead("http://ip-lookup.example/getip.php")))
                {
                    str = sr.ReadToEnd();
                }

                return str;
            }
            catch (Exception ex)
            {
                txtMsg.Text = txtMsg.Text + ex.Message + Environment.NewLine;
                return "";
            }

        }

        private void linkLabel1_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
        {
            // Opens the URL through the shell's default handler for web links.
            System.Diagnostics.Process.Start("http://www.hpcsolutions.example");
        }


        /// <summary>
        /// Collects the DNS servers of every adapter, whatever its operational status, one per
        /// line. Servers listed by several adapters appear once per adapter.
        /// </summary>
        public String DisplayDnsAddresses()
        {
            String DnsAddresses;

            try
            {
                DnsAddresses = "";

                NetworkInterface[] nics = NetworkInterface.GetAllNetworkInterfaces();

                foreach (NetworkInterface adapter in nics)
                {

                    IPInterfaceProperties properties = adapter.GetIPProperties();


                    IPAddressCollection dnsServers = properties.DnsAddresses;
                    if (dnsServers.Count > 0)
                    {
                        foreach (IPAddress address in dnsServers)
                        {
                            if (int.TryParse(address.ToString().Substring(0, 1), out _))
                            {
                                // The newline separator is added only once the string is
                                // non-empty, so the result never starts with a blank line.
                                DnsAddresses = DnsAddresses + (DnsAddresses == "" ? address.ToString() : Environment.NewLine + address.ToString());

                            }
                        }

                    }
                }

                return DnsAddresses;
            }
            catch (Exception ex)
            {
                txtMsg.Text = txtMsg.Text + ex.Message + Environment.NewLine;
                return "";
            }

        }
        /// <summary>
        /// Each help link builds its text and opens a new non-modal Help window, so repeated clicks
        /// open several windows.
        /// </summary>
        private void hlpLAN_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
        {

            string HelpMsg;

            HelpMsg = "LAN (Local Area Network) ADDRESS" + Environment.NewLine;
            HelpMsg = HelpMsg + Environment.NewLine;
            HelpMsg = HelpMsg + "Your LAN Address is the internal address of this device " + Environment.NewLine;
            HelpMsg = HelpMsg + "in your home or business Network." + Environment.NewLine;
            HelpMsg = HelpMsg + Environment.NewLine;
            HelpMsg = HelpMsg + "Every Device at your home or business will have a unique " + Environment.NewLine;
            HelpMsg = HelpMsg + "LAN Address, otherwise there will be a problems connecting " + Environment.NewLine;
            HelpMsg = HelpMsg + "to other devices, Printers, Servers and also the Internet." + Environment.NewLine;

            Form newForm = new Help(HelpMsg);
            newForm.Show();

        }

        private void hlpWAN_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
        {
            string HelpMsg;

            HelpMsg = "WAN (Wide Area Network) ADDRESS" + Environment.NewLine;
            HelpMsg = HelpMsg + Environment.NewLine;
            HelpMsg = HelpMsg + "Your WAN Address is the external address of this device " + Environment.NewLine;
            HelpMsg = HelpMsg + "and all devices in your home or business Network." + Environment.NewLine;
            HelpMsg = HelpMsg + Environment.NewLine;
            HelpMsg = HelpMsg + "Every Device at your home or business will normally " + Environment.NewLine;
            HelpMsg = HelpMsg + "use the same value for WAN Address." + Environment.NewLine;
            HelpMsg = HelpMsg + Environment.NewLine;
            HelpMsg = HelpMsg + "If there is no value then you will have a problem" + Environment.NewLine;
            HelpMsg = HelpMsg + "Connecting to the Internet." + Environment.NewLine;

            Form newForm = new Help(HelpMsg);
            newForm.Show();

        }

        private void hlpRouter_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
        {
            string HelpMsg;

            HelpMsg = "ROUTER" + Environment.NewLine;
            HelpMsg = HelpMsg + Environment.NewLine;
            HelpMsg = HelpMsg + "Your ROUTER is the device supplied by your " + Environment.NewLine;
            HelpMsg = HelpMsg + "Broadband/Internet Provider." + Environment.NewLine;
            HelpMsg = HelpMsg + Environment.NewLine;
            HelpMsg = HelpMsg + "This value is the LAN Address of the Device" + Environment.NewLine;
            HelpMsg = HelpMsg + "at your home or business." + Environment.NewLine;
            HelpMsg = HelpMsg + Environment.NewLine;
            HelpMsg = HelpMsg + "This value is normally the same for all" + Environment.NewLine;
            HelpMsg = HelpMsg + "devices on the same Network." + Environment.NewLine;


            Form newForm = new Help(HelpMsg);
            newForm.Show();

        }

        private void hlpDNS_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
        {
            string HelpMsg;

            HelpMsg = "DNS SERVERS" + Environment.NewLine;
            HelpMsg = HelpMsg + Environment.NewLine;
            HelpMsg = HelpMsg + "Quite simply these are like Telephone" + Environment.NewLine;
            HelpMsg = HelpMsg + "Directories for the Internet." + Environment.NewLine;
            HelpMsg = HelpMsg + Environment.NewLine;
            HelpMsg = HelpMsg + "They hold a list of all Website names" + Environment.NewLine;
            HelpMsg = HelpMsg + "and convert them into numbers. " + Environment.NewLine;
            HelpMsg = HelpMsg + Environment.NewLine;
            HelpMsg = HelpMsg + "These numbers are known technically" + Environment.NewLine;
            HelpMsg = HelpMsg + " as Internet Protocol (IP) addresses." + Environment.NewLine;

            Form newForm = new Help(HelpMsg);
            newForm.Show();

        }

        /// <summary>
        /// Colors are only ever set to red, never reset. A box counts as failed only when its text
        /// is exactly empty.
        /// </summary>
        private void prcValidate()
        {
            if (txtLAN.Text == "") { txtLAN.BackColor = Color.Red; }
            if (txtWAN.Text == "") { txtWAN.BackColor = Color.Red; }
            if (txtRouter.Text == "") { txtRouter.BackColor = Color.Red; }
            if (txtDNS.Text == "") { txtDNS.BackColor = Color.Red; }
        }

        private void btnClose_Click(object sender, EventArgs e)
        {
            Close();
        }

        private void lblDNS_DoubleClick(object sender, EventArgs e)
        {
            // Toggles the diagnostic log that Network_Load hides after its lookups.
            txtMsg.Visible = !txtMsg.Visible;

        }
    }
}
