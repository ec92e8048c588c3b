''' <summary>
''' Drives a radio transceiver over SerialPort1 by sending byte frames built in four arrays, each
''' laid out as FE FE, address, E0, command, data and FD. Form1_Load fills the fixed bytes. Nastavuj
''' packs eight digit controls into BCD through Vyssi_rad and Zaklad, and Posli_bajty sends the
''' result. Sync sends a read request and starts Timer1; once the reply is in, Timer1 reads it
''' through Cti_serial and sends VFO B, a frequency frame, VFO A and split on. Most senders close
''' and reopen the port, so Nastav_com must run first (through Button1 or Sync).
''' </summary>
Public Class Form1
    ''' <summary>
    ''' b0 is the working byte that Zaklad reads and rewrites; b1 to b8 take the eight digits in
    ''' Nastavuj, and b9 is a fixed zero digit.
    ''' </summary>
    Dim b0 As Byte                  'ramce
    Dim b1 As Byte
    Dim b2 As Byte
    Dim b3 As Byte
    Dim b4 As Byte
    Dim b5 As Byte
    Dim b6 As Byte
    Dim b7 As Byte
    Dim b8 As Byte
    Dim b9 As Byte

    ''' <summary>
    ''' Frames start at index 1, so index 0 is never used and every Write passes offset 1. bajts
    ''' holds in turn the frequency frame, the read request and the reply, so each user rewrites the
    ''' bytes it needs.
    ''' </summary>
    Dim bajts(11) As Byte
    ''' <summary>
    ''' vfo_a and vfo_b differ only at index 6 (0x00 against 0x01). The buttons rewrite indices 5
    ''' and 6 of povel_2b before each send.
    ''' </summary>
    Dim vfo_a(11) As Byte
    Dim vfo_b(11) As Byte
    Dim povel_2b(11) As Byte
    Dim cekani As Integer           'intervals Timer1_Tick has waited for the reply

    ''' <summary>
    ''' Only bytes shared by every command are set here. Later code rewrites the address and indices
    ''' 5 to 10 as needed and relies on the terminators left here.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        bajts(1) = &HFE              'nastav fixni preambule a pri zapnuti nastav i adresu tcvr
        vfo_a(1) = &HFE              'ramce VFO A
        vfo_b(1) = &HFE              'ramce VFO B

        povel_2b(1) = &HFE

        bajts(2) = &HFE
        vfo_a(2) = &HFE
        vfo_b(2) = &HFE

        povel_2b(2) = &HFE

        ' NumericUpDown11_ValueChanged copies later changes of the address into vfo_a, vfo_b and
        ' povel_2b.
        bajts(3) = Convert.ToByte(NumericUpDown11.Value)
        vfo_a(3) = Convert.ToByte(NumericUpDown11.Value)
        vfo_b(3) = Convert.ToByte(NumericUpDown11.Value)

        povel_2b(3) = Convert.ToByte(NumericUpDown11.Value)

        bajts(4) = &HE0               'adresa PC
        vfo_a(4) = &HE0
        vfo_b(4) = &HE0

        povel_2b(4) = &HE0

        bajts(5) = &H5              'povel 0x05 vstup na mhz
        vfo_a(5) = &H7              'zmena vfo A na vfo B

        vfo_a(6) = &H0              'obsah vfo A
        vfo_b(5) = &H7              'zmena vfo B na vfo A
        vfo_b(6) = &H1              'obsah vfo B

        povel_2b(5) = &HF              'split,tx,rx power,dual
        povel_2b(6) = &H1

        bajts(11) = &HFD              'ramce 0xFD konec
        vfo_a(7) = &HFD
        vfo_b(7) = &HFD

        povel_2b(7) = &HFD
        ' The preamp and compressor buttons use index 7 as a data byte and write 253 (0xFD) into
        ' index 8 as their terminator.
        povel_2b(8) = &HFD
    End Sub


    ''' <summary>
    ''' Moves the high digit of each pair (b2, b4, b6, b8) into the upper nibble by passing it
    ''' through b0 and Zaklad. b1 stays a lone digit, and b3, b5, b7 and b9 stay in the lower
    ''' nibble.
    ''' </summary>
    Private Sub Vyssi_rad()
        b0 = b2
        Zaklad()
        b2 = b0
        b0 = b4
        Zaklad()
        b4 = b0
        b0 = b6
        Zaklad()
        b6 = b0
        b0 = b8
        Zaklad()
        b8 = b0

    End Sub

    ''' <summary>
    ''' Multiplies a digit from 0 to 9 by 16, so 4 becomes 0x40. Every result is 0 or at least 0x10,
    ''' so no later If in the chain matches again. Values above 9 pass through unchanged.
    ''' </summary>
    Private Sub Zaklad()

        If b0 = 0 Then
            b0 = &H0
        End If
        If b0 = 1 Then
            b0 = &H10
        End If
        If b0 = 2 Then
            b0 = &H20
        End If
        If b0 = 3 Then
            b0 = &H30
        End If
        If b0 = 4 Then
            b0 = &H40
        End If
        If b0 = 5 Then
            b0 = &H50
        End If
        If b0 = 6 Then
            b0 = &H60
        End If

        If b0 = 7 Then
            b0 = &H70
        End If

        If b0 = 8 Then
            b0 = &H80
        End If
        If b0 = 9 Then
            b0 = &H90
        End If
    End Sub

    Private Sub Nastav_com()
        ' Close comes first because SerialPort will not take a new PortName while open. CInt
        ' throws if TextBox4 does not hold a number.
        SerialPort1.Close()
        SerialPort1.PortName = TextBox3.Text
        Dim baudz As Integer = CInt(TextBox4.Text)
        SerialPort1.BaudRate = baudz
    End Sub

    ''' <summary>
    ''' Keeps the address byte of the three stored frames in step with the control. bajts instead
    ''' takes the address each time Nastavuj, Povel_Read_F or Timer1_Tick builds a frame.
    ''' </summary>
    Private Sub NumericUpDown11_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown11.ValueChanged
        vfo_a(3) = Convert.ToByte(NumericUpDown11.Value)
        vfo_b(3) = Convert.ToByte(NumericUpDown11.Value)
        povel_2b(3) = Convert.ToByte(NumericUpDown11.Value)
    End Sub


    ''' <summary>
    ''' Leaves the port open after writing, and Sync relies on this to collect the reply. Indices 1
    ''' to 11 go out whatever command sits in index 5.
    ''' </summary>
    Private Sub Posli_bajty()

        SerialPort1.Close()
        SerialPort1.Open()
        SerialPort1.Write(bajts, 1, 11)
    End Sub

    ''' <summary>
    ''' Reads the digits most significant first and stores the pairs lowest first in bajts 6 to 10.
    ''' Bytes 1, 2, 4, 5 and 11 are not set here; it relies on Form1_Load or Timer1_Tick having left
    ''' FE FE, E0, 0x05 and FD there.
    ''' </summary>
    Private Sub Nastavuj()


        bajts(3) = Convert.ToByte(NumericUpDown11.Value)
        b1 = Convert.ToByte(NumericUpDown1.Value)
        b2 = Convert.ToByte(NumericUpDown2.Value)
        b3 = Convert.ToByte(NumericUpDown3.Value)
        b4 = Convert.ToByte(NumericUpDown4.Value)
        b5 = Convert.ToByte(NumericUpDown5.Value)
        b6 = Convert.ToByte(NumericUpDown6.Value)
        b7 = Convert.ToByte(NumericUpDown7.Value)
        b8 = Convert.ToByte(NumericUpDown8.Value)
        b9 = &H0

        Vyssi_rad()

        ' Example: digits 1,4,2,5,0,0,0,0 give b1 = 1, then 0x40 + 2 = 0x42, 0x50 + 0 = 0x50, then
        ' 0x00 and 0x00, so bytes 6 to 10 are 00 00 50 42 01.
        bajts(6) = b8 + b9
        bajts(7) = b6 + b7
        bajts(8) = b4 + b5
        bajts(9) = b2 + b3
        bajts(10) = b1

        ' Str prints each byte in decimal, so 0x42 from that example shows as 66 and 0x50 as 80.
        TextBox1.Text = "Set F (MHz): " + Str(bajts(10)) + ", " + Str(bajts(9)) + ", " + Str(bajts(8)) + ", " + Str(bajts(7)) + ", " + Str(bajts(6))

        Posli_bajty()
    End Sub


    ''' <summary>
    ''' Only indices 1 to 6 are written here, but Posli_bajty sends 1 to 11. Bytes 7 to 11 from the
    ''' previous frame follow the FD at index 6.
    ''' </summary>
    Private Sub Povel_Read_F()
        bajts(1) = &HFE
        bajts(2) = &HFE                                        ' 1 fe, 2 e0- vlastni sw, 3 76-adresa tcvr, 4 03-povel,5 fd- konec
        bajts(3) = Convert.ToByte(NumericUpDown11.Value)
        bajts(4) = &HE0
        bajts(5) = &H3
        bajts(6) = &HFD
        Posli_bajty()

    End Sub


    ''' <summary>
    ''' The port must be set and left open by Posli_bajty before the timer starts. cekani is reset
    ''' so the 20-tick wait starts fresh.
    ''' </summary>
    Private Sub Sync()

        Nastav_com()
        Povel_Read_F()
        cekani = 0
        Timer1.Enabled = True
    End Sub


    ''' <summary>
    ''' Each pass fills a slot only while bytes are buffered. Slots reached after the buffer empties
    ''' keep their old values, so a short reply mixes new and old bytes.
    ''' </summary>
    Private Sub Cti_serial()
        Dim i As Integer = 1
        For i = 1 To 11
            If SerialPort1.BytesToRead > 0 Then
                bajts(i) = SerialPort1.ReadByte
            End If
        Next i
        ' Shows indices 10 down to 6, the frequency bytes most significant first, in decimal.
        TextBox1.Text = "SYNC Dusimplex TX: " + Str(bajts(10)) + ", " + Str(bajts(9)) + ", " + Str(bajts(8)) + ", " + Str(bajts(7)) + ", " + Str(bajts(6))

    End Sub

    ''' <summary>
    ''' Runs every interval (50 ms) after Sync sent the read request until the eleven-byte reply is
    ''' buffered, or goes on with what came after 20 intervals; then it disables itself, so each
    ''' Sync runs this sequence once.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Dim i As Integer = 1
        ' Disabled first, so a port that fails below does not fail again every interval.
        Timer1.Enabled = False              ' vypni casovac
        ' Example: if bytes arrive slowly, ticks 1 to 19 return early. On tick 20 cekani reaches
        ' 20, and the code goes on with whatever is buffered.
        cekani += 1
        If SerialPort1.BytesToRead < 11 AndAlso cekani < 20 Then
            Timer1.Enabled = True
            Exit Sub
        End If
        ' Two passes read up to 22 bytes. Each slot keeps its value from the second pass where
        ' that pass found data, and from the first pass otherwise.
        For i = 1 To 2
            Cti_serial()
        Next i

        ' Builds a set-frequency frame around the received bytes. Indices 6 to 8 keep what was
        ' read, while 9 and 10 are set to 0x50 and 0x00.
        bajts(1) = &HFE
        bajts(2) = &HFE                                        ' 1 fe, 2 fe- vlastni sw, 4 e0-adresa tcvr, 5 05-povel,6 fd- konec
        bajts(3) = Convert.ToByte(NumericUpDown11.Value)  ' 10 b listu endianita
        bajts(4) = &HE0
        bajts(5) = &H5
        bajts(9) = &H50
        bajts(10) = &H0
        bajts(11) = &HFD

        ' vfo_b goes out first on the port still open from Povel_Read_F, then the frequency frame,
        ' then vfo_a, then split on (Split_ON).
        SerialPort1.Write(vfo_b, 1, 7)    'pote vfo b do vfo a
        SerialPort1.Close()
        SerialPort1.Open()
        SerialPort1.Write(bajts, 1, 11)    'nacti kmitocet

        SerialPort1.Close()
        SerialPort1.Open()
        SerialPort1.Write(vfo_a, 1, 7)    'pote zpet vfo b
        SerialPort1.Close()
        SerialPort1.Open()
        SerialPort1.Close()
        SerialPort1.Open()
        Split_ON()

        SerialPort1.Close()


    End Sub

    ''' <summary>
    ''' Writes only seven bytes, so it depends on povel_2b(7) still holding 0xFD. The preamp and
    ''' compressor buttons put that value back after use.
    ''' </summary>
    Private Sub Split_ON()                                  ' nastav SPLIT ON, POWER- TX, RX, DUAL
        povel_2b(5) = &HF
        povel_2b(6) = &H1
        SerialPort1.Close()
        SerialPort1.Open()
        SerialPort1.Write(povel_2b, 1, 7)
        SerialPort1.Close()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Nastav_com()
        ' Nastav_com leaves the port closed, so the grey colour is the only sign here that the
        ' settings were applied.
        Button1.BackColor = Color.LightGray

    End Sub

    Private Sub Button2_Click_1(sender As Object, e As EventArgs) Handles Button2.Click
        Nastavuj()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click

        Sync()

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs)
        SerialPort1.Close()
        SerialPort1.Open()
        TextBox1.Text = "vfo A: " + Str(vfo_a(2)) + ", " + Str(vfo_a(3)) + ", " + Str(vfo_a(4)) + ", " + Str(vfo_a(5)) + ", " + Str(vfo_a(6))
        SerialPort1.Write(vfo_a, 1, 7)
        SerialPort1.Close()
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs)
        SerialPort1.Close()
        SerialPort1.Open()
        SerialPort1.Write(vfo_b, 1, 7)
        SerialPort1.Close()
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs)
        SerialPort1.Close()
        SerialPort1.Open()
        SerialPort1.Write(povel_2b, 1, 7)
        SerialPort1.Close()
    End Sub

    ''' <summary>
    ''' Sends the stored 07 00 frame and shows indices 2 to 6 in decimal.
    ''' </summary>
    Private Sub Button6_Click_1(sender As Object, e As EventArgs) Handles Button6.Click
        SerialPort1.Close()
        SerialPort1.Open()
        TextBox1.Text = "VFO A: " + Str(vfo_a(2)) + ", " + Str(vfo_a(3)) + ", " + Str(vfo_a(4)) + ", " + Str(vfo_a(5)) + ", " + Str(vfo_a(6))
        SerialPort1.Write(vfo_a, 1, 7)
        SerialPort1.Close()
    End Sub

    ''' <summary>
    ''' Same as Button6 but with the 07 01 frame.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        SerialPort1.Close()
        SerialPort1.Open()
        TextBox1.Text = "VFO B: " + Str(vfo_b(2)) + ", " + Str(vfo_b(3)) + ", " + Str(vfo_b(4)) + ", " + Str(vfo_b(5)) + ", " + Str(vfo_b(6))
        SerialPort1.Write(vfo_b, 1, 7)
        SerialPort1.Close()
    End Sub

    ''' <summary>
    ''' Eleven bytes from index 1 go out: FE FE, address, E0, 0F, 01, FD, then index 8 and indices 9
    ''' to 11.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        povel_2b(5) = &HF
        povel_2b(6) = &H1
        SerialPort1.Close()
        SerialPort1.Open()
        SerialPort1.Write(povel_2b, 1, 11)
        TextBox1.Text = "SPLIT ON: " + Str(povel_2b(2)) + ", " + Str(povel_2b(3)) + ", " + Str(povel_2b(4)) + ", " + Str(povel_2b(5)) + ", " + Str(povel_2b(6))
        SerialPort1.Close()
    End Sub

    ''' <summary>
    ''' 0xA0 sits in index 6 only for this send. Putting 0x00 back keeps Timer1_Tick and Button6
    ''' sending 07 00.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        vfo_a(5) = &H7                                      ' VFO A=B
        vfo_a(6) = &HA0
        SerialPort1.Close()
        SerialPort1.Open()
        TextBox1.Text = "A=B: " + Str(vfo_a(2)) + ", " + Str(vfo_a(3)) + ", " + Str(vfo_a(4)) + ", " + Str(vfo_a(5)) + ", " + Str(vfo_a(6))
        SerialPort1.Write(vfo_a, 1, 7)
        SerialPort1.Close()
        vfo_a(6) = &H0
    End Sub

    ''' <summary>
    ''' Same layout as Button8, with 0x00 as the data byte.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        povel_2b(5) = &HF
        povel_2b(6) = &H0
        SerialPort1.Close()
        SerialPort1.Open()
        SerialPort1.Write(povel_2b, 1, 11)
        TextBox1.Text = "SPLIT OFF: " + Str(povel_2b(2)) + ", " + Str(povel_2b(3)) + ", " + Str(povel_2b(4)) + ", " + Str(povel_2b(5)) + ", " + Str(povel_2b(6))

        SerialPort1.Close()

    End Sub

    ''' <summary>
    ''' Command 0x06 with data 0x01; Button5 sends the same command with 0x00.
    ''' </summary>
    Private Sub Button3_Click_1(sender As Object, e As EventArgs) Handles Button3.Click
        povel_2b(5) = &H6
        povel_2b(6) = &H1
        SerialPort1.Close()
        SerialPort1.Open()
        SerialPort1.Write(povel_2b, 1, 11)
        TextBox1.Text = "USB: " + Str(povel_2b(2)) + ", " + Str(povel_2b(3)) + ", " + Str(povel_2b(4)) + ", " + Str(povel_2b(5)) + ", " + Str(povel_2b(6))
        SerialPort1.Close()
    End Sub

    Private Sub Button5_Click_1(sender As Object, e As EventArgs) Handles Button5.Click
        povel_2b(5) = &H6
        povel_2b(6) = &H0
        SerialPort1.Close()
        SerialPort1.Open()
        SerialPort1.Write(povel_2b, 1, 11)
        TextBox1.Text = "LSB: " + Str(povel_2b(2)) + ", " + Str(povel_2b(3)) + ", " + Str(povel_2b(4)) + ", " + Str(povel_2b(5)) + ", " + Str(povel_2b(6))
        SerialPort1.Close()
    End Sub

    ''' <summary>
    ''' Command 0x11 with data 0x20; Button15 sends 0x00 for off.
    ''' </summary>
    Private Sub Button16_Click(sender As Object, e As EventArgs) Handles Button16.Click
        povel_2b(5) = &H11                            ' ATT
        povel_2b(6) = &H20
        SerialPort1.Close()
        SerialPort1.Open()
        SerialPort1.Write(povel_2b, 1, 11)
        TextBox1.Text = "ATT ON: " + Str(povel_2b(2)) + ", " + Str(povel_2b(3)) + ", " + Str(povel_2b(4)) + ", " + Str(povel_2b(5)) + ", " + Str(povel_2b(6))
        SerialPort1.Close()
    End Sub

    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        povel_2b(5) = &H11                            '0x11 0x00
        povel_2b(6) = &H0
        SerialPort1.Close()
        SerialPort1.Open()
        SerialPort1.Write(povel_2b, 1, 11)
        TextBox1.Text = "ATT OFF: " + Str(povel_2b(2)) + ", " + Str(povel_2b(3)) + ", " + Str(povel_2b(4)) + ", " + Str(povel_2b(5)) + ", " + Str(povel_2b(6))
        SerialPort1.Close()
    End Sub

    ''' <summary>
    ''' The data byte moves to index 7 and the terminator to index 8. Index 7 gets 0xFD back
    ''' afterwards, while index 8 keeps 253.
    ''' </summary>
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        povel_2b(5) = 22                              '16 02 01
        povel_2b(6) = 2
        povel_2b(7) = 1
        povel_2b(8) = 253
        SerialPort1.Close()
        SerialPort1.Open()
        SerialPort1.Write(povel_2b, 1, 11)
        TextBox1.Text = "PRE ON: " + Str(povel_2b(2)) + ", " + Str(povel_2b(3)) + ", " + Str(povel_2b(4)) + ", " + Str(povel_2b(5)) + ", " + Str(povel_2b(6)) + ", " + Str(povel_2b(7))
        SerialPort1.Close()
        povel_2b(7) = &HFD

    End Sub

    ''' <summary>
    ''' Same layout as Button11, with 0x00 as the data byte.
    ''' </summary>
    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        povel_2b(5) = 22
        povel_2b(6) = 2
        povel_2b(7) = &H0
        povel_2b(8) = 253
        SerialPort1.Close()
        SerialPort1.Open()
        SerialPort1.Write(povel_2b, 1, 11)
        TextBox1.Text = "PRE OFF: " + Str(povel_2b(2)) + ", " + Str(povel_2b(3)) + ", " + Str(povel_2b(4)) + ", " + Str(povel_2b(5)) + ", " + Str(povel_2b(6)) + ", " + Str(povel_2b(7))
        SerialPort1.Close()
        povel_2b(7) = &HFD

    End Sub

    ''' <summary>
    ''' Same layout as Button11, with sub-command 0x44 in index 6.
    ''' </summary>
    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        povel_2b(5) = 22
        povel_2b(6) = &H44 ' 68
        povel_2b(7) = 1
        povel_2b(8) = 253
        SerialPort1.Close()
        SerialPort1.Open()
        SerialPort1.Write(povel_2b, 1, 11)
        TextBox1.Text = "Compressor ON: " + Str(povel_2b(2)) + ", " + Str(povel_2b(3)) + ", " + Str(povel_2b(4)) + ", " + Str(povel_2b(5)) + ", " + Str(povel_2b(6)) + ", " + Str(povel_2b(7))
        SerialPort1.Close()
        povel_2b(7) = &HFD


    End Sub

    ''' <summary>
    ''' The decimal 68 here is the same 0x44 sub-command as in Button13.
    ''' </summary>
    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        povel_2b(5) = 22
        povel_2b(6) = 68
        povel_2b(7) = &H0
        povel_2b(8) = 253
        SerialPort1.Close()
        SerialPort1.Open()
        SerialPort1.Write(povel_2b, 1, 11)
        TextBox1.Text = "Compressor OFF: " + Str(povel_2b(2)) + ", " + Str(povel_2b(3)) + ", " + Str(povel_2b(4)) + ", " + Str(povel_2b(5)) + ", " + Str(povel_2b(6)) + ", " + Str(povel_2b(7))
        SerialPort1.Close()
        povel_2b(7) = &HFD
    End Sub


End Class
