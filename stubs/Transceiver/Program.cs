// Stand-in for the Icom transceiver: not the radio, only what the two programs need of it.
// It reads CI-V frames (FE FE, to, from, command, sub-command and data, FD) from one end of a
// pseudo-terminal pair made by socat, takes those to its own address and keeps the radio's state.
// It answers 03 (read frequency) and sends nothing else. After each frame it prints one line:
// the frame in hex and the whole state.
// Usage: Transceiver PORT [ADDRESS]   (ADDRESS in hex, 58 unless given)
using System.Globalization;

if (args.Length < 1)
{
	Console.Error.WriteLine("usage: Transceiver PORT [ADDRESS]");
	return 2;
}
var radio = new Radio(args.Length > 1 ? byte.Parse(args[1], NumberStyles.HexNumber) : (byte)0x58);
using var port = new FileStream(args[0], FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite, 1);
Console.WriteLine($"Stand-in transceiver at address {radio.Address:X2} on {args[0]}");
Console.WriteLine(radio.State());
var buffer = new byte[256];
List<byte>? frame = null;
int preamble = 0;
int count;
while ((count = port.Read(buffer, 0, buffer.Length)) > 0)
{
	for (int i = 0; i < count; i++)
	{
		byte b = buffer[i];
		if (frame == null)
		{
			// Bytes outside a frame are skipped until FE FE starts the next one.
			preamble = b == 0xFE ? preamble + 1 : 0;
			if (preamble == 2)
				frame = new List<byte>();
		}
		else if (b == 0xFE && frame.Count == 0)
		{
			// A longer preamble.
		}
		else if (b != 0xFD)
		{
			frame.Add(b);
		}
		else
		{
			byte[]? reply = radio.Apply(frame);
			Console.WriteLine("FE FE " + string.Join(" ", frame.Select(x => x.ToString("X2"))) + " FD | " + radio.Report);
			if (reply != null)
			{
				port.Write(reply, 0, reply.Length);
				port.Flush();
			}
			frame = null;
			preamble = 0;
		}
	}
}
return 0;

class Radio(byte address)
{
	public byte Address { get; } = address;
	public string Report { get; private set; } = "";
	long vfoA, vfoB;
	bool selectedB, split, usb = true, preamp, attenuator, compressor;

	// Applies one frame (to, from, command, data, without FE FE and FD); returns the reply, if any.
	public byte[]? Apply(List<byte> frame)
	{
		if (frame.Count < 3 || frame[0] != Address)
		{
			Report = frame.Count < 3 ? "ignored: too short" : $"ignored: for address {frame[0]:X2}";
			return null;
		}
		byte command = frame[2];
		var data = frame.Skip(3).ToList();
		byte[]? reply = null;
		switch (command, data.Count)
		{
			case (0x03, 0):
				reply = new byte[] { 0xFE, 0xFE, 0xE0, Address, 0x03 }.Concat(ToBcd(selectedB ? vfoB : vfoA)).Append((byte)0xFD).ToArray();
				break;
			case (0x05, 5):
				if (selectedB) vfoB = FromBcd(data); else vfoA = FromBcd(data);
				break;
			case (0x07, 1) when data[0] == 0x00: selectedB = false; break;
			case (0x07, 1) when data[0] == 0x01: selectedB = true; break;
			case (0x07, 1) when data[0] == 0xA0: vfoB = vfoA; break;
			case (0x0F, 1) when data[0] <= 1: split = data[0] == 1; break;
			case (0x06, 1) when data[0] <= 1: usb = data[0] == 1; break;
			case (0x11, 1) when data[0] == 0x00 || data[0] == 0x20: attenuator = data[0] == 0x20; break;
			case (0x16, 2) when data[0] == 0x02 && data[1] <= 1: preamp = data[1] == 1; break;
			case (0x16, 2) when data[0] == 0x44 && data[1] <= 1: compressor = data[1] == 1; break;
			default:
				Report = "unknown command | " + State();
				return null;
		}
		Report = State();
		return reply;
	}

	public string State() =>
		$"VFO A {Mhz(vfoA)}, VFO B {Mhz(vfoB)}, selected {(selectedB ? "B" : "A")}, split {OnOff(split)}, " +
		$"{(usb ? "USB" : "LSB")}, preamp {OnOff(preamp)}, attenuator {OnOff(attenuator)}, compressor {OnOff(compressor)}";

	static string OnOff(bool on) => on ? "on" : "off";

	// 432750000 Hz shows as 432.750.00 MHz.
	static string Mhz(long hz) => $"{hz / 1000000}.{hz / 1000 % 1000:D3}.{hz / 10 % 100:D2} MHz";

	// Five BCD bytes, least significant first: two decimal digits a byte, the higher in the upper nibble.
	static long FromBcd(List<byte> bcd)
	{
		long hz = 0;
		for (int i = bcd.Count - 1; i >= 0; i--)
			hz = hz * 100 + (bcd[i] >> 4) * 10 + (bcd[i] & 0x0F);
		return hz;
	}

	static IEnumerable<byte> ToBcd(long hz)
	{
		for (int i = 0; i < 5; i++, hz /= 100)
			yield return (byte)((hz % 100 / 10) << 4 | hz % 10);
	}
}
