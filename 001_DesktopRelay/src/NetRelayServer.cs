/*
 * Relays bytes between one TCP client on port 13000 and a serial port opened at 115200 baud. Start
 * opens the listener and launches two threads. NetRx opens the serial port, accepts clients and
 * copies each incoming network byte to the serial port. NetTx waits until both links are up, then
 * reads serial bytes in short chunks and sends them to the client through Write. The threads
 * coordinate only through the LanConnected, USBConnected and Stopping flags and the shared reader
 * and writer, and Stop sets Stopping, closes the listener and streams, and aborts both threads.
 */
using System;
using System.Net.Sockets;
using System.Threading;
using Microsoft.VisualBasic;
using System.IO.Ports;
using System.Net;
using System.IO;

namespace Desktop_Relay
{
	internal class NetRelayServer
	{

		/// <summary>
		/// Set by NetRx while a client session is active; NetTx waits on it, and both Write
		/// overloads drop data while it is false.
		/// </summary>
		public bool LanConnected;

		/// <summary>
		/// Set once USBConnect has opened the serial port; NetTx clears it when its chunk loop
		/// fails, which ends that thread's outer loop.
		/// </summary>
		public bool USBConnected;

		private Thread RecvTask;

		private Thread SendTask;

		private TcpListener ConnectionListener;

		private SerialPort CanPort;

		private BinaryReader BReader;

		private BinaryWriter BWriter;

		private TcpClient LANClient;

		/// <summary>
		/// Polled by both thread loops so they return after Stop instead of retrying or waiting for
		/// another connection.
		/// </summary>
		private bool Stopping;

		public NetRelayServer()
		{
			// The threads are only created here and launched by Start; a thread can be started
			// once, so an instance supports a single Start.
			this.RecvTask = new Thread(new ThreadStart(this.NetRx));
			this.SendTask = new Thread(new ThreadStart(this.NetTx));
			this.ConnectionListener = null;
			this.CanPort = new SerialPort();
		}

		public event NetRelayServer.MessageReadyEventHandler MessageReady;

		public void Start()
		{
			try
			{
				this.ConnectionListener = new TcpListener(IPAddress.Any, 13000);
				this.ConnectionListener.Start();
				this.RecvTask.Priority = ThreadPriority.Normal;
				this.RecvTask.Name = "CAN NET LISTENER";
				this.RecvTask.Start();
				this.SendTask.Priority = ThreadPriority.Normal;
				this.SendTask.Name = "USB Listener";
				this.SendTask.Start();
			}
			catch (Exception ex)
			{
				Interaction.MsgBox(ex.ToString(), MsgBoxStyle.OkOnly, null);
			}
		}

		public void Stop()
		{
			try
			{
				this.Stopping = true;
				// Stopping the listener interrupts a blocking AcceptTcpClient in NetRx, which
				// leaves its accept loop through the outer SocketException handler.
				this.ConnectionListener.Stop();
				if (this.BReader != null)
				{
					this.BReader.Close();
				}
				if (this.BWriter != null)
				{
					this.BWriter.Close();
				}
				this.RecvTask.Abort();
				this.RecvTask = null;
				this.SendTask.Abort();
				this.SendTask = null;
				this.CanPort.Close();
				this.CanPort.Dispose();
			}
			catch (Exception)
			{
			}
		}

		public bool USBConnect()
		{
			// If the port is already open, this returns true without touching it. Any open failure
			// is swallowed and false is returned, so NetRx can retry.
			if (!this.USBConnected)
			{
				try
				{
					this.CanPort.BaudRate = 115200;
					this.CanPort.DataBits = 8;
					this.CanPort.StopBits = StopBits.One;
					this.CanPort.Handshake = Handshake.None;
					this.CanPort.Parity = Parity.None;
					this.CanPort.PortName = My.MySettingsProperty.Settings.CANPortName;
					this.CanPort.Open();
					this.USBConnected = true;
					Globals.GC2PCCount = 0;
					Globals.PC2GCCount = 0;
				}
				catch (Exception)
				{
				}
			}
			return this.USBConnected;
		}

		public void NetRx()
		{
			try
			{
				// Retries the serial port once a second until it opens or Stop is requested.
				while (!this.USBConnect())
				{
					if (this.Stopping)
					{
						return;
					}
					Thread.Sleep(1000);
				}
				while (!this.Stopping)
				{
					Console.Write("Waiting for a connection... ");
					// Blocks until a client connects; only one client is served at a time, because
					// the next accept happens only after this session ends.
					this.LANClient = this.ConnectionListener.AcceptTcpClient();
					NetworkStream stream = this.LANClient.GetStream();
					this.BReader = new BinaryReader(stream);
					this.BWriter = new BinaryWriter(stream);
					Console.WriteLine("Connected!");
					this.LanConnected = true;
					Globals.GC2PCCount = 0;
					Globals.PC2GCCount = 0;
					try
					{
						// Bytes are forwarded one at a time, so only buffer[0] is used.
						byte[] buffer = new byte[2];
						while (!this.Stopping)
						{
							buffer[0] = this.BReader.ReadByte();
							this.CanPort.Write(buffer, 0, 1);
							Globals.PC2GCCount++;
							Console.Write(buffer[0].ToString("x") + " ");
						}
					}
					catch (EndOfStreamException)
					{
						Console.WriteLine("Session ended");
						this.LANClient.Close();
					}
					catch (IOException)
					{
						Console.WriteLine("Session ended");
						this.LANClient.Close();
					}
					catch (ThreadAbortException)
					{
						Console.WriteLine("Relay is being closed");
					}
					catch (Exception ex)
					{
						Interaction.MsgBox(ex.ToString(), MsgBoxStyle.OkOnly, null);
						this.LANClient.Close();
					}
					// Cleared after every session end so that Write drops data, then the loop goes
					// back to accept the next client.
					this.LanConnected = false;
				}
			}
			catch (SocketException ex)
			{
				Console.WriteLine("SocketException: {0}", ex);
			}
		}

