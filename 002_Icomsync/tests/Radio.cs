using System;
using System.Diagnostics;
using System.IO;
using System.IO.Ports;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using System.Threading;
using System.Windows.Forms;

namespace Icom_sync.Tests
{
	/// <summary>
	/// The transceiver's end of a pseudo-terminal pair made by socat: Form1 opens Port as its serial
	/// port, and the test reads what it sends and answers as the transceiver would.
	/// </summary>
	public sealed class Radio : IDisposable
	{
		public readonly string Port = Path.Combine(Path.GetTempPath(), "icomsync-" + Guid.NewGuid().ToString("N"));
		private readonly Process socat;
		private readonly SerialPort other;

		public Radio()
		{
			socat = Process.Start("socat", $"pty,raw,echo=0,link={Port} pty,raw,echo=0,link={Port}-radio");
			DateTime deadline = DateTime.Now.AddSeconds(5);
			while (!File.Exists(Port) || !File.Exists(Port + "-radio"))
			{
				if (DateTime.Now > deadline) throw new TimeoutException("socat made no pseudo-terminal");
				Thread.Sleep(20);
			}
			other = new SerialPort(Port + "-radio");
			other.Open();
		}

		/// <summary>
		/// Lets the form run (its timer too) until no byte comes for 200 ms, and returns the CI-V
		/// frames that came, in hex, without the bytes that follow each FD. With a reply, it first
		/// reads what came without letting the form run, then answers; the rest of the answer, if
		/// any, comes after the form has run for 100 ms.
		/// </summary>
		public string[] Frames(string reply = null, string rest = null)
		{
			var hex = new StringBuilder();
			if (reply != null)
			{
				Thread.Sleep(200);
				ReadAll(hex);
				Write(reply);
				Thread.Sleep(50);
			}
			for (int quiet = 0, pumped = 0; quiet < 10; quiet = ReadAll(hex) ? 0 : quiet + 1)
			{
				Application.DoEvents();
				Thread.Sleep(20);
				if (++pumped == 5 && rest != null) Write(rest);
			}
			return Regex.Matches(hex.ToString(), "FE FE (?:[0-9A-F]{2} )*?FD").Cast<Match>().Select(m => m.Value).ToArray();
		}

		private void Write(string hex)
		{
			byte[] bytes = hex.Split(' ').Select(b => Convert.ToByte(b, 16)).ToArray();
			other.Write(bytes, 0, bytes.Length);
		}

		private bool ReadAll(StringBuilder hex)
		{
			bool any = other.BytesToRead > 0;
			while (other.BytesToRead > 0)
				hex.Append(other.ReadByte().ToString("X2")).Append(' ');
			return any;
		}

		public void Dispose()
		{
			other.Close();
			socat.Kill();
			socat.WaitForExit();
			File.Delete(Port);
			File.Delete(Port + "-radio");
		}
	}
}
