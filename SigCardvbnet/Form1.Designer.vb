Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Openbtn As System.Windows.Forms.Button
    Friend WithEvents Closebtn As System.Windows.Forms.Button
    Friend WithEvents Exitbtn As System.Windows.Forms.Button
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents AxSigCard1 As AxSigCard1.AxSigCard
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Openbtn = New System.Windows.Forms.Button
        Me.Closebtn = New System.Windows.Forms.Button
        Me.Exitbtn = New System.Windows.Forms.Button
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel
        Me.AxSigCard1 = New AxSigCard1.AxSigCard
        CType(Me.AxSigCard1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(16, 16)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Size = New System.Drawing.Size(264, 40)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.Text = ""
        Me.TextBox1.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'Openbtn
        '
        Me.Openbtn.Location = New System.Drawing.Point(88, 72)
        Me.Openbtn.Name = "Openbtn"
        Me.Openbtn.Size = New System.Drawing.Size(112, 32)
        Me.Openbtn.TabIndex = 1
        Me.Openbtn.Text = "Open MSR"
        '
        'Closebtn
        '
        Me.Closebtn.Location = New System.Drawing.Point(88, 112)
        Me.Closebtn.Name = "Closebtn"
        Me.Closebtn.Size = New System.Drawing.Size(112, 32)
        Me.Closebtn.TabIndex = 2
        Me.Closebtn.Text = "Close MSR"
        '
        'Exitbtn
        '
        Me.Exitbtn.Location = New System.Drawing.Point(88, 152)
        Me.Exitbtn.Name = "Exitbtn"
        Me.Exitbtn.Size = New System.Drawing.Size(112, 32)
        Me.Exitbtn.TabIndex = 3
        Me.Exitbtn.Text = "Exit"
        '
        'ComboBox1
        '
        Me.ComboBox1.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9"})
        Me.ComboBox1.Location = New System.Drawing.Point(208, 96)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(40, 21)
        Me.ComboBox1.TabIndex = 5
        Me.ComboBox1.Text = "1"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(24, 208)
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox2.Size = New System.Drawing.Size(256, 56)
        Me.TextBox2.TabIndex = 7
        Me.TextBox2.Text = ""
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Location = New System.Drawing.Point(24, 192)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(88, 16)
        Me.LinkLabel1.TabIndex = 8
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Final Card Data:"
        '
        'LinkLabel2
        '
        Me.LinkLabel2.Location = New System.Drawing.Point(208, 80)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(56, 16)
        Me.LinkLabel2.TabIndex = 9
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "Com Port"
        '
        'AxSigCard1
        '
        Me.AxSigCard1.Enabled = True
        Me.AxSigCard1.Location = New System.Drawing.Point(216, 136)
        Me.AxSigCard1.Name = "AxSigCard1"
        Me.AxSigCard1.OcxState = CType(resources.GetObject("AxSigCard1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxSigCard1.Size = New System.Drawing.Size(24, 24)
        Me.AxSigCard1.TabIndex = 10
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(292, 273)
        Me.Controls.Add(Me.AxSigCard1)
        Me.Controls.Add(Me.LinkLabel2)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Exitbtn)
        Me.Controls.Add(Me.Closebtn)
        Me.Controls.Add(Me.Openbtn)
        Me.Controls.Add(Me.TextBox1)
        Me.Name = "Form1"
        Me.Text = "SigCard1 vbNET Demo"
        CType(Me.AxSigCard1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
