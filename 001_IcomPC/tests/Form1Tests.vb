''' <summary>
''' Drives the real Form1 against a Radio: each button pressed as a user would, and the frames read
''' at the transceiver's end of the pseudo-terminal pair.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own socat pair and form.
    ''' The radio is made first so its Port exists when the form is pointed at it.
    ''' </summary>
    Private ReadOnly radio As New Radio()
    Private ReadOnly form As New Form1()

    Public Sub New()
        ' PerformClick does nothing on a button that cannot be selected, and a hidden form's
        ' buttons cannot be, so the form is shown before any click.
        form.Show()
        ' Pointing TextBox3 at the pseudo-terminal makes Button1 open that instead of a real
        ' serial port.
        form.Controls("TextBox3").Text = radio.Port
    End Sub

    ''' <summary>
    ''' PerformClick runs each handler at once, in the order given, so an exception from a handler
    ''' reaches the caller.
    ''' </summary>
    Private Sub Click(ParamArray names As String())
        For Each name In names
            CType(form.Controls(name), Button).PerformClick()
        Next
    End Sub

    Private Sub SetDigits(digits As String)
        For i = 1 To 8
            ' Character i goes to NumericUpDown i, so the first character is the highest digit.
            CType(form.Controls("NumericUpDown" & i), NumericUpDown).Value = Val(digits(i - 1))
        Next
    End Sub

    <Fact>
    Public Sub Start_opens_the_main_form_through_the_application_framework()
        Dim start As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "IcomPC.exe") & """") With {
            .UseShellExecute = False, .RedirectStandardError = True}
        Using program = Process.Start(start)
            ' A program still running after five seconds counts as started. One that quits earlier
            ' fails the test with what it wrote to standard error.
            If program.WaitForExit(5000) Then Assert.Fail("exited: " & program.StandardError.ReadToEnd())
            program.Kill()
        End Using
    End Sub

    <Fact>
    Public Sub Set_COM_opens_the_typed_port_and_turns_light_grey()
        Assert.Equal(Color.Red, form.Controls("Button1").BackColor)
        Click("Button1", "Button6")
        Assert.Equal(Color.LightGray, form.Controls("Button1").BackColor)
        ' Each frame is FE FE, the radio address 58, the controller address E0, the command bytes
        ' and then FD.
        Assert.Equal({"FE FE 58 E0 07 00 FD"}, radio.Frames())
    End Sub

    <Fact>
    Public Sub Set_COM_with_a_speed_that_is_not_a_number_throws()
        form.Controls("TextBox4").Text = "fast"
        ' The failure happens inside the click, so Button1 keeps its red colour.
        Assert.Throws(Of InvalidCastException)(Sub() Click("Button1"))
        Assert.Equal(Color.Red, form.Controls("Button1").BackColor)
    End Sub

    <Fact>
    Public Sub Enter_sends_the_digits_as_five_BCD_bytes_least_significant_first()
        Click("Button1")
        SetDigits("43275000")
        Click("Button2")
        ' The text lists the five bytes in decimal, most significant first: 43275000 is
        ' 432,750,000 Hz, which is BCD 04 32 75 00 00 and is shown as 4, 50, 117, 0, 0.
        Assert.Equal("Set F (MHz):  4,  50,  117,  0,  0", form.Controls("TextBox1").Text)
        ' Every digit place differs, so a digit in the wrong nibble or byte shows.
        SetDigits("12345678")
        Click("Button2")
        ' The eight digits fill the 100 MHz to 10 Hz places and the 1 Hz place stays 0, so
        ' 12345678 gives 0123456780 and the bytes 80 67 45 23 01.
        Assert.Equal({"FE FE 58 E0 05 00 00 75 32 04 FD", "FE FE 58 E0 05 80 67 45 23 01 FD"}, radio.Frames())
    End Sub

    <Fact>
    Public Sub Sync_reads_the_frequency_then_sets_VFO_B_to_it_and_ends_with_split_on()
        ' Sync reads the frequency (03), selects VFO B, sets it, returns to VFO A and turns split
        ' on. The reply bytes 90 78 56 34 12 are sent back as 90 78 56 50 00: the lowest three
        ' bytes are kept and the top two are replaced by 50 00.
        Click("Button1", "Button5", "Button4")
        Assert.Equal({"FE FE 58 E0 06 00 FD", "FE FE 58 E0 03 FD", "FE FE 58 E0 07 01 FD",
                      "FE FE 58 E0 05 90 78 56 50 00 FD", "FE FE 58 E0 07 00 FD", "FE FE 58 E0 0F 01 FD"},
                     radio.Frames("FE FE E0 58 03 90 78 56 34 12 FD"))
        ' 12 34 56 78 90 hex shows as 18, 52, 86, 120, 144.
        Assert.Equal("SYNC Dusimplex TX:  18,  52,  86,  120,  144", form.Controls("TextBox1").Text)
        ' A reply that comes in two parts is read whole, not the first part alone.
        Click("Button4")
        ' LSB is not pressed here, so the first frame is the 03 read. The reply's second part is
        ' written only after the form has run for about 100 ms.
        Assert.Equal({"FE FE 58 E0 03 FD", "FE FE 58 E0 07 01 FD", "FE FE 58 E0 05 10 32 54 50 00 FD",
                      "FE FE 58 E0 07 00 FD", "FE FE 58 E0 0F 01 FD"},
                     radio.Frames("FE FE E0 58 03 10", "32 54 76 98 FD"))
    End Sub

    ''' <summary>
    ''' The text shows the frame in decimal from one FE through the last command byte, so FE 58 E0
    ''' 07 00 reads 254, 88, 224, 7, 0.
    ''' </summary>
    <Theory>
    <InlineData("Button6", "07 00", "VFO A:  254,  88,  224,  7,  0")>
    <InlineData("Button7", "07 01", "VFO B:  254,  88,  224,  7,  1")>
    <InlineData("Button10", "07 A0", "A=B:  254,  88,  224,  7,  160")>
    <InlineData("Button8", "0F 01", "SPLIT ON:  254,  88,  224,  15,  1")>
    <InlineData("Button9", "0F 00", "SPLIT OFF:  254,  88,  224,  15,  0")>
    <InlineData("Button3", "06 01", "USB:  254,  88,  224,  6,  1")>
    <InlineData("Button5", "06 00", "LSB:  254,  88,  224,  6,  0")>
    <InlineData("Button11", "16 02 01", "PRE ON:  254,  88,  224,  22,  2,  1")>
    <InlineData("Button12", "16 02 00", "PRE OFF:  254,  88,  224,  22,  2,  0")>
    <InlineData("Button13", "16 44 01", "Compressor ON:  254,  88,  224,  22,  68,  1")>
    <InlineData("Button14", "16 44 00", "Compressor OFF:  254,  88,  224,  22,  68,  0")>
    <InlineData("Button16", "11 20", "ATT ON:  254,  88,  224,  17,  32")>
    <InlineData("Button15", "11 00", "ATT OFF:  254,  88,  224,  17,  0")>
    Public Sub Each_button_sends_its_command(button As String, command As String, text As String)
        Click("Button1", button)
        Assert.Equal({"FE FE 58 E0 " & command & " FD"}, radio.Frames())
        Assert.Equal(text, form.Controls("TextBox1").Text)
    End Sub

    <Fact>
    Public Sub VFO_A_after_VFO_B_is_A_selects_VFO_A_again()
        Click("Button1", "Button10", "Button6")
        ' After A=B sends 07 A0, the next VFO A press must send 07 00 again.
        Assert.Equal({"FE FE 58 E0 07 A0 FD", "FE FE 58 E0 07 00 FD"}, radio.Frames())
    End Sub

    <Fact>
    Public Sub Three_byte_commands_leave_the_two_byte_commands_ending_at_FD()
        Click("Button1", "Button11", "Button3", "Button12", "Button3", "Button13", "Button3", "Button14", "Button3")
        ' Each USB frame after a three-byte command must still be 06 01 FD, with no third byte
        ' carried over.
        Assert.Equal({"FE FE 58 E0 16 02 01 FD", "FE FE 58 E0 06 01 FD", "FE FE 58 E0 16 02 00 FD", "FE FE 58 E0 06 01 FD",
                      "FE FE 58 E0 16 44 01 FD", "FE FE 58 E0 06 01 FD", "FE FE 58 E0 16 44 00 FD", "FE FE 58 E0 06 01 FD"},
                     radio.Frames())
    End Sub

    <Fact>
    Public Sub After_the_address_changes_every_frame_goes_to_the_new_address()
        Click("Button1")
        ' NumericUpDown11 sets the destination byte, here 5E instead of 58.
        CType(form.Controls("NumericUpDown11"), NumericUpDown).Value = &H5E
        Click("Button2", "Button3", "Button5", "Button6", "Button7", "Button8", "Button9", "Button10",
              "Button11", "Button12", "Button13", "Button14", "Button15", "Button16", "Button4")
        Dim frames = radio.Frames("FE FE E0 5E 03 00 00 75 32 04 FD")
        ' Fourteen buttons send one frame each and Sync sends five, which gives 19.
        Assert.Equal(19, frames.Length)
        Assert.All(frames, Sub(frame) Assert.StartsWith("FE FE 5E E0 ", frame))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The form is disposed before socat and its links are removed.
        form.Dispose()
        radio.Dispose()
    End Sub
End Class
