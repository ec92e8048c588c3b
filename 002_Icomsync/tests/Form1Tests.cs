/*
 * These Xunit tests give each test a fresh Form1 and Radio and point the form's port box at the
 * Radio's link. They press buttons by name, as a user would. They then compare the CI-V frames the
 * Radio collects, in hex, with the expected frames.
 */
using System;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using Xunit;

namespace Icom_sync.Tests
{
	/// <summary>
	/// Drives the real Form1 against a Radio: each button pressed as a user would, and the frames
	/// read at the transceiver's end of the pseudo-terminal pair.
	/// </summary>
	public class Form1Tests : IDisposable
	{
		private readonly Radio radio = new Radio();
		private readonly Form1 form = new Form1();

		public Form1Tests()
		{
			form.Show();
			form.Controls["TextBox3"].Text = radio.Port;
		}

		private void Click(params string[] names)
		{
			foreach (string name in names)
				((Button)form.Controls[name]).PerformClick();
		}

		/// <summary>
		/// The string must have at least eight characters, '0' to '9'. The first goes to
		/// NumericUpDown1 as the highest digit, so "43275000" sets the eight boxes to
		/// 4,3,2,7,5,0,0,0 in that order.
		/// </summary>
		private void SetDigits(string digits)
		{
			for (int i = 1; i <= 8; i++)
				((NumericUpDown)form.Controls["NumericUpDown" + i]).Value = digits[i - 1] - '0';
		}

		[Fact]
		public void Start_opens_the_window_from_Main()
		{
			// Runs the built program as its own process. The test passes only if the program is
			// still running after five seconds, and fails with its error output if it exits
			// sooner.
			var start = new ProcessStartInfo("mono", "\"" + Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Icomsync.exe") + "\"")
			{
				UseShellExecute = false,
				RedirectStandardError = true
			};
			using (Process program = Process.Start(start))
			{
				if (program.WaitForExit(5000)) Assert.Fail("exited: " + program.StandardError.ReadToEnd());
				program.Kill();
			}
		}

		[Fact]
		public void Set_COM_turns_light_grey()
		{
			Assert.Equal(Color.Red, form.Controls["Button1"].BackColor);
			Click("Button1");
			Assert.Equal(Color.LightGray, form.Controls["Button1"].BackColor);
		}

		[Fact]
		public void Set_COM_with_a_speed_that_is_not_a_number_throws()
		{
			form.Controls["TextBox4"].Text = "fast";
			Assert.Throws<InvalidCastException>(() => Click("Button1"));
			Assert.Equal(Color.Red, form.Controls["Button1"].BackColor);
		}

		[Fact]
		public void Enter_sends_the_digits_as_five_BCD_bytes_least_significant_first()
		{
			Click("Button1");
			SetDigits("43275000");
			Click("Button2");
			// The expected text gives the five bytes in decimal, highest first: 04, 32 and 75 hex
			// are 4, 50 and 117.
			Assert.Equal("Set:  4,  50,  117,  0,  0", form.Controls["TextBox1"].Text);
			// Every digit place differs, so a digit in the wrong nibble or byte shows.
			SetDigits("12345678");
			Click("Button2");
			Assert.Equal(new[] { "FE FE 58 E0 05 00 00 75 32 04 FD", "FE FE 58 E0 05 80 67 45 23 01 FD" }, radio.Frames());
		}

		[Fact]
		public void Sync_reads_the_frequency_then_sets_VFO_B_to_it_and_ends_with_split_on()
		{
			Click("Button4");
			// The reply carries 1234567890 in BCD. The expected set frame keeps the reply's three
			// lowest bytes, 90 78 56, with 50 00 above them, and comes between selecting VFO B and
			// selecting VFO A again.
			Assert.Equal(new[] { "FE FE 58 E0 03 FD", "FE FE 58 E0 07 01 FD", "FE FE 58 E0 05 90 78 56 50 00 FD",
				"FE FE 58 E0 07 00 FD", "FE FE 58 E0 0F 01 FD" }, radio.Frames("FE FE E0 58 03 90 78 56 34 12 FD"));
			Assert.Equal("Sync:  18,  52,  86,  120,  144", form.Controls["TextBox1"].Text);
			// A reply that comes in two parts is read whole, not the first part alone.
			Click("Button4");
			Assert.Equal(new[] { "FE FE 58 E0 03 FD", "FE FE 58 E0 07 01 FD", "FE FE 58 E0 05 10 32 54 50 00 FD",
				"FE FE 58 E0 07 00 FD", "FE FE 58 E0 0F 01 FD" }, radio.Frames("FE FE E0 58 03 10", "32 54 76 98 FD"));
		}

		[Fact]
		public void After_the_address_changes_and_Set_COM_every_frame_goes_to_the_new_address()
		{
			Click("Button1");
			((NumericUpDown)form.Controls["NumericUpDown11"]).Value = 0x5E;
			Click("Button1", "Button2", "Button4");
			string[] frames = radio.Frames("FE FE E0 5E 03 00 00 75 32 04 FD");
			// One frame comes from Enter and five from Sync.
			Assert.Equal(6, frames.Length);
			Assert.All(frames, frame => Assert.StartsWith("FE FE 5E E0 ", frame));
		}

		public void Dispose()
		{
			// Closes the form before the Radio closes its end, stops socat and deletes both links.
			form.Dispose();
			radio.Dispose();
		}
	}
}
