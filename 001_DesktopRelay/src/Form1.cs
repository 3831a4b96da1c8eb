/*
 * Runs a network relay server and a serial heartbeat port, and shows their link states and packet
 * counts on a timer. Load opens the heartbeat port, starts the NetRelayServer and enables
 * PacketTimer, which refreshes the counters and check boxes and reopens the port if it is closed.
 * The return button sends a reset on the port and stops the server. One second later
 * CloseDelayTimer launches an external program and starts AppTimer, which polls the running
 * processes and exits once a window titled with "GC" has been seen on 20 ticks.
 */
using System;
using System.Diagnostics;
using System.Drawing;
using System.Net;
using System.Windows.Forms;
using Microsoft.VisualBasic;

namespace Desktop_Relay
{
	public partial class Form1 : System.Windows.Forms.Form
	{

		bool USBIsUp;


		private NetRelayServer _Net;

		/// <summary>
		/// The setter moves the MessageReady subscription, so only the current server raises
		/// MsgHandler.
		/// </summary>
		private NetRelayServer Net {
			get { return _Net; }
			set {
				if (_Net != null) {
					_Net.MessageReady -= MsgHandler;
				}

				_Net = value;
				if (_Net != null) {
					_Net.MessageReady += MsgHandler;
				}

			}
		}

		public Form1()
		{
			FormClosing += Form1_FormClosing;
			Load += Form1_Load;
			InitializeComponent();
		}

		private void Form1_Load(object sender, EventArgs e)
		{
			string[] verStr;
			string ver;
			IPAddress[] addlist;
			IPHostEntry entry;
			string hostname;


			ver = Application.ProductVersion;
			verStr = Strings.Split(ver, ".");
			Text = "CAN Relay" + verStr[0] + "." + verStr[1];

			hostname = Dns.GetHostName();
			entry = Dns.GetHostByName(hostname);
			addlist = entry.AddressList;

			lblIP.Text = addlist[0].ToString();

			try {
				HeartBeatPort.Open();
				HeartBeatPort.Write("H"); //Heartbeat
			} catch (Exception ex) {

			}


			Net = new NetRelayServer();
			Net.Start();



			PacketTimer.Enabled = true;
		}

		private void Form1_FormClosing(object sender, FormClosingEventArgs e)
		{
			PacketTimer.Enabled = false;
			try {
				HeartBeatPort.Close();
				HeartBeatPort.Dispose();
			} catch (Exception ex) {

			}


			Net.Stop();


		}

		private void PacketTimer_Tick(object sender, EventArgs e)
		{
			try {
				// The GC-to-PC count is shown divided by 15 and rounded, e.g. 45 shows as 3.
				lblGC.Text = ((int)Math.Round(Globals.GC2PCCount / 15.0)).ToString();
				lblPC.Text = Globals.PC2GCCount.ToString();

				if (Net.LanConnected) {
					PCOpen.Checked = true;
					PCOpen.BackColor = Color.Green;
				} else {
					PCOpen.Checked = false;
					PCOpen.BackColor = Color.DarkOrange;
				}
			} catch (Exception ex) {

			}



			if (Net.USBConnected) {
				CANOpen.Checked = true;
				CANOpen.BackColor = Color.Green;
			} else {
				CANOpen.Checked = false;
				CANOpen.BackColor = Color.DarkOrange;
			}


			// This retries a port that failed at load or was lost, and resends the heartbeat each
			// time it reopens.
			if (!HeartBeatPort.IsOpen) {
				try {
					HeartBeatPort.Open();
					HeartBeatPort.Write("H"); //Heartbeat
				} catch (Exception ex) {

				}
			}

		}

		private void MsgHandler(object s, EventArgs e)
		{
			Console.WriteLine("Message");
		}





		private void Button1_Click(object sender, EventArgs e)
		{
			try {
				HeartBeatPort.Write("R");  //Reset
			} catch (Exception ex) {

			}
			Net.Stop();
			// Arms the exit countdown that AppTimer decrements on each tick where a "GC" window is
			// found.
			found_cnt = 20;
			CloseDelayTimer.Enabled = true;
		}

		private Int32 found_cnt;


		private void AppTimer_Tick(object sender, EventArgs e)
		{
			// The timer stays off during the scan and is re-enabled at the end, unless the process
			// exits first.
			AppTimer.Enabled = false;
			bool found = false;
			string str;
			Process[] pList = Process.GetProcesses();

			foreach (Process p in pList) {
				str = p.MainWindowTitle;

				if (str.StartsWith("GC")) {
					found = true;
					break;
				}
			}

			if (found) {
				found_cnt -= 1;

				if (found_cnt <= 0) {
					Environment.Exit(0);
				}
			}

			AppTimer.Enabled = true;

		}

		private void CloseDelayTimer_Tick(object sender, EventArgs e)
		{
			CloseDelayTimer.Enabled = false;
			// This runs only after the one-second delay that follows the reset and Net.Stop in
			// Button1_Click.
			Process.Start(@"C:\SOLROTIA\bin\GCC XFER.exe", " ");
			AppTimer.Enabled = true;

		}
	}
}
