/*
 * Controls an Icom transceiver over a serial port using CI-V frames. Each frame fills slots 1
 * onward of a 12-byte array: two 254 bytes, the radio address from the hex field, controller byte
 * 224, a command, any data, then 253. ENTER packs eight digit fields into a five-byte BCD
 * frequency and sends it. SYNC TX asks the radio for its frequency and polls a 50 ms timer for the
 * reply; it then writes a derived frequency to VFO B, reselects VFO A and turns split on. The byte
 * fields b0 to b9 and the array bajts are scratch state shared by these steps.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.IO.Ports;
using System.Runtime.CompilerServices;
using System.Windows.Forms;

namespace Icom_sync 
{
	public class Form1 : Form
	{
		private IContainer components;

		[AccessedThroughProperty("NumericUpDown1")]
		private NumericUpDown _NumericUpDown1;

		[AccessedThroughProperty("NumericUpDown2")]
		private NumericUpDown _NumericUpDown2;

		[AccessedThroughProperty("NumericUpDown3")]
		private NumericUpDown _NumericUpDown3;

		[AccessedThroughProperty("NumericUpDown4")]
		private NumericUpDown _NumericUpDown4;

		[AccessedThroughProperty("NumericUpDown5")]
		private NumericUpDown _NumericUpDown5;

		[AccessedThroughProperty("Label1")]
		private Label _Label1;

		[AccessedThroughProperty("SerialPort1")]
		private SerialPort _SerialPort1;

		[AccessedThroughProperty("TextBox3")]
		private TextBox _TextBox3;

		[AccessedThroughProperty("TextBox4")]
		private TextBox _TextBox4;

		[AccessedThroughProperty("Button1")]
		private Button _Button1;

		[AccessedThroughProperty("NumericUpDown6")]
		private NumericUpDown _NumericUpDown6;

		[AccessedThroughProperty("NumericUpDown7")]
		private NumericUpDown _NumericUpDown7;

		[AccessedThroughProperty("NumericUpDown8")]
		private NumericUpDown _NumericUpDown8;

		[AccessedThroughProperty("TextBox1")]
		private TextBox _TextBox1;

		[AccessedThroughProperty("Button2")]
		private Button _Button2;

		[AccessedThroughProperty("Label3")]
		private Label _Label3;

		[AccessedThroughProperty("Label4")]
		private Label _Label4;

		[AccessedThroughProperty("NumericUpDown11")]
		private NumericUpDown _NumericUpDown11;

		[AccessedThroughProperty("Button4")]
		private Button _Button4;

		[AccessedThroughProperty("Timer1")]
		private System.Windows.Forms.Timer _Timer1;

		/// <summary>
		/// b1 to b8 hold the eight digit fields in order, b9 is always 0, and b0 is the in/out
		/// register that Zaklad works on.
		/// </summary>
		private byte b0;

		private byte b1;

		private byte b2;

		private byte b3;

		private byte b4;

		private byte b5;

		private byte b6;

		private byte b7;

		private byte b8;

		private byte b9;

		/// <summary>
		/// Holds the set-frequency frame, the read request and the received reply in turn. Slot 0
		/// is never used, so every write starts at offset 1.
		/// </summary>
		private byte[] bajts;

		/// <summary>
		/// vfo_a, vfo_b and split_on are fixed seven-byte frames filled in Form1_Load; later code
		/// changes only their address slot.
		/// </summary>
		private byte[] vfo_a;

		private byte[] vfo_b;

		private byte[] split_on;

		/// <summary>
		/// Counts timer ticks since Sync started, capping how long Timer1_Tick waits for the reply.
		/// </summary>
		private int cekani;

		/// <summary>
		/// Arrays have 12 slots so frames can use indices 1 to 11. The Load handler runs after
		/// InitializeComponent has created NumericUpDown11, which it reads.
		/// </summary>
		public Form1()
		{
			base.Load += new EventHandler(Form1_Load);
			bajts = new byte[12];
			vfo_a = new byte[12];
			vfo_b = new byte[12];
			split_on = new byte[12];
			InitializeComponent();
		}

		[DebuggerNonUserCode()]
		protected override void Dispose(bool disposing)
		{
			try
			{
				if (disposing && components != null)
				{
					components.Dispose();
				}
			}
			finally
			{
				base.Dispose(disposing);
			}
		}

		/// <summary>
		/// The digit fields default to 4,3,2,7,5,0,0,0, which is 432.75000 MHz. The first field is
		/// limited to 0-4 and the rest to 0-9, so every digit hits a case in Zaklad. The address
		/// field shows hex, with a default of 88 (shown as 58). The timer stays off until Sync.
		/// </summary>
		[DebuggerStepThrough()]
		private void InitializeComponent()
		{
			components = new Container();
			ComponentResourceManager componentResourceManager = new ComponentResourceManager(typeof(Form1));
			NumericUpDown1 = new NumericUpDown();
			NumericUpDown2 = new NumericUpDown();
			NumericUpDown3 = new NumericUpDown();
			NumericUpDown4 = new NumericUpDown();
			NumericUpDown5 = new NumericUpDown();
			Label1 = new Label();
			SerialPort1 = new SerialPort(components);
			TextBox3 = new TextBox();
			TextBox4 = new TextBox();
			Button1 = new Button();
			NumericUpDown6 = new NumericUpDown();
			NumericUpDown7 = new NumericUpDown();
			NumericUpDown8 = new NumericUpDown();
			TextBox1 = new TextBox();
			Button2 = new Button();
			Label3 = new Label();
			Label4 = new Label();
			NumericUpDown11 = new NumericUpDown();
			Button4 = new Button();
			Timer1 = new System.Windows.Forms.Timer(components);
			((ISupportInitialize)NumericUpDown1).BeginInit();
			((ISupportInitialize)NumericUpDown2).BeginInit();
			((ISupportInitialize)NumericUpDown3).BeginInit();
			((ISupportInitialize)NumericUpDown4).BeginInit();
			((ISupportInitialize)NumericUpDown5).BeginInit();
			((ISupportInitialize)NumericUpDown6).BeginInit();
			((ISupportInitialize)NumericUpDown7).BeginInit();
			((ISupportInitialize)NumericUpDown8).BeginInit();
			((ISupportInitialize)NumericUpDown11).BeginInit();
			SuspendLayout();
			NumericUpDown1.Location = new Point(8, 57);
			NumericUpDown1.Maximum = new decimal(new int[4]
			{
				4,
				0,
				0,
				0
			});
			NumericUpDown1.Name = "NumericUpDown1";
			NumericUpDown1.Size = new Size(47, 20);
			NumericUpDown1.TabIndex = 2;
			NumericUpDown1.Value = new decimal(new int[4]
			{
				4,
				0,
				0,
				0
			});
			NumericUpDown2.Location = new Point(61, 57);
			NumericUpDown2.Maximum = new decimal(new int[4]
			{
				9,
				0,
				0,
				0
			});
			NumericUpDown2.Name = "NumericUpDown2";
			NumericUpDown2.Size = new Size(47, 20);
			NumericUpDown2.TabIndex = 3;
			NumericUpDown2.Value = new decimal(new int[4]
			{
				3,
				0,
				0,
				0
			});
			NumericUpDown3.Location = new Point(114, 57);
			NumericUpDown3.Maximum = new decimal(new int[4]
			{
				9,
				0,
				0,
				0
			});
			NumericUpDown3.Name = "NumericUpDown3";
			NumericUpDown3.Size = new Size(47, 20);
			NumericUpDown3.TabIndex = 4;
			NumericUpDown3.Value = new decimal(new int[4]
			{
				2,
				0,
				0,
				0
			});
			NumericUpDown4.BackColor = Color.Yellow;
			NumericUpDown4.Location = new Point(167, 57);
			NumericUpDown4.Maximum = new decimal(new int[4]
			{
				9,
				0,
				0,
				0
			});
			NumericUpDown4.Name = "NumericUpDown4";
			NumericUpDown4.Size = new Size(47, 20);
			NumericUpDown4.TabIndex = 5;
			NumericUpDown4.Value = new decimal(new int[4]
			{
				7,
				0,
				0,
				0
			});
			NumericUpDown5.BackColor = Color.Yellow;
			NumericUpDown5.Location = new Point(220, 57);
			NumericUpDown5.Maximum = new decimal(new int[4]
			{
				9,
				0,
				0,
				0
			});
			NumericUpDown5.Name = "NumericUpDown5";
			NumericUpDown5.Size = new Size(47, 20);
			NumericUpDown5.TabIndex = 6;
			NumericUpDown5.Value = new decimal(new int[4]
			{
				5,
				0,
				0,
				0
			});
			Label1.AutoSize = true;
			Label1.Location = new Point(6, 41);
			Label1.Name = "Label1";
			Label1.Size = new Size(62, 13);
			Label1.TabIndex = 13;
			Label1.Text = "RX f (MHz):";
			SerialPort1.PortName = "COM3";
			TextBox3.Location = new Point(61, 10);
			TextBox3.Name = "TextBox3";
			TextBox3.Size = new Size(68, 20);
			TextBox3.TabIndex = 20;
			TextBox3.Text = "COM3";
			TextBox4.Location = new Point(146, 10);
			TextBox4.Name = "TextBox4";
			TextBox4.Size = new Size(68, 20);
			TextBox4.TabIndex = 21;
			TextBox4.Text = "9600";
			Button1.BackColor = Color.Red;
			Button1.ForeColor = Color.White;
			Button1.Location = new Point(326, 9);
			Button1.Name = "Button1";
			Button1.Size = new Size(100, 33);
			Button1.TabIndex = 22;
			Button1.Text = "Set COM";
			Button1.UseVisualStyleBackColor = false;
			NumericUpDown6.BackColor = Color.Yellow;
			NumericUpDown6.Location = new Point(273, 57);
			NumericUpDown6.Maximum = new decimal(new int[4]
			{
				9,
				0,
				0,
				0
			});
			NumericUpDown6.Name = "NumericUpDown6";
			NumericUpDown6.Size = new Size(47, 20);
			NumericUpDown6.TabIndex = 23;
			NumericUpDown7.BackColor = Color.FromArgb(255, 128, 128);
			NumericUpDown7.Location = new Point(326, 57);
			NumericUpDown7.Maximum = new decimal(new int[4]
			{
				9,
				0,
				0,
				0
			});
			NumericUpDown7.Name = "NumericUpDown7";
			NumericUpDown7.Size = new Size(47, 20);
			NumericUpDown7.TabIndex = 24;
			NumericUpDown8.BackColor = Color.FromArgb(255, 128, 128);
			NumericUpDown8.Location = new Point(379, 57);
			NumericUpDown8.Maximum = new decimal(new int[4]
			{
				9,
				0,
				0,
				0
			});
			NumericUpDown8.Name = "NumericUpDown8";
			NumericUpDown8.Size = new Size(47, 20);
			NumericUpDown8.TabIndex = 25;
			TextBox1.Location = new Point(8, 86);
			TextBox1.Name = "TextBox1";
			TextBox1.Size = new Size(418, 20);
			TextBox1.TabIndex = 27;
			TextBox1.TextAlign = HorizontalAlignment.Center;
			Button2.BackColor = Color.FromArgb(0, 192, 0);
			Button2.Font = new Font("Microsoft Sans Serif", 8.25f, FontStyle.Bold, GraphicsUnit.Point, 238);
			Button2.ForeColor = Color.White;
			Button2.Location = new Point(6, 112);
			Button2.Name = "Button2";
			Button2.Size = new Size(206, 31);
			Button2.TabIndex = 33;
			Button2.Text = "ENTER";
			Button2.UseVisualStyleBackColor = false;
			Label3.AutoSize = true;
			Label3.Location = new Point(220, 14);
			Label3.Name = "Label3";
			Label3.Size = new Size(25, 13);
			Label3.TabIndex = 34;
			Label3.Text = "adr:";
			Label3.TextAlign = ContentAlignment.MiddleRight;
			Label4.AutoSize = true;
			Label4.Location = new Point(5, 14);
			Label4.Name = "Label4";
			Label4.Size = new Size(39, 13);
			Label4.TabIndex = 36;
			Label4.Text = "TCVR:";
			Label4.TextAlign = ContentAlignment.MiddleRight;
			NumericUpDown11.Hexadecimal = true;
			NumericUpDown11.Location = new Point(251, 10);
			NumericUpDown11.Maximum = new decimal(new int[4]
			{
				255,
				0,
				0,
				0
			});
			NumericUpDown11.Name = "NumericUpDown11";
			NumericUpDown11.Size = new Size(47, 20);
			NumericUpDown11.TabIndex = 41;
			NumericUpDown11.Value = new decimal(new int[4]
			{
				88,
				0,
				0,
				0
			});
			Button4.BackColor = Color.FromArgb(0, 192, 0);
			Button4.Font = new Font("Microsoft Sans Serif", 8.25f, FontStyle.Bold, GraphicsUnit.Point, 238);
			Button4.ForeColor = Color.White;
			Button4.Location = new Point(221, 112);
			Button4.Name = "Button4";
			Button4.Size = new Size(206, 31);
			Button4.TabIndex = 43;
			Button4.Text = "SYNC TX";
			Button4.UseVisualStyleBackColor = false;
			Timer1.Interval = 50;
			base.AutoScaleDimensions = new SizeF(6f, 13f);
			base.AutoScaleMode = AutoScaleMode.Font;
			base.ClientSize = new Size(438, 153);
			Controls.Add(Button4);
			Controls.Add(NumericUpDown11);
			Controls.Add(Label4);
			Controls.Add(Label3);
			Controls.Add(Button2);
			Controls.Add(TextBox1);
			Controls.Add(NumericUpDown8);
			Controls.Add(NumericUpDown7);
			Controls.Add(NumericUpDown6);
			Controls.Add(Button1);
			Controls.Add(TextBox4);
			Controls.Add(TextBox3);
			Controls.Add(Label1);
			Controls.Add(NumericUpDown5);
			Controls.Add(NumericUpDown4);
			Controls.Add(NumericUpDown3);
			Controls.Add(NumericUpDown2);
			Controls.Add(NumericUpDown1);
			FormBorderStyle = FormBorderStyle.FixedSingle;
			Icon = (Icon)componentResourceManager.GetObject("$this.Icon");
			MaximizeBox = false;
			base.Name = "Form1";
			Text = "Icom VFO SAT dusimplex -  pelvelin 2020";
			((ISupportInitialize)NumericUpDown1).EndInit();
			((ISupportInitialize)NumericUpDown2).EndInit();
			((ISupportInitialize)NumericUpDown3).EndInit();
			((ISupportInitialize)NumericUpDown4).EndInit();
			((ISupportInitialize)NumericUpDown5).EndInit();
			((ISupportInitialize)NumericUpDown6).EndInit();
			((ISupportInitialize)NumericUpDown7).EndInit();
			((ISupportInitialize)NumericUpDown8).EndInit();
			((ISupportInitialize)NumericUpDown11).EndInit();
			ResumeLayout(false);
			PerformLayout();
		}

		internal virtual NumericUpDown NumericUpDown1
		{
			[DebuggerNonUserCode()]
			get
			{
				return _NumericUpDown1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode()]
			set
			{
				_NumericUpDown1 = value;
			}
		}

		internal virtual NumericUpDown NumericUpDown2
		{
			[DebuggerNonUserCode()]
			get
			{
				return _NumericUpDown2;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode()]
			set
			{
				_NumericUpDown2 = value;
			}
		}

		internal virtual NumericUpDown NumericUpDown3
		{
			[DebuggerNonUserCode()]
			get
			{
				return _NumericUpDown3;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode()]
			set
			{
				_NumericUpDown3 = value;
			}
		}

		internal virtual NumericUpDown NumericUpDown4
		{
			[DebuggerNonUserCode()]
			get
			{
				return _NumericUpDown4;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode()]
			set
			{
				_NumericUpDown4 = value;
			}
		}

		internal virtual NumericUpDown NumericUpDown5
		{
			[DebuggerNonUserCode()]
			get
			{
				return _NumericUpDown5;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode()]
			set
			{
				_NumericUpDown5 = value;
			}
		}

		internal virtual Label Label1
		{
			[DebuggerNonUserCode()]
			get
			{
				return _Label1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode()]
			set
			{
				_Label1 = value;
			}
		}

		internal virtual SerialPort SerialPort1
		{
			[DebuggerNonUserCode()]
			get
			{
				return _SerialPort1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode()]
			set
			{
				_SerialPort1 = value;
			}
		}

		internal virtual TextBox TextBox3
		{
			[DebuggerNonUserCode()]
			get
			{
				return _TextBox3;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode()]
			set
			{
				_TextBox3 = value;
			}
		}

		internal virtual TextBox TextBox4
		{
			[DebuggerNonUserCode()]
			get
			{
				return _TextBox4;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode()]
			set
			{
				_TextBox4 = value;
			}
		}

		/// <summary>
		/// The setters of Button1, Button2, Button4 and Timer1 unhook the handler from the old
		/// control and hook it to the new one. Their assignment in InitializeComponent is therefore
		/// what connects Click and Tick. The other properties only store the control.
		/// </summary>
		internal virtual Button Button1
		{
			[DebuggerNonUserCode()]
			get
			{
				return _Button1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode()]
			set
			{
				EventHandler value2 = Button1_Click;
				if (_Button1 != null)
				{
					_Button1.Click -= value2;
				}
				_Button1 = value;
				if (_Button1 != null)
				{
					_Button1.Click += value2;
				}
			}
		}

		internal virtual NumericUpDown NumericUpDown6
		{
			[DebuggerNonUserCode()]
			get
			{
				return _NumericUpDown6;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode()]
			set
			{
				_NumericUpDown6 = value;
			}
		}

		internal virtual NumericUpDown NumericUpDown7
		{
			[DebuggerNonUserCode()]
			get
			{
				return _NumericUpDown7;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode()]
			set
			{
				_NumericUpDown7 = value;
			}
		}

		internal virtual NumericUpDown NumericUpDown8
		{
			[DebuggerNonUserCode()]
			get
			{
				return _NumericUpDown8;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode()]
			set
			{
				_NumericUpDown8 = value;
			}
		}

		internal virtual TextBox TextBox1
		{
			[DebuggerNonUserCode()]
			get
			{
				return _TextBox1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode()]
			set
			{
				_TextBox1 = value;
			}
		}

		internal virtual Button Button2
		{
			[DebuggerNonUserCode()]
			get
			{
				return _Button2;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode()]
			set
			{
				EventHandler value2 = Button2_Click_1;
				if (_Button2 != null)
				{
					_Button2.Click -= value2;
				}
				_Button2 = value;
				if (_Button2 != null)
				{
					_Button2.Click += value2;
				}
			}
		}

		internal virtual Label Label3
		{
			[DebuggerNonUserCode()]
			get
			{
				return _Label3;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode()]
			set
			{
				_Label3 = value;
			}
		}

		internal virtual Label Label4
		{
			[DebuggerNonUserCode()]
			get
			{
				return _Label4;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode()]
			set
			{
				_Label4 = value;
			}
		}

		internal virtual NumericUpDown NumericUpDown11
		{
			[DebuggerNonUserCode()]
			get
			{
				return _NumericUpDown11;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode()]
			set
			{
				_NumericUpDown11 = value;
			}
		}

		internal virtual Button Button4
		{
			[DebuggerNonUserCode()]
			get
			{
				return _Button4;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode()]
			set
			{
				EventHandler value2 = Button4_Click;
				if (_Button4 != null)
				{
					_Button4.Click -= value2;
				}
				_Button4 = value;
				if (_Button4 != null)
				{
					_Button4.Click += value2;
				}
			}
		}

		internal virtual System.Windows.Forms.Timer Timer1
		{
			[DebuggerNonUserCode()]
			get
			{
				return _Timer1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode()]
			set
			{
				EventHandler value2 = Timer1_Tick;
				if (_Timer1 != null)
				{
					_Timer1.Tick -= value2;
				}
				_Timer1 = value;
				if (_Timer1 != null)
				{
					_Timer1.Tick += value2;
				}
			}
		}

		/// <summary>
		/// Builds the fixed frame parts. The address is copied in here, so a later change of the
		/// address field reaches the VFO and split frames only through Nastav_com.
		/// </summary>
		private void Form1_Load(object sender, EventArgs e)
		{
			bajts[1] = 254;
			vfo_a[1] = 254;
			vfo_b[1] = 254;
			split_on[1] = 254;
			bajts[2] = 254;
			vfo_a[2] = 254;
			vfo_b[2] = 254;
			split_on[2] = 254;
			bajts[3] = Convert.ToByte(NumericUpDown11.Value);
			vfo_a[3] = Convert.ToByte(NumericUpDown11.Value);
			vfo_b[3] = Convert.ToByte(NumericUpDown11.Value);
			split_on[3] = Convert.ToByte(NumericUpDown11.Value);
			bajts[4] = 224;
			vfo_a[4] = 224;
			vfo_b[4] = 224;
			split_on[4] = 224;
			// Command 5 sets the frequency. Command 7 selects a VFO, with data 0 for A and 1 for
			// B. Command 15 controls split, with data 1 meaning on.
			bajts[5] = 5;
			vfo_a[5] = 7;
			vfo_a[6] = 0;
			vfo_b[5] = 7;
			vfo_b[6] = 1;
			split_on[5] = 15;
			split_on[6] = 1;
			// The frequency frame ends at slot 11, after five data bytes in slots 6-10. The short
			// frames end at slot 7.
			bajts[11] = 253;
			vfo_a[7] = 253;
			vfo_b[7] = 253;
			split_on[7] = 253;
		}

		/// <summary>
		/// Moves b2, b4, b6 and b8 into the high nibble through Zaklad. b1 stays as it is because
		/// it fills byte 10 alone. Example: b2=3 becomes 48, so byte 9 = 48+2 = 50.
		/// </summary>
		private void Vyssi_rad()
		{
			b0 = b2;
			Zaklad();
			b2 = b0;
			b0 = b4;
			Zaklad();
			b4 = b0;
			b0 = b6;
			Zaklad();
			b6 = b0;
			b0 = b8;
			Zaklad();
			b8 = b0;
		}

		/// <summary>
		/// Multiplies a digit 0-9 by 16, placing it in the high nibble; for example 7 gives 112. A
		/// value above 9 matches no case and is left unchanged.
		/// </summary>
		private void Zaklad()
		{
			switch (b0)
			{
			case 0:
				b0 = 0;
				break;
			case 1:
				b0 = 16;
				break;
			case 2:
				b0 = 32;
				break;
			case 3:
				b0 = 48;
				break;
			case 4:
				b0 = 64;
				break;
			case 5:
				b0 = 80;
				break;
			case 6:
				b0 = 96;
				break;
			case 7:
				b0 = 112;
				break;
			case 8:
				b0 = 128;
				break;
			case 9:
				b0 = 144;
				break;
			}
		}

		/// <summary>
		/// Closes the port and applies the name and baud but does not reopen it; the next send
		/// opens it. Conversions.ToInteger throws on non-numeric baud text, leaving the address
		/// bytes below unchanged.
		/// </summary>
		private void Nastav_com()
		{
			SerialPort1.Close();
			SerialPort1.PortName = TextBox3.Text;
			int baudRate = Conversions.ToInteger(TextBox4.Text);
			SerialPort1.BaudRate = baudRate;
			vfo_a[3] = Convert.ToByte(NumericUpDown11.Value);
			vfo_b[3] = Convert.ToByte(NumericUpDown11.Value);
			split_on[3] = Convert.ToByte(NumericUpDown11.Value);
		}

		/// <summary>
		/// Reopens the port on every send and leaves it open. Timer1_Tick's first write relies on
		/// this. Always sends 11 bytes, slots 1 to 11.
		/// </summary>
		private void Posli_bajty()
		{
			SerialPort1.Close();
			SerialPort1.Open();
			SerialPort1.Write(bajts, 1, 11);
		}

		/// <summary>
		/// Packs the digits as BCD, least significant byte first. For example, 4,3,2,7,5,0,0,0
		/// gives bytes 6-10 = 0, 0, 117 (0x75), 50 (0x32), 4, which means 432.75000 MHz.
		/// </summary>
		private void Nastavuj()
		{
			bajts[3] = Convert.ToByte(NumericUpDown11.Value);
			b1 = Convert.ToByte(NumericUpDown1.Value);
			b2 = Convert.ToByte(NumericUpDown2.Value);
			b3 = Convert.ToByte(NumericUpDown3.Value);
			b4 = Convert.ToByte(NumericUpDown4.Value);
			b5 = Convert.ToByte(NumericUpDown5.Value);
			b6 = Convert.ToByte(NumericUpDown6.Value);
			b7 = Convert.ToByte(NumericUpDown7.Value);
			b8 = Convert.ToByte(NumericUpDown8.Value);
			b9 = 0;
			Vyssi_rad();
			bajts[6] = (byte)(b8 + b9);
			bajts[7] = (byte)(b6 + b7);
			bajts[8] = (byte)(b4 + b5);
			bajts[9] = (byte)(b2 + b3);
			bajts[10] = b1;
			// The bytes are shown in decimal, most significant first. Conversion.Str puts a
			// leading space before each non-negative number.
			TextBox1.Text = "Set: " + Conversion.Str(bajts[10]) + ", " + Conversion.Str(bajts[9]) + ", " + Conversion.Str(bajts[8]) + ", " + Conversion.Str(bajts[7]) + ", " + Conversion.Str(bajts[6]);
			Posli_bajty();
		}

		/// <summary>
		/// Writes the read-frequency request (command 3) into slots 1-6 and sends the buffer
		/// through Posli_bajty.
		/// </summary>
		private void Povel_Read_F()
		{
			bajts[1] = 254;
			bajts[2] = 254;
			bajts[3] = Convert.ToByte(NumericUpDown11.Value);
			bajts[4] = 224;
			bajts[5] = 3;
			bajts[6] = 253;
			Posli_bajty();
		}

		/// <summary>
		/// Reapplies the port settings, sends the read request and then lets Timer1_Tick collect
		/// the reply. The counter must be reset here so each sync gets the full 20 ticks.
		/// </summary>
		private void Sync()
		{
			Nastav_com();
			Povel_Read_F();
			cekani = 0;
			Timer1.Enabled = true;
		}

		/// <summary>
		/// Overwrites slots 1 to 11 only with bytes already waiting; a slot with nothing waiting
		/// keeps its old value. The reply's frequency bytes therefore land in slots 6-10, the same
		/// layout Nastavuj uses.
		/// </summary>
		private void Cti_serial()
		{
			for (int i = 1; i <= 11; i++)
			{
				if (SerialPort1.BytesToRead > 0)
				{
					bajts[i] = (byte)SerialPort1.ReadByte();
				}
			}
			TextBox1.Text = "Sync: " + Conversion.Str(bajts[10]) + ", " + Conversion.Str(bajts[9]) + ", " + Conversion.Str(bajts[8]) + ", " + Conversion.Str(bajts[7]) + ", " + Conversion.Str(bajts[6]);
		}

		private void Timer1_Tick(object sender, EventArgs e)
		{
			// Waits for the whole eleven-byte reply, at most 20 intervals; the timer is off
			// first, so a port that fails below does not fail again every interval.
			Timer1.Enabled = false;
			cekani++;
			if (SerialPort1.BytesToRead < 11 && cekani < 20)
			{
				Timer1.Enabled = true;
				return;
			}
			// Each call overwrites the slots again, so bytes from the second read replace those
			// from the first.
			for (int i = 1; i <= 2; i++)
			{
				Cti_serial();
			}
			// Turns the reply back into a set-frequency frame. Slots 6-8, the digits below 1 MHz,
			// keep the read values, while slots 9 and 10 are forced. For example, 432.75000 read
			// back is sent on as 50.75000, since 80 is Zaklad's 5 in the high nibble.
			bajts[1] = 254;
			bajts[2] = 254;
			bajts[3] = Convert.ToByte(NumericUpDown11.Value);
			bajts[4] = 224;
			bajts[5] = 5;
			bajts[9] = 80;
			bajts[10] = 0;
			bajts[11] = 253;
			// Sends in order: select VFO B, set the frequency, reselect VFO A, then split on. The
			// first write uses the port that Posli_bajty left open.
			SerialPort1.Write(vfo_b, 1, 7);
			SerialPort1.Close();
			SerialPort1.Open();
			SerialPort1.Write(bajts, 1, 11);
			SerialPort1.Close();
			SerialPort1.Open();
			SerialPort1.Write(vfo_a, 1, 7);
			SerialPort1.Close();
			SerialPort1.Open();
			SerialPort1.Close();
			SerialPort1.Open();
			SerialPort1.Write(split_on, 1, 7);
			SerialPort1.Close();
		}

		/// <summary>
		/// Greys the button only if Nastav_com returns without throwing.
		/// </summary>
		private void Button1_Click(object sender, EventArgs e)
		{
			Nastav_com();
			Button1.BackColor = Color.LightGray;
		}

		private void Button2_Click_1(object sender, EventArgs e)
		{
			Nastavuj();
		}

		private void Button4_Click(object sender, EventArgs e)
		{
			Sync();
		}

		/// <summary>
		/// Shows slots 2-6 of the VFO A frame, then sends it on a freshly opened port and closes
		/// it.
		/// </summary>
		private void Button3_Click(object sender, EventArgs e)
		{
			SerialPort1.Close();
			SerialPort1.Open();
			TextBox1.Text = "vfo A: " + Conversion.Str(vfo_a[2]) + ", " + Conversion.Str(vfo_a[3]) + ", " + Conversion.Str(vfo_a[4]) + ", " + Conversion.Str(vfo_a[5]) + ", " + Conversion.Str(vfo_a[6]);
			SerialPort1.Write(vfo_a, 1, 7);
			SerialPort1.Close();
		}

		/// <summary>
		/// Sends the VFO B select frame on a freshly opened port, then closes it.
		/// </summary>
		private void Button5_Click(object sender, EventArgs e)
		{
			SerialPort1.Close();
			SerialPort1.Open();
			SerialPort1.Write(vfo_b, 1, 7);
			SerialPort1.Close();
		}

		/// <summary>
		/// Sends the split-on frame on a freshly opened port, then closes it.
		/// </summary>
		private void Button6_Click(object sender, EventArgs e)
		{
			SerialPort1.Close();
			SerialPort1.Open();
			SerialPort1.Write(split_on, 1, 7);
			SerialPort1.Close();
		}
	}
}
