''' <summary>
''' Tests the SigCard demo form from the outside. One test starts the built program under mono and
''' uses xdotool to click inside its window. The other tests create Form1 in process, reach its
''' controls by name and drive them. A Reader links a pseudo-terminal named COMn to one it writes
''' swipes into, and Reader.Until pumps form messages while it polls a condition.
''' </summary>
Public Class Form1Tests

    ''' <summary>
    ''' The trailing carriage return is part of the expected card data, so TextBox2 is compared with
    ''' the whole string, return included.
    ''' </summary>
    Private Const Swipe As String = "%B4111111111111111^DOE/JOHN^2512?" & vbCr

    Private Shared Function Shown() As SigCardvbnet.Form1
        Dim form As New SigCardvbnet.Form1
        form.Show()
        Return form
    End Function

    ''' <summary>Form1 shown, with Open MSR clicked on COM3.</summary>
    Private Shared Function OpenedOnCom3() As SigCardvbnet.Form1
        Dim form As SigCardvbnet.Form1 = Shown()
        Control(form, "ComboBox1").Text = "3"
        Control(form, "Openbtn").PerformClick()
        Return form
    End Function

    Private Shared Function Control(ByVal form As Form, ByVal name As String) As Object
        Return form.Controls(name)
    End Function

    <Fact>
    Public Sub StartOpensTheWindowAndExitEndsTheProgram()
        Dim info As New ProcessStartInfo("mono", "SigCardvbnet.exe")
        info.WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory
        info.UseShellExecute = False
        Using program As Process = Process.Start(info)
            ' Waits for a visible window with this title, then clicks at 150,168 inside it; the
            ' test passes only if the program then exits with code 0.
            Dim xdotool As Process = Process.Start("xdotool", "search --sync --onlyvisible --name ""SigCard1 vbNET Demo"" sleep 1 mousemove --window %1 150 168 click 1")
            Dim ended As Boolean = program.WaitForExit(30000)
            ' Both processes are killed if still running, so a failed run leaves nothing behind.
            If Not ended Then program.Kill()
            If Not xdotool.HasExited Then xdotool.Kill()
            Assert.True(ended)
            Assert.Equal(0, program.ExitCode)
        End Using
    End Sub

    <Fact>
    Public Sub ChoosingAComPortSetsTheControlsPort()
        Using form As SigCardvbnet.Form1 = Shown()
            Assert.Equal("1", Control(form, "ComboBox1").Text)
            ' The combo starts at "1", so index 4 should give port 5, read back as a Short.
            Control(form, "ComboBox1").SelectedIndex = 4
            Assert.Equal(5S, Control(form, "AxSigCard1").GetComPort())
        End Using
    End Sub

    <Fact>
    Public Sub OpenThenEachSwipeReplacesTheFinalCardData()
        ' Reader is created first so COM3 exists before Open is clicked; Using disposes in
        ' reverse, closing the form before socat is killed.
        Using reader As New Reader(3), form As SigCardvbnet.Form1 = OpenedOnCom3()
            Assert.False(Control(form, "Openbtn").Enabled)
            ' The characters before "%" must not appear in the final data.
            reader.Swipe("21088811D02X" & Swipe)
            Reader.Until(Function() Control(form, "TextBox2").Text = Swipe)
            reader.Swipe(Swipe.Replace("DOE/JOHN", "ROE/JANE"))
            Reader.Until(Function() Control(form, "TextBox2").Text = Swipe.Replace("DOE/JOHN", "ROE/JANE"))
            ' A short swipe whose first piece waits in the buffer over a timer tick.
            reader.Swipe("%")
            Reader.Until(Function() Control(form, "TextBox1").Text = "%")
            ' Waiting 700 ms lets at least one timer tick pass while "%" sits alone, before the
            ' rest must join it into "%E?" and a return.
            Dim tickDone As Date = Date.Now.AddMilliseconds(700)
            Reader.Until(Function() Date.Now > tickDone)
            reader.Swipe("E?" & vbCr)
            Reader.Until(Function() Control(form, "TextBox2").Text = "%E?" & vbCr)
            Control(form, "Closebtn").PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub CloseEnablesOpenAndClosesTheReader()
        Using reader As New Reader(3), form As SigCardvbnet.Form1 = OpenedOnCom3()
            Control(form, "Closebtn").PerformClick()
            Assert.True(Control(form, "Openbtn").Enabled)
            Assert.Equal(0S, Control(form, "AxSigCard1").GetCardState())
        End Using
    End Sub

End Class
