using System;
using System.Diagnostics;
using System.Net.Sockets;
using System.Runtime.CompilerServices;
using System.Threading;
using Microsoft.VisualBasic.CompilerServices;
using Microsoft.VisualBasic;
using System.IO.Ports;
using System.Net;
using System.IO;

namespace Desktop_Relay
{
	internal class NetRelayServer
	{

		public bool LanConnected;

		public bool USBConnected;

		private NetRelayServer.MessageReadyEventHandler MessageReadyEvent;

		private Thread RecvTask;

		private Thread SendTask;

		private TcpListener ConnectionListener;

		private SerialPort CanPort;

		private BinaryReader BReader;

		private BinaryWriter BWriter;

		private TcpClient LANClient;

		private bool Stopping;

		public NetRelayServer()
		{
			this.RecvTask = new Thread(new ThreadStart(this.NetRx));
			this.SendTask = new Thread(new ThreadStart(this.NetTx));
			this.ConnectionListener = null;
			this.CanPort = new SerialPort();
		}

		public event NetRelayServer.MessageReadyEventHandler MessageReady
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode]
			add
			{
				this.MessageReadyEvent += value;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode]
			remove
			{
				this.MessageReadyEvent -= value;
			}
		}

		public void Start()
		{
			try
			{
				int num = 13000;
				this.ConnectionListener = new TcpListener(IPAddress.Any, num);
				this.ConnectionListener.Start();
				Thread recvTask = this.RecvTask;
				recvTask.Priority = ThreadPriority.Normal;
				recvTask.Name = "CAN NET LISTENER";
				recvTask.Start();
				Thread sendTask = this.SendTask;
				sendTask.Priority = ThreadPriority.Normal;
				sendTask.Name = "USB Listener";
				sendTask.Start();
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
			if (!this.USBConnected)
			{
				SerialPort canPort = this.CanPort;
				try
				{
					canPort.BaudRate = 115200;
					canPort.DataBits = 8;
					canPort.StopBits = StopBits.One;
					canPort.Handshake = Handshake.None;
					canPort.Parity = Parity.None;
					canPort.PortName = My.MySettingsProperty.Settings.CANPortName;
					canPort.Open();
					this.USBConnected = true;
					Globals.GC2PCCount = 0;
					Globals.PC2GCCount = 0;
				}
				catch (Exception)
				{
				}
				canPort = null;
			}
			return this.USBConnected;
		}

		public void NetRx()
		{
			try
			{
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
						byte[] array = new byte[2];
						while (!this.Stopping)
						{
							array[0] = this.BReader.ReadByte();
							this.CanPort.Write(array, 0, 1);
							Globals.PC2GCCount++;
							Console.Write(array[0].ToString("x") + " ");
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
					this.LanConnected = false;
				}
			}
			catch (SocketException ex)
			{
				Console.WriteLine("SocketException: {0}", ex);
			}
			finally
			{
			}
		}

		public void NetTx()
		{
			try
			{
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
							SerialPort canPort = this.CanPort;
							byte[] array3 = new byte[1501];
							int num = 0;
							try
							{
								byte b;
								do
								{
									int read = canPort.ReadByte();
									if (read == -1)
									{
										throw new EndOfStreamException();
									}
									b = (byte)read;
									array3[num] = b;
									num++;
								}
								while (num <= 15 & b != 10);
								this.Write(array3, num);
								Globals.GC2PCCount += num;
							}
							catch (TimeoutException)
							{
							}
							canPort = null;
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
					this.LanConnected = false;
					this.USBConnected = false;
				}
			}
			catch (SocketException ex)
			{
				Console.WriteLine("SocketException: {0}", ex);
			}
			finally
			{
			}
			Console.WriteLine("\rTx Session Down");
		}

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
			if (this.LanConnected)
			{
				try
				{

					this.BWriter.Write(bytes, 0, n);
					Console.WriteLine("Writing " + Conversions.ToString(n) + " bytes");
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