		public void NetTx()
		{
			try
			{
				// Checks once a second until the serial port and a client are both connected.
				while (!this.USBConnected || !this.LanConnected)
				{
					Thread.Sleep(1000);
					if (this.Stopping)
					{
						return;
					}
				}
				Console.Write("TX Task Connected to LAN and USB ");
				while (!this.Stopping && this.USBConnected)
				{
					try
					{
						while (!this.Stopping)
						{
							// A fresh buffer is made for each chunk, so bytes read before a
							// TimeoutException are discarded when the catch below restarts the
							// loop.
							byte[] piece = new byte[1501];
							int count = 0;
							try
							{
								byte b;
								do
								{
									// ReadByte returns -1 only at end of stream; that case is
									// turned into EndOfStreamException to leave the chunk loop.
									int read = this.CanPort.ReadByte();
									if (read == -1)
									{
										throw new EndOfStreamException();
									}
									b = (byte)read;
									piece[count] = b;
									count++;
								}
								while (count <= 15 & b != 10);
								this.Write(piece, count);
								Globals.GC2PCCount += count;
							}
							catch (TimeoutException)
							{
							}
						}
					}
					catch (EndOfStreamException)
					{
						Console.WriteLine("Session ended");
						this.LANClient.Close();
					}
					catch (IOException)
					{
						Console.WriteLine("Session ended");
						this.LANClient.Close();
					}
					catch (ThreadAbortException)
					{
						Console.WriteLine("Relay is being closed");
					}
					catch (Exception ex)
					{
						Interaction.MsgBox(ex.ToString(), MsgBoxStyle.OkOnly, null);
					}
					// Any failure clears both flags; with USBConnected false the outer loop exits,
					// so this thread does not resume relaying.
					this.LanConnected = false;
					this.USBConnected = false;
				}
			}
			catch (SocketException ex)
			{
				Console.WriteLine("SocketException: {0}", ex);
			}
			Console.WriteLine("\rTx Session Down");
		}

		/// <summary>
		/// Reads one byte from the current client; on any handled failure it returns 0, which a
		/// caller cannot tell apart from a received zero byte.
		/// </summary>
		public byte Read()
		{
			byte result = 0;
			try
			{
				result = this.BReader.ReadByte();
			}
			catch (EndOfStreamException)
			{
				Console.WriteLine("Session ended");
				this.LANClient.Close();
			}
			catch (IOException)
			{
			}
			catch (ThreadAbortException)
			{
				Console.WriteLine("Relay is being closed");
			}
			catch (Exception ex)
			{
				Interaction.MsgBox(ex.ToString(), MsgBoxStyle.OkOnly, null);
			}
			return result;
		}

		public void Write(byte[] bytes, int n)
		{
			// With no client connected, the bytes are dropped, not queued.
			if (this.LanConnected)
			{
				try
				{

					this.BWriter.Write(bytes, 0, n);
					Console.WriteLine("Writing " + n.ToString() + " bytes");
				}
				catch (EndOfStreamException)
				{
					Console.WriteLine("Session ended");
					this.LANClient.Close();
				}
				catch (IOException)
				{
					this.LANClient.Close();
				}
				catch (ObjectDisposedException)
				{
				}
				catch (ThreadAbortException)
				{
					Console.WriteLine("Relay is being closed");
					this.LANClient.Close();
				}
				catch (Exception ex)
				{
					Interaction.MsgBox(ex.ToString(), MsgBoxStyle.OkOnly, null);
				}
			}
		}

		/// <summary>
		/// Single-byte counterpart of the array Write, with the same rule of dropping data while
		/// disconnected.
		/// </summary>
		public void Write(byte b)
		{
			if (this.LanConnected)
			{
				try
				{
					this.BWriter.Write(b);
				}
				catch (EndOfStreamException)
				{
					Console.WriteLine("Session ended");
					this.LANClient.Close();
				}
				catch (IOException)
				{
				}
				catch (ThreadAbortException)
				{
					Console.WriteLine("Relay is being closed");
				}
				catch (Exception ex)
				{
					Interaction.MsgBox(ex.ToString(), MsgBoxStyle.OkOnly, null);
				}
			}
		}

		public delegate void MessageReadyEventHandler(object s, EventArgs e);
	}
}
