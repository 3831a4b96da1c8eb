// The relay through Form1 as the program runs it. The CAN port is the setting's default COM3 in the
// working directory and the heartbeat port is HB there: socat pty pairs whose .device ends the tests
// play; the shim that stubs/run preloads lets Mono's SerialPort open them.
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.IO.Ports;
using System.Linq;
using System.Net.Sockets;
using System.Text;
using System.Threading;
using System.Windows.Forms;
using Xunit;

namespace Desktop_Relay.Tests
{
	/// <summary>
	/// Each test gets a new instance, so every test has its own Form1 and its own heartbeat pty
	/// pair, which Dispose tears down.
	/// </summary>
	public class RelayTests : IDisposable
	{
		readonly List<Process> socats = new List<Process>();
		readonly Form1 form = new Form1();
		readonly SerialPort heartBeat;

		public RelayTests()
		{
			heartBeat = Device("HB");
			// This is set before the form is shown, so the form opens the link made above.
			form.HeartBeatPort.PortName = "HB";
		}

		public void Dispose()
		{
			form.Close();
			// Killing each socat removes its pty pair and links, so the next test starts without
			// leftover devices.
			socats.ForEach(socat => socat.Kill());
		}

		SerialPort Device(string name)
		{
			// Stale links from an earlier run are removed so that the wait below sees only the
			// links the new socat creates.
			File.Delete(name);
			File.Delete(name + ".device");
			socats.Add(Process.Start("socat", $"pty,rawer,link={name} pty,rawer,link={name}.device"));
			// socat makes the links some time after it starts, so the form's timers keep running
			// while this waits.
			Pump(() => File.Exists(name + ".device"));
			var device = new SerialPort(name + ".device") { ReadTimeout = 10000 };
			device.Open();
			return device;
		}

		// Runs the form's timers until the condition holds, ten seconds at most.
		static bool Pump(Func<bool> condition, double seconds = 10)
		{
			var until = DateTime.Now.AddSeconds(seconds);
			while (!condition() && DateTime.Now < until)
			{
				Application.DoEvents();
				Thread.Sleep(20);
			}
			return condition();
		}

		/// <summary>
		/// Serial and socket reads may return fewer bytes than asked, so this adds each return to n
		/// until count bytes are in; with count 5 and returns of 2 then 3, it stops after two
		/// calls.
		/// </summary>
		static string Read(Func<byte[], int, int, int> read, int count)
		{
			var bytes = new byte[count];
			for (int n = 0; n < count; )
			{
				n += read(bytes, n, count - n);
			}
			return Encoding.ASCII.GetString(bytes);
		}

		[Fact]
		public void RelaysBetweenTcpClientAndCanPort()
		{
			var can = Device("COM3");
			form.Show();
			Assert.Equal("H", Read(heartBeat.Read, 1));
			using (var client = new TcpClient("127.0.0.1", 13000))
			{
				var stream = client.GetStream();
				stream.ReadTimeout = 10000;
				stream.Write(Encoding.ASCII.GetBytes("hello"), 0, 5);
				Assert.Equal("hello", Read(can.Read, 5));
				// 16 bytes make a piece, the newline ends the next one.
				can.Write("0123456789abcdefghijkl\n");
				Assert.Equal("0123456789abcdefghijkl\n", Read(stream.Read, 23));
				// Waits for lblPC to show 5, the bytes the client sent, and lblGC to show 2, the
				// pieces the 23 bytes split into: 16, then 7 ending in the newline.
				Assert.True(Pump(() => form.lblPC.Text == "5" && form.lblGC.Text == "2"));
				Assert.True(form.PCOpen.Checked);
				Assert.True(form.CANOpen.Checked);
			}
			Assert.True(Pump(() => !form.PCOpen.Checked));
		}

		[Fact]
		public void CanDeviceGoingAwayEndsTheSessionAndShowsTheCanLinkDown()
		{
			Device("COM3");
			form.Show();
			using (var client = new TcpClient("127.0.0.1", 13000))
			{
				Assert.True(Pump(() => form.PCOpen.Checked && form.CANOpen.Checked));
				var can = socats.Last();
				can.Kill();
				socats.Remove(can);
				var stream = client.GetStream();
				stream.ReadTimeout = 10000;
				// A read of 0 bytes means the relay closed the TCP connection once the CAN device
				// vanished.
				Assert.Equal(0, stream.Read(new byte[1], 0, 1));
				Assert.True(Pump(() => !form.CANOpen.Checked));
			}
		}

		[Fact]
		public void ReturnToGcAppStopsTheRelayAndStartsTheGcApp()
		{
			form.Show();
			Assert.Equal("H", Read(heartBeat.Read, 1));
			var running = Process.GetProcessesByName("GCC XFER").Select(p => p.Id).ToList();
			var clicked = Stopwatch.StartNew();
			form.Button1.PerformClick();
			Assert.Equal("R", Read(heartBeat.Read, 1));
			// After the click, nothing accepts connections on port 13000.
			Assert.Throws<SocketException>(() => new TcpClient("127.0.0.1", 13000));
			Process gcApp = null;
			Assert.True(Pump(() => (gcApp = Process.GetProcessesByName("GCC XFER").FirstOrDefault(p => !running.Contains(p.Id))) != null));
			// The GC app must appear no sooner than 0.9 s and no later than 5 s after the click.
			Assert.InRange(clicked.ElapsedMilliseconds, 900, 5000);
			gcApp.Kill();
		}

		[Fact]
		public void StartsListeningAndStopsOnClose()
		{
			form.Show();
			Assert.Equal("CAN Relay1.0", form.Text);
			Assert.Equal("H", Read(heartBeat.Read, 1));
			new TcpClient("127.0.0.1", 13000).Close();
			form.Close();
			Assert.False(form.HeartBeatPort.IsOpen);
			Assert.Throws<SocketException>(() => new TcpClient("127.0.0.1", 13000));
		}

		[Fact]
		public void HeartBeatPortIsTriedAgainUntilItOpens()
		{
			form.HeartBeatPort.PortName = "HB2";
			File.Delete("HB2");
			form.Show();
			// Runs the timers for one second while HB2 does not exist, so the form's first attempt
			// to open it fails.
			Pump(() => false, 1);
			var heartBeat2 = Device("HB2");
			Assert.True(Pump(() => heartBeat2.BytesToRead > 0));
			Assert.Equal("H", heartBeat2.ReadExisting());
		}

		[Fact]
		public void CanPortIsTriedAgainUntilItOpens()
		{
			File.Delete("COM3");
			form.Show();
			using (var client = new TcpClient("127.0.0.1", 13000))
			{
				client.GetStream().Write(new byte[] { 42 }, 0, 1);
				// Byte 42 is sent while COM3 is missing, and two seconds pass with neither link
				// shown open.
				Pump(() => false, 2);
				Assert.False(form.PCOpen.Checked);
				Assert.False(form.CANOpen.Checked);
				var can = Device("COM3");
				// Once the port appears, the byte sent earlier (42, or '*') is delivered to it.
				Assert.Equal("*", Read(can.Read, 1));
				Assert.True(Pump(() => form.PCOpen.Checked && form.CANOpen.Checked));
			}
		}
	}
}
