using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.IO.Ports;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;


namespace Desktop_Relay
{
	[DesignerGenerated()]
	public partial class Form1 : Form
	{

		//Form overrides dispose to clean up the component list.
		[DebuggerNonUserCode()]
		protected override void Dispose(bool disposing)
		{
			try {
				if (disposing && components != null) {
					components.Dispose();
				}
			} finally {
				base.Dispose(disposing);
			}
		}

		//Required by the Windows Form Designer
		private IContainer components;

		//NOTE: The following procedure is required by the Windows Form Designer
		//It can be modified using the Windows Form Designer.
		//Do not modify it using the code editor.
		[DebuggerStepThrough()]
		private void InitializeComponent()
		{
			this.components = new Container();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Form1));
			this.Label1 = new Label();
			this.Label2 = new Label();
			this.PCOpen = new CheckBox();
			this.CANOpen = new CheckBox();
			this.PacketTimer = new Timer(this.components);
			this.HeartBeatPort = new SerialPort(this.components);
			this.Label3 = new Label();
			this.lblIP = new Label();
			this.lblPC = new Label();
			this.lblGC = new Label();
			this.Button1 = new Button();
			this.AppTimer = new Timer(this.components);
			this.CloseDelayTimer = new Timer(this.components);
			this.SuspendLayout();
			//
			//Label1
			//
			this.Label1.AutoSize = true;
			this.Label1.Font = new Font("Bobo", 15.75F, FontStyle.Regular, GraphicsUnit.Point, Convert.ToByte(0));
			this.Label1.Location = new Point(155, 206);
			this.Label1.Name = "Label1";
			this.Label1.Size = new Size(97, 29);
			this.Label1.TabIndex = 0;
			this.Label1.Text = "PC -> GC";
			//
			//Label2
			//
			this.Label2.AutoSize = true;
			this.Label2.Font = new Font("Bobo", 15.75F, FontStyle.Regular, GraphicsUnit.Point, Convert.ToByte(0));
			this.Label2.Location = new Point(155, 248);
			this.Label2.Name = "Label2";
			this.Label2.Size = new Size(97, 29);
			this.Label2.TabIndex = 2;
			this.Label2.Text = "GC -> PC";
			//
			//PCOpen
			//
			this.PCOpen.Font = new Font("Bobo", 15.75F, FontStyle.Regular, GraphicsUnit.Point, Convert.ToByte(0));
			this.PCOpen.Location = new Point(75, 166);
			this.PCOpen.Name = "PCOpen";
			this.PCOpen.Size = new Size(275, 26);
			this.PCOpen.TabIndex = 4;
			this.PCOpen.Text = "GC to PC Link Open";
			this.PCOpen.UseVisualStyleBackColor = true;
			//
			//CANOpen
			//
			this.CANOpen.Font = new Font("Bobo", 15.75F, FontStyle.Regular, GraphicsUnit.Point, Convert.ToByte(0));
			this.CANOpen.Location = new Point(75, 334);
			this.CANOpen.Name = "CANOpen";
			this.CANOpen.Size = new Size(261, 26);
			this.CANOpen.TabIndex = 5;
			this.CANOpen.Text = "GC to Boards Link Open";
			this.CANOpen.UseVisualStyleBackColor = true;
			//
			//Label3
			//
			this.Label3.AutoSize = true;
			this.Label3.Font = new Font("Bobo", 15.75F, FontStyle.Regular, GraphicsUnit.Point, Convert.ToByte(0));
			this.Label3.Location = new Point(85, 80);
			this.Label3.Name = "Label3";
			this.Label3.Size = new Size(152, 29);
			this.Label3.TabIndex = 6;
			this.Label3.Text = "GC IP Address";
			//
			//lblIP
			//
			this.lblIP.AutoSize = true;
			this.lblIP.Font = new Font("Bobo", 24.0F, FontStyle.Regular, GraphicsUnit.Point, Convert.ToByte(0));
			this.lblIP.Location = new Point(250, 68);
			this.lblIP.Name = "lblIP";
			this.lblIP.Size = new Size(116, 44);
			this.lblIP.TabIndex = 7;
			this.lblIP.Text = "Label4";
			//
			//lblPC
			//
			this.lblPC.Font = new Font("Bobo", 15.75F, FontStyle.Bold, GraphicsUnit.Point, Convert.ToByte(0));
			this.lblPC.Location = new Point(268, 206);
			this.lblPC.Name = "lblPC";
			this.lblPC.Size = new Size(122, 36);
			this.lblPC.TabIndex = 8;
			this.lblPC.Text = "0";
			this.lblPC.TextAlign = ContentAlignment.MiddleRight;
			//
			//lblGC
			//
			this.lblGC.Font = new Font("Bobo", 15.75F, FontStyle.Bold, GraphicsUnit.Point, Convert.ToByte(0));
			this.lblGC.Location = new Point(268, 241);
			this.lblGC.Name = "lblGC";
			this.lblGC.Size = new Size(122, 36);
			this.lblGC.TabIndex = 9;
			this.lblGC.Text = "0";
			this.lblGC.TextAlign = ContentAlignment.MiddleRight;
			//
			//Button1
			//
			this.Button1.Font = new Font("Bobo", 15.75F, FontStyle.Regular, GraphicsUnit.Point, Convert.ToByte(0));
			this.Button1.Location = new Point(346, 387);
			this.Button1.Name = "Button1";
			this.Button1.Size = new Size(220, 34);
			this.Button1.TabIndex = 10;
			this.Button1.Text = "Return to GC APP";
			this.Button1.UseVisualStyleBackColor = true;
			//
			//CloseDelayTimer
			//
			this.CloseDelayTimer.Interval = 1000;
			//
			//Form1
			//
			this.AutoScaleDimensions = new SizeF(6.0F, 13.0F);
			this.AutoScaleMode = AutoScaleMode.Font;
			this.BackColor = Color.DarkOrange;
			this.ClientSize = new Size(624, 444);
			this.Controls.Add(this.Button1);
			this.Controls.Add(this.lblGC);
			this.Controls.Add(this.lblPC);
			this.Controls.Add(this.lblIP);
			this.Controls.Add(this.Label3);
			this.Controls.Add(this.CANOpen);
			this.Controls.Add(this.PCOpen);
			this.Controls.Add(this.Label2);
			this.Controls.Add(this.Label1);
			this.Icon = (Icon)resources.GetObject("$this.Icon");
			this.Name = "Form1";
			this.Text = "Remote Relay";
			this.WindowState = FormWindowState.Maximized;
			this.ResumeLayout(false);
			this.PerformLayout();

		}

		internal virtual Label Label1 {
			[DebuggerNonUserCode()]
			get { return _Label1; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _Label1 = value; }
		}

		private Label _Label1;

		internal virtual Label Label2 {
			[DebuggerNonUserCode()]
			get { return _Label2; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _Label2 = value; }
		}

		private Label _Label2;

		internal virtual CheckBox PCOpen {
			[DebuggerNonUserCode()]
			get { return _PCOpen; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _PCOpen = value; }
		}

		private CheckBox _PCOpen;

		internal virtual CheckBox CANOpen {
			[DebuggerNonUserCode()]
			get { return _CANOpen; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _CANOpen = value; }
		}

		private CheckBox _CANOpen;

		internal virtual Timer PacketTimer {
			[DebuggerNonUserCode()]
			get { return _PacketTimer; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				if (_PacketTimer != null) {
					_PacketTimer.Tick -= PacketTimer_Tick;
				}
				_PacketTimer = value;
				if (_PacketTimer != null) {
					_PacketTimer.Tick += PacketTimer_Tick;
				}
			}
		}

		private Timer _PacketTimer;

		internal virtual SerialPort HeartBeatPort {
			[DebuggerNonUserCode()]
			get { return _HeartBeatPort; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _HeartBeatPort = value; }
		}

		private SerialPort _HeartBeatPort;

		internal virtual Label Label3 {
			[DebuggerNonUserCode()]
			get { return _Label3; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _Label3 = value; }
		}

		private Label _Label3;

		internal virtual Label lblIP {
			[DebuggerNonUserCode()]
			get { return _lblIP; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblIP = value; }
		}

		private Label _lblIP;

		internal virtual Label lblPC {
			[DebuggerNonUserCode()]
			get { return _lblPC; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblPC = value; }
		}

		private Label _lblPC;

		internal virtual Label lblGC {
			[DebuggerNonUserCode()]
			get { return _lblGC; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set { _lblGC = value; }
		}

		private Label _lblGC;

		internal virtual Button Button1 {
			[DebuggerNonUserCode()]
			get { return _Button1; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				if (_Button1 != null) {
					_Button1.Click -= Button1_Click;
				}
				_Button1 = value;
				if (_Button1 != null) {
					_Button1.Click += Button1_Click;
				}
			}
		}

		private Button _Button1;

		internal virtual Timer AppTimer {
			[DebuggerNonUserCode()]
			get { return _AppTimer; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				if (_AppTimer != null) {
					_AppTimer.Tick -= AppTimer_Tick;
				}
				_AppTimer = value;
				if (_AppTimer != null) {
					_AppTimer.Tick += AppTimer_Tick;
				}
			}
		}

		private Timer _AppTimer;

		internal virtual Timer CloseDelayTimer {
			[DebuggerNonUserCode()]
			get { return _CloseDelayTimer; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				if (_CloseDelayTimer != null) {
					_CloseDelayTimer.Tick -= CloseDelayTimer_Tick;
				}
				_CloseDelayTimer = value;
				if (_CloseDelayTimer != null) {
					_CloseDelayTimer.Tick += CloseDelayTimer_Tick;
				}
			}
		}

		private Timer _CloseDelayTimer;
	}
}
