' Reads cards through a SigCard control on a serial port and shows each completed swipe. Open sets
' the port from the combo box, calls SetCardState(1) and starts Timer1. Each CardReceived event
' appends raw data to TextBox1. On every tick, the timer checks whether the buffer holds a
' finished swipe and, if so, moves it to TextBox2. Close and Exit stop the timer and call
' SetCardState(0).
Option Strict Off
Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub Closebtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Closebtn.Click
        Timer1.Enabled = False
        AxSigCard1.SetCardState(0)
        Openbtn.Enabled = True
    End Sub

    Private Sub Exitbtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Exitbtn.Click
        Timer1.Enabled = False
        Openbtn.Enabled = True
        AxSigCard1.SetCardState(0)
        End
    End Sub

    ''' <summary>
    ''' After SetCardState(1), a result of 0 starts polling and disables Open. A result of 1 or 2
    ''' only shows a message and leaves Open enabled. Both text boxes are cleared in every case.
    ''' </summary>
    Private Sub Openbtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Openbtn.Click
        Dim ret As Integer

        AxSigCard1.SetComPort(ComboBox1.Text)

        ret = AxSigCard1.SetCardState(1)
        TextBox1.Text = ""
        TextBox2.Text = ""
        If ret = 0 Then
            Openbtn.Enabled = False
            Timer1.Enabled = True
        ElseIf ret = 1 Then
            MsgBox("Error Opening Com Port." + vbCrLf + vbCrLf + "Either it does not exist or is already in use.", MsgBoxStyle.Exclamation, "Error Opening Port " + ComboBox1.Text)
        ElseIf ret = 2 Then
            MsgBox("Error Reading MSR Device", MsgBoxStyle.Exclamation, "Error Reading MSR")
        End If
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Errors from SetComPort are ignored here because Openbtn sets the port again from the
        ' same text before opening.
        On Error Resume Next
        AxSigCard1.SetComPort(ComboBox1.Text)
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        On Error GoTo ErrorHandler

        Dim s As String
        s = TextBox1.Text
        ' A swipe is complete only when the text ends with "?" then CR (Asc 13). Mid is 1-based,
        ' so Len-1 is the second-to-last character. Empty text throws and goes to ErrorHandler.
        If (Asc(s.Substring(Len(s) - 1, 1)) = 13 _
            AndAlso Mid(s, Len(s) - 1, 1) = "?") Then
            Timer1.Enabled = False
            ' When the 11-character prefix matches, Substring(12, ...) keeps the text from the
            ' 13th character on. That drops the prefix plus the one character after it.
            If (Mid(s, 1, 11) = "21088811D02") Then
                TextBox1.Text = s.Substring(12, Len(s) - 12)
            End If
            TextBox2.Text = TextBox1.Text
            TextBox1.Text = ""
            Timer1.Enabled = True
        End If
        Exit Sub

ErrorHandler:
        ' An incomplete or empty buffer is discarded and polling resumes.
        TextBox1.Text = ""
        Timer1.Enabled = True
    End Sub

    Private Sub AxSigCard1_CardReceived(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxSigCard1.CardReceived
        ' Data accumulates across events until the timer sees the end marker.
        TextBox1.Text = TextBox1.Text & AxSigCard1.GetCardData
    End Sub

End Class
