<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.KryptonTextBox1 = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.KryptonButton7 = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.KryptonButton8 = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.KryptonButton11 = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.KryptonTextBox2 = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.KryptonButton12 = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.KryptonButton9 = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.KryptonButton10 = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.KryptonCheckBox1 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.KryptonCheckBox2 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.KryptonCheckBox3 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.KryptonGroup2 = New ComponentFactory.Krypton.Toolkit.KryptonGroup()
        Me.KryptonGroup3 = New ComponentFactory.Krypton.Toolkit.KryptonGroup()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.KryptonRadioButton1 = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.KryptonRadioButton2 = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.KryptonRadioButton3 = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.KryptonRadioButton6 = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.KryptonRadioButton5 = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.KryptonRadioButton4 = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.KryptonRadioButton9 = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.KryptonRadioButton8 = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.KryptonRadioButton7 = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.KryptonRadioButton10 = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.KryptonNumericUpDown2 = New ComponentFactory.Krypton.Toolkit.KryptonNumericUpDown()
        Me.KryptonCheckBox5 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.KryptonCheckBox15 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.KryptonCheckBox8 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.KryptonCheckBox14 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.KryptonCheckBox6 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.KryptonTextBox3 = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.KryptonTextBox4 = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.KryptonCheckBox4 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.KryptonTextBox5 = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.KryptonTextBox6 = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.KryptonTextBox8 = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.KryptonTextBox9 = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.KryptonTextBox10 = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.KryptonGroup6 = New ComponentFactory.Krypton.Toolkit.KryptonGroup()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.KryptonLabel6 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonComboBox1 = New ComponentFactory.Krypton.Toolkit.KryptonComboBox()
        Me.KryptonButton14 = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.KryptonButton13 = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.KryptonLabel11 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonComboBox2 = New ComponentFactory.Krypton.Toolkit.KryptonComboBox()
        Me.KryptonLabel9 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonNumericUpDown1 = New ComponentFactory.Krypton.Toolkit.KryptonNumericUpDown()
        Me.KryptonLabel10 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonButton2 = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.KryptonButton5 = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.KryptonButton4 = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.KryptonButton3 = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.KryptonButton6 = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.KryptonButton1 = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.KryptonGroup2.SuspendLayout()
        Me.KryptonGroup3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.KryptonGroup6.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 20)
        Me.Label1.Text = "Dataset file:"
        '
        'KryptonTextBox1
        '
        Me.KryptonTextBox1.AllowDrop = True
        Me.KryptonTextBox1.Location = New System.Drawing.Point(100, 10)
        Me.KryptonTextBox1.Name = "KryptonTextBox1"
        Me.KryptonTextBox1.Size = New System.Drawing.Size(410, 23)
        Me.KryptonTextBox1.TabIndex = 1
        '
        'KryptonButton7
        '
        Me.KryptonButton7.Location = New System.Drawing.Point(515, 9)
        Me.KryptonButton7.Name = "KryptonButton7"
        Me.KryptonButton7.Size = New System.Drawing.Size(50, 25)
        Me.KryptonButton7.Values.Text = "Browse"
        Me.KryptonButton7.TabIndex = 2
        '
        'KryptonButton8
        '
        Me.KryptonButton8.Location = New System.Drawing.Point(567, 9)
        Me.KryptonButton8.Name = "KryptonButton8"
        Me.KryptonButton8.Size = New System.Drawing.Size(50, 25)
        Me.KryptonButton8.Values.Text = "Edit"
        Me.KryptonButton8.TabIndex = 3
        '
        'KryptonButton11
        '
        Me.KryptonButton11.Location = New System.Drawing.Point(619, 9)
        Me.KryptonButton11.Name = "KryptonButton11"
        Me.KryptonButton11.Size = New System.Drawing.Size(50, 25)
        Me.KryptonButton11.Values.Text = "Open"
        Me.KryptonButton11.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(10, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 20)
        Me.Label2.Text = "Parameters file:"
        '
        'KryptonTextBox2
        '
        Me.KryptonTextBox2.AllowDrop = True
        Me.KryptonTextBox2.Location = New System.Drawing.Point(100, 38)
        Me.KryptonTextBox2.Name = "KryptonTextBox2"
        Me.KryptonTextBox2.Size = New System.Drawing.Size(410, 23)
        Me.KryptonTextBox2.TabIndex = 6
        '
        'KryptonButton12
        '
        Me.KryptonButton12.Location = New System.Drawing.Point(515, 37)
        Me.KryptonButton12.Name = "KryptonButton12"
        Me.KryptonButton12.Size = New System.Drawing.Size(50, 25)
        Me.KryptonButton12.Values.Text = "Browse"
        Me.KryptonButton12.TabIndex = 7
        '
        'KryptonButton9
        '
        Me.KryptonButton9.Location = New System.Drawing.Point(567, 37)
        Me.KryptonButton9.Name = "KryptonButton9"
        Me.KryptonButton9.Size = New System.Drawing.Size(50, 25)
        Me.KryptonButton9.Values.Text = "Edit"
        Me.KryptonButton9.TabIndex = 8
        '
        'KryptonButton10
        '
        Me.KryptonButton10.Location = New System.Drawing.Point(619, 37)
        Me.KryptonButton10.Name = "KryptonButton10"
        Me.KryptonButton10.Size = New System.Drawing.Size(50, 25)
        Me.KryptonButton10.Values.Text = "Open"
        Me.KryptonButton10.TabIndex = 9
        '
        'KryptonCheckBox1
        '
        Me.KryptonCheckBox1.Location = New System.Drawing.Point(10, 66)
        Me.KryptonCheckBox1.Name = "KryptonCheckBox1"
        Me.KryptonCheckBox1.Size = New System.Drawing.Size(120, 22)
        Me.KryptonCheckBox1.Text = "Read setup"
        Me.KryptonCheckBox1.TabIndex = 10
        '
        'KryptonCheckBox2
        '
        Me.KryptonCheckBox2.Location = New System.Drawing.Point(140, 66)
        Me.KryptonCheckBox2.Name = "KryptonCheckBox2"
        Me.KryptonCheckBox2.Size = New System.Drawing.Size(150, 22)
        Me.KryptonCheckBox2.Text = "Create parameters"
        Me.KryptonCheckBox2.TabIndex = 11
        '
        'KryptonCheckBox3
        '
        Me.KryptonCheckBox3.Location = New System.Drawing.Point(300, 66)
        Me.KryptonCheckBox3.Name = "KryptonCheckBox3"
        Me.KryptonCheckBox3.Size = New System.Drawing.Size(130, 22)
        Me.KryptonCheckBox3.Text = "Use R window"
        Me.KryptonCheckBox3.TabIndex = 12
        '
        'KryptonGroup2
        '
        Me.KryptonGroup2.Controls.Add(Me.KryptonGroup3)
        Me.KryptonGroup2.Controls.Add(Me.GroupBox3)
        Me.KryptonGroup2.Controls.Add(Me.KryptonCheckBox5)
        Me.KryptonGroup2.Controls.Add(Me.KryptonCheckBox15)
        Me.KryptonGroup2.Controls.Add(Me.KryptonCheckBox8)
        Me.KryptonGroup2.Controls.Add(Me.KryptonCheckBox14)
        Me.KryptonGroup2.Controls.Add(Me.KryptonCheckBox6)
        Me.KryptonGroup2.Controls.Add(Me.Label4)
        Me.KryptonGroup2.Controls.Add(Me.KryptonTextBox3)
        Me.KryptonGroup2.Controls.Add(Me.Label5)
        Me.KryptonGroup2.Controls.Add(Me.KryptonTextBox4)
        Me.KryptonGroup2.Controls.Add(Me.KryptonCheckBox4)
        Me.KryptonGroup2.Controls.Add(Me.KryptonTextBox5)
        Me.KryptonGroup2.Controls.Add(Me.Label6)
        Me.KryptonGroup2.Controls.Add(Me.KryptonTextBox6)
        Me.KryptonGroup2.Controls.Add(Me.Label7)
        Me.KryptonGroup2.Controls.Add(Me.KryptonTextBox8)
        Me.KryptonGroup2.Controls.Add(Me.Label8)
        Me.KryptonGroup2.Controls.Add(Me.KryptonTextBox9)
        Me.KryptonGroup2.Controls.Add(Me.Label9)
        Me.KryptonGroup2.Controls.Add(Me.KryptonTextBox10)
        Me.KryptonGroup2.Location = New System.Drawing.Point(10, 92)
        Me.KryptonGroup2.Name = "KryptonGroup2"
        Me.KryptonGroup2.Size = New System.Drawing.Size(660, 172)
        '
        'KryptonGroup3
        '
        Me.KryptonGroup3.Controls.Add(Me.GroupBox1)
        Me.KryptonGroup3.Controls.Add(Me.GroupBox2)
        Me.KryptonGroup3.Location = New System.Drawing.Point(4, 4)
        Me.KryptonGroup3.Name = "KryptonGroup3"
        Me.KryptonGroup3.Size = New System.Drawing.Size(250, 104)
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.KryptonRadioButton1)
        Me.GroupBox1.Controls.Add(Me.KryptonRadioButton2)
        Me.GroupBox1.Controls.Add(Me.KryptonRadioButton3)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(118, 96)
        Me.GroupBox1.Text = "nls algorithm"
        '
        'KryptonRadioButton1
        '
        Me.KryptonRadioButton1.Checked = True
        Me.KryptonRadioButton1.Location = New System.Drawing.Point(8, 18)
        Me.KryptonRadioButton1.Name = "KryptonRadioButton1"
        Me.KryptonRadioButton1.Size = New System.Drawing.Size(105, 22)
        Me.KryptonRadioButton1.Text = "Gauss-Newton"
        Me.KryptonRadioButton1.TabIndex = 16
        '
        'KryptonRadioButton2
        '
        Me.KryptonRadioButton2.Location = New System.Drawing.Point(8, 42)
        Me.KryptonRadioButton2.Name = "KryptonRadioButton2"
        Me.KryptonRadioButton2.Size = New System.Drawing.Size(105, 22)
        Me.KryptonRadioButton2.Text = "port"
        Me.KryptonRadioButton2.TabIndex = 17
        '
        'KryptonRadioButton3
        '
        Me.KryptonRadioButton3.Location = New System.Drawing.Point(8, 66)
        Me.KryptonRadioButton3.Name = "KryptonRadioButton3"
        Me.KryptonRadioButton3.Size = New System.Drawing.Size(105, 22)
        Me.KryptonRadioButton3.Text = "plinear"
        Me.KryptonRadioButton3.TabIndex = 18
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.KryptonRadioButton6)
        Me.GroupBox2.Controls.Add(Me.KryptonRadioButton5)
        Me.GroupBox2.Controls.Add(Me.KryptonRadioButton4)
        Me.GroupBox2.Location = New System.Drawing.Point(126, 2)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(118, 96)
        Me.GroupBox2.Text = "Output format"
        '
        'KryptonRadioButton6
        '
        Me.KryptonRadioButton6.Checked = True
        Me.KryptonRadioButton6.Location = New System.Drawing.Point(8, 18)
        Me.KryptonRadioButton6.Name = "KryptonRadioButton6"
        Me.KryptonRadioButton6.Size = New System.Drawing.Size(105, 22)
        Me.KryptonRadioButton6.Text = "CSV"
        Me.KryptonRadioButton6.TabIndex = 20
        '
        'KryptonRadioButton5
        '
        Me.KryptonRadioButton5.Location = New System.Drawing.Point(8, 42)
        Me.KryptonRadioButton5.Name = "KryptonRadioButton5"
        Me.KryptonRadioButton5.Size = New System.Drawing.Size(105, 22)
        Me.KryptonRadioButton5.Text = "CSV2"
        Me.KryptonRadioButton5.TabIndex = 21
        '
        'KryptonRadioButton4
        '
        Me.KryptonRadioButton4.Location = New System.Drawing.Point(8, 66)
        Me.KryptonRadioButton4.Name = "KryptonRadioButton4"
        Me.KryptonRadioButton4.Size = New System.Drawing.Size(105, 22)
        Me.KryptonRadioButton4.Text = "table"
        Me.KryptonRadioButton4.TabIndex = 22
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.KryptonRadioButton9)
        Me.GroupBox3.Controls.Add(Me.KryptonRadioButton8)
        Me.GroupBox3.Controls.Add(Me.KryptonRadioButton7)
        Me.GroupBox3.Controls.Add(Me.KryptonRadioButton10)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.KryptonNumericUpDown2)
        Me.GroupBox3.Location = New System.Drawing.Point(260, 4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(124, 134)
        Me.GroupBox3.Text = "Graph"
        '
        'KryptonRadioButton9
        '
        Me.KryptonRadioButton9.Checked = True
        Me.KryptonRadioButton9.Location = New System.Drawing.Point(8, 18)
        Me.KryptonRadioButton9.Name = "KryptonRadioButton9"
        Me.KryptonRadioButton9.Size = New System.Drawing.Size(105, 20)
        Me.KryptonRadioButton9.Text = "PNG"
        Me.KryptonRadioButton9.TabIndex = 24
        '
        'KryptonRadioButton8
        '
        Me.KryptonRadioButton8.Location = New System.Drawing.Point(8, 38)
        Me.KryptonRadioButton8.Name = "KryptonRadioButton8"
        Me.KryptonRadioButton8.Size = New System.Drawing.Size(105, 20)
        Me.KryptonRadioButton8.Text = "JPEG"
        Me.KryptonRadioButton8.TabIndex = 25
        '
        'KryptonRadioButton7
        '
        Me.KryptonRadioButton7.Location = New System.Drawing.Point(8, 58)
        Me.KryptonRadioButton7.Name = "KryptonRadioButton7"
        Me.KryptonRadioButton7.Size = New System.Drawing.Size(105, 20)
        Me.KryptonRadioButton7.Text = "BMP"
        Me.KryptonRadioButton7.TabIndex = 26
        '
        'KryptonRadioButton10
        '
        Me.KryptonRadioButton10.Location = New System.Drawing.Point(8, 78)
        Me.KryptonRadioButton10.Name = "KryptonRadioButton10"
        Me.KryptonRadioButton10.Size = New System.Drawing.Size(105, 20)
        Me.KryptonRadioButton10.Text = "TIFF"
        Me.KryptonRadioButton10.TabIndex = 27
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 106)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 20)
        Me.Label3.Text = "Size:"
        '
        'KryptonNumericUpDown2
        '
        Me.KryptonNumericUpDown2.Location = New System.Drawing.Point(50, 104)
        Me.KryptonNumericUpDown2.Maximum = New Decimal(New Integer() {4000, 0, 0, 0})
        Me.KryptonNumericUpDown2.Minimum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.KryptonNumericUpDown2.Name = "KryptonNumericUpDown2"
        Me.KryptonNumericUpDown2.Size = New System.Drawing.Size(66, 23)
        Me.KryptonNumericUpDown2.Value = New Decimal(New Integer() {600, 0, 0, 0})
        Me.KryptonNumericUpDown2.TabIndex = 29
        '
        'KryptonCheckBox5
        '
        Me.KryptonCheckBox5.Location = New System.Drawing.Point(392, 4)
        Me.KryptonCheckBox5.Name = "KryptonCheckBox5"
        Me.KryptonCheckBox5.Size = New System.Drawing.Size(120, 22)
        Me.KryptonCheckBox5.Text = "Plots"
        Me.KryptonCheckBox5.TabIndex = 30
        '
        'KryptonCheckBox15
        '
        Me.KryptonCheckBox15.Location = New System.Drawing.Point(392, 28)
        Me.KryptonCheckBox15.Name = "KryptonCheckBox15"
        Me.KryptonCheckBox15.Size = New System.Drawing.Size(120, 22)
        Me.KryptonCheckBox15.Text = "Residuals"
        Me.KryptonCheckBox15.TabIndex = 31
        '
        'KryptonCheckBox8
        '
        Me.KryptonCheckBox8.Location = New System.Drawing.Point(392, 52)
        Me.KryptonCheckBox8.Name = "KryptonCheckBox8"
        Me.KryptonCheckBox8.Size = New System.Drawing.Size(120, 22)
        Me.KryptonCheckBox8.Text = "Scale SSE"
        Me.KryptonCheckBox8.TabIndex = 32
        '
        'KryptonCheckBox14
        '
        Me.KryptonCheckBox14.Location = New System.Drawing.Point(392, 76)
        Me.KryptonCheckBox14.Name = "KryptonCheckBox14"
        Me.KryptonCheckBox14.Size = New System.Drawing.Size(120, 22)
        Me.KryptonCheckBox14.Text = "Save results"
        Me.KryptonCheckBox14.TabIndex = 33
        '
        'KryptonCheckBox6
        '
        Me.KryptonCheckBox6.Location = New System.Drawing.Point(392, 100)
        Me.KryptonCheckBox6.Name = "KryptonCheckBox6"
        Me.KryptonCheckBox6.Size = New System.Drawing.Size(120, 22)
        Me.KryptonCheckBox6.Text = "Auto axes"
        Me.KryptonCheckBox6.TabIndex = 34
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(520, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 20)
        Me.Label4.Text = "Initial profile:"
        '
        'KryptonTextBox3
        '
        Me.KryptonTextBox3.Location = New System.Drawing.Point(602, 4)
        Me.KryptonTextBox3.Name = "KryptonTextBox3"
        Me.KryptonTextBox3.Size = New System.Drawing.Size(50, 23)
        Me.KryptonTextBox3.TabIndex = 36
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(520, 35)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 20)
        Me.Label5.Text = "Final profile:"
        '
        'KryptonTextBox4
        '
        Me.KryptonTextBox4.Location = New System.Drawing.Point(602, 32)
        Me.KryptonTextBox4.Name = "KryptonTextBox4"
        Me.KryptonTextBox4.Size = New System.Drawing.Size(50, 23)
        Me.KryptonTextBox4.TabIndex = 38
        '
        'KryptonCheckBox4
        '
        Me.KryptonCheckBox4.Location = New System.Drawing.Point(520, 58)
        Me.KryptonCheckBox4.Name = "KryptonCheckBox4"
        Me.KryptonCheckBox4.Size = New System.Drawing.Size(132, 22)
        Me.KryptonCheckBox4.Text = "Exclude profiles"
        Me.KryptonCheckBox4.TabIndex = 39
        '
        'KryptonTextBox5
        '
        Me.KryptonTextBox5.Enabled = False
        Me.KryptonTextBox5.Location = New System.Drawing.Point(520, 82)
        Me.KryptonTextBox5.Name = "KryptonTextBox5"
        Me.KryptonTextBox5.Size = New System.Drawing.Size(132, 23)
        Me.KryptonTextBox5.TabIndex = 40
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(520, 113)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 20)
        Me.Label6.Text = "GnG1 n:"
        '
        'KryptonTextBox6
        '
        Me.KryptonTextBox6.Location = New System.Drawing.Point(602, 110)
        Me.KryptonTextBox6.Name = "KryptonTextBox6"
        Me.KryptonTextBox6.Size = New System.Drawing.Size(50, 23)
        Me.KryptonTextBox6.TabIndex = 42
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 117)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(36, 20)
        Me.Label7.Text = "sn1:"
        '
        'KryptonTextBox8
        '
        Me.KryptonTextBox8.Location = New System.Drawing.Point(44, 114)
        Me.KryptonTextBox8.Name = "KryptonTextBox8"
        Me.KryptonTextBox8.Size = New System.Drawing.Size(60, 23)
        Me.KryptonTextBox8.TabIndex = 44
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 145)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(36, 20)
        Me.Label8.Text = "sn2:"
        '
        'KryptonTextBox9
        '
        Me.KryptonTextBox9.Location = New System.Drawing.Point(44, 142)
        Me.KryptonTextBox9.Name = "KryptonTextBox9"
        Me.KryptonTextBox9.Size = New System.Drawing.Size(60, 23)
        Me.KryptonTextBox9.TabIndex = 46
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(120, 145)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(36, 20)
        Me.Label9.Text = "sn3:"
        '
        'KryptonTextBox10
        '
        Me.KryptonTextBox10.Location = New System.Drawing.Point(156, 142)
        Me.KryptonTextBox10.Name = "KryptonTextBox10"
        Me.KryptonTextBox10.Size = New System.Drawing.Size(60, 23)
        Me.KryptonTextBox10.TabIndex = 48
        '
        'KryptonGroup6
        '
        Me.KryptonGroup6.Controls.Add(Me.TextBox7)
        Me.KryptonGroup6.Location = New System.Drawing.Point(10, 92)
        Me.KryptonGroup6.Name = "KryptonGroup6"
        Me.KryptonGroup6.Size = New System.Drawing.Size(660, 172)
        Me.KryptonGroup6.Visible = False
        '
        'TextBox7
        '
        Me.TextBox7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox7.Multiline = True
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.ReadOnly = True
        Me.TextBox7.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox7.TabIndex = 50
        '
        'KryptonLabel6
        '
        Me.KryptonLabel6.Location = New System.Drawing.Point(10, 275)
        Me.KryptonLabel6.Name = "KryptonLabel6"
        Me.KryptonLabel6.Size = New System.Drawing.Size(90, 20)
        Me.KryptonLabel6.Values.Text = "R engine:"
        '
        'KryptonComboBox1
        '
        Me.KryptonComboBox1.Location = New System.Drawing.Point(100, 272)
        Me.KryptonComboBox1.Name = "KryptonComboBox1"
        Me.KryptonComboBox1.Size = New System.Drawing.Size(410, 23)
        Me.KryptonComboBox1.TabIndex = 52
        '
        'KryptonButton14
        '
        Me.KryptonButton14.Location = New System.Drawing.Point(515, 271)
        Me.KryptonButton14.Name = "KryptonButton14"
        Me.KryptonButton14.Size = New System.Drawing.Size(70, 25)
        Me.KryptonButton14.Values.Text = "Search"
        Me.KryptonButton14.TabIndex = 53
        '
        'KryptonButton13
        '
        Me.KryptonButton13.Location = New System.Drawing.Point(590, 271)
        Me.KryptonButton13.Name = "KryptonButton13"
        Me.KryptonButton13.Size = New System.Drawing.Size(79, 25)
        Me.KryptonButton13.Values.Text = "R GUI"
        Me.KryptonButton13.TabIndex = 54
        '
        'KryptonLabel11
        '
        Me.KryptonLabel11.Location = New System.Drawing.Point(10, 303)
        Me.KryptonLabel11.Name = "KryptonLabel11"
        Me.KryptonLabel11.Size = New System.Drawing.Size(90, 20)
        Me.KryptonLabel11.Values.Text = "R script:"
        '
        'KryptonComboBox2
        '
        Me.KryptonComboBox2.AllowDrop = True
        Me.KryptonComboBox2.Location = New System.Drawing.Point(100, 300)
        Me.KryptonComboBox2.Name = "KryptonComboBox2"
        Me.KryptonComboBox2.Size = New System.Drawing.Size(569, 23)
        Me.KryptonComboBox2.TabIndex = 56
        '
        'KryptonLabel9
        '
        Me.KryptonLabel9.Location = New System.Drawing.Point(10, 331)
        Me.KryptonLabel9.Name = "KryptonLabel9"
        Me.KryptonLabel9.Size = New System.Drawing.Size(110, 20)
        Me.KryptonLabel9.Values.Text = "Log update (s):"
        '
        'KryptonNumericUpDown1
        '
        Me.KryptonNumericUpDown1.Location = New System.Drawing.Point(120, 328)
        Me.KryptonNumericUpDown1.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.KryptonNumericUpDown1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.KryptonNumericUpDown1.Name = "KryptonNumericUpDown1"
        Me.KryptonNumericUpDown1.Size = New System.Drawing.Size(60, 23)
        Me.KryptonNumericUpDown1.Value = New Decimal(New Integer() {2, 0, 0, 0})
        Me.KryptonNumericUpDown1.TabIndex = 58
        '
        'KryptonLabel10
        '
        Me.KryptonLabel10.Location = New System.Drawing.Point(200, 331)
        Me.KryptonLabel10.Name = "KryptonLabel10"
        Me.KryptonLabel10.Size = New System.Drawing.Size(300, 20)
        Me.KryptonLabel10.Values.Text = "Ready"
        Me.KryptonLabel10.Visible = False
        '
        'KryptonButton2
        '
        Me.KryptonButton2.Location = New System.Drawing.Point(10, 360)
        Me.KryptonButton2.Name = "KryptonButton2"
        Me.KryptonButton2.Size = New System.Drawing.Size(100, 30)
        Me.KryptonButton2.Values.Text = "Open"
        Me.KryptonButton2.TabIndex = 60
        '
        'KryptonButton5
        '
        Me.KryptonButton5.Location = New System.Drawing.Point(120, 360)
        Me.KryptonButton5.Name = "KryptonButton5"
        Me.KryptonButton5.Size = New System.Drawing.Size(100, 30)
        Me.KryptonButton5.Values.Text = "Save"
        Me.KryptonButton5.TabIndex = 61
        '
        'KryptonButton4
        '
        Me.KryptonButton4.Location = New System.Drawing.Point(230, 360)
        Me.KryptonButton4.Name = "KryptonButton4"
        Me.KryptonButton4.Size = New System.Drawing.Size(100, 30)
        Me.KryptonButton4.Values.Text = "Run"
        Me.KryptonButton4.TabIndex = 62
        '
        'KryptonButton3
        '
        Me.KryptonButton3.Enabled = False
        Me.KryptonButton3.Location = New System.Drawing.Point(340, 360)
        Me.KryptonButton3.Name = "KryptonButton3"
        Me.KryptonButton3.Size = New System.Drawing.Size(100, 30)
        Me.KryptonButton3.Values.Text = "Stop"
        Me.KryptonButton3.TabIndex = 63
        '
        'KryptonButton6
        '
        Me.KryptonButton6.Location = New System.Drawing.Point(450, 360)
        Me.KryptonButton6.Name = "KryptonButton6"
        Me.KryptonButton6.Size = New System.Drawing.Size(100, 30)
        Me.KryptonButton6.Values.Text = "About"
        Me.KryptonButton6.TabIndex = 64
        '
        'KryptonButton1
        '
        Me.KryptonButton1.Location = New System.Drawing.Point(560, 360)
        Me.KryptonButton1.Name = "KryptonButton1"
        Me.KryptonButton1.Size = New System.Drawing.Size(100, 30)
        Me.KryptonButton1.Values.Text = "Exit"
        Me.KryptonButton1.TabIndex = 65
        '
        'MainForm
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(680, 400)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.KryptonTextBox1)
        Me.Controls.Add(Me.KryptonButton7)
        Me.Controls.Add(Me.KryptonButton8)
        Me.Controls.Add(Me.KryptonButton11)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.KryptonTextBox2)
        Me.Controls.Add(Me.KryptonButton12)
        Me.Controls.Add(Me.KryptonButton9)
        Me.Controls.Add(Me.KryptonButton10)
        Me.Controls.Add(Me.KryptonCheckBox1)
        Me.Controls.Add(Me.KryptonCheckBox2)
        Me.Controls.Add(Me.KryptonCheckBox3)
        Me.Controls.Add(Me.KryptonGroup2)
        Me.Controls.Add(Me.KryptonGroup6)
        Me.Controls.Add(Me.KryptonLabel6)
        Me.Controls.Add(Me.KryptonComboBox1)
        Me.Controls.Add(Me.KryptonButton14)
        Me.Controls.Add(Me.KryptonButton13)
        Me.Controls.Add(Me.KryptonLabel11)
        Me.Controls.Add(Me.KryptonComboBox2)
        Me.Controls.Add(Me.KryptonLabel9)
        Me.Controls.Add(Me.KryptonNumericUpDown1)
        Me.Controls.Add(Me.KryptonLabel10)
        Me.Controls.Add(Me.KryptonButton2)
        Me.Controls.Add(Me.KryptonButton5)
        Me.Controls.Add(Me.KryptonButton4)
        Me.Controls.Add(Me.KryptonButton3)
        Me.Controls.Add(Me.KryptonButton6)
        Me.Controls.Add(Me.KryptonButton1)
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "GnG1"
        Me.KryptonGroup6.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.KryptonGroup3.ResumeLayout(False)
        Me.KryptonGroup2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents KryptonButton7 As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents KryptonButton8 As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents KryptonButton9 As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents KryptonButton10 As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents KryptonButton6 As ComponentFactory.Krypton.Toolkit.KryptonButton
End Class
