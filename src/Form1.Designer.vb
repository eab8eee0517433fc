<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ButtonDownLoad = New System.Windows.Forms.Button()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.ContextMenuStripView2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.ContextMenuStripView1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TextBoxBestLap = New System.Windows.Forms.TextBox()
        Me.ContextMenuStripBestLap = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TextBoxBestSect1 = New System.Windows.Forms.TextBox()
        Me.TextBoxBestSect2 = New System.Windows.Forms.TextBox()
        Me.TextBoxBestSect3 = New System.Windows.Forms.TextBox()
        Me.TextBoxBestSect4 = New System.Windows.Forms.TextBox()
        Me.TextBoxBestSect5 = New System.Windows.Forms.TextBox()
        Me.TextBoxBestLapE = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBoxHeader = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TextBoxRunNo = New System.Windows.Forms.TextBox()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TextBoxMemo = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TextBoxCarName = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TextBoxTrackName = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.GroupBoxBestLap = New System.Windows.Forms.GroupBox()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStripView2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStripView1.SuspendLayout()
        Me.ContextMenuStripBestLap.SuspendLayout()
        Me.GroupBoxHeader.SuspendLayout()
        Me.GroupBoxBestLap.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonDownLoad
        '
        Me.ButtonDownLoad.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonDownLoad.Location = New System.Drawing.Point(13, 10)
        Me.ButtonDownLoad.Name = "ButtonDownLoad"
        Me.ButtonDownLoad.Size = New System.Drawing.Size(305, 49)
        Me.ButtonDownLoad.TabIndex = 0
        Me.ButtonDownLoad.Text = "DownLoad"
        Me.ButtonDownLoad.UseVisualStyleBackColor = True
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.AllowUserToResizeColumns = False
        Me.DataGridView2.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.DataGridView2.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.ContextMenuStrip = Me.ContextMenuStripView2
        Me.DataGridView2.Location = New System.Drawing.Point(335, 68)
        Me.DataGridView2.MultiSelect = False
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.ReadOnly = True
        Me.DataGridView2.RowHeadersVisible = False
        Me.DataGridView2.RowHeadersWidth = 20
        Me.DataGridView2.RowTemplate.Height = 21
        Me.DataGridView2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView2.Size = New System.Drawing.Size(437, 482)
        Me.DataGridView2.TabIndex = 10
        '
        'ContextMenuStripView2
        '
        Me.ContextMenuStripView2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyToolStripMenuItem})
        Me.ContextMenuStripView2.Name = "ContextMenuStrip2"
        Me.ContextMenuStripView2.Size = New System.Drawing.Size(106, 26)
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(105, 22)
        Me.CopyToolStripMenuItem.Text = "Copy"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeColumns = False
        Me.DataGridView1.AllowUserToResizeRows = False
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.DataGridView1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.ContextMenuStrip = Me.ContextMenuStripView1
        Me.DataGridView1.Location = New System.Drawing.Point(13, 68)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowHeadersWidth = 20
        Me.DataGridView1.RowTemplate.Height = 21
        Me.DataGridView1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(305, 186)
        Me.DataGridView1.TabIndex = 9
        '
        'ContextMenuStripView1
        '
        Me.ContextMenuStripView1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1})
        Me.ContextMenuStripView1.Name = "ContextMenuStrip2"
        Me.ContextMenuStripView1.Size = New System.Drawing.Size(127, 26)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(126, 22)
        Me.ToolStripMenuItem1.Text = "Delete..."
        '
        'TextBoxBestLap
        '
        Me.TextBoxBestLap.ContextMenuStrip = Me.ContextMenuStripBestLap
        Me.TextBoxBestLap.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBoxBestLap.Location = New System.Drawing.Point(15, 30)
        Me.TextBoxBestLap.Name = "TextBoxBestLap"
        Me.TextBoxBestLap.ReadOnly = True
        Me.TextBoxBestLap.Size = New System.Drawing.Size(42, 20)
        Me.TextBoxBestLap.TabIndex = 11
        Me.TextBoxBestLap.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ContextMenuStripBestLap
        '
        Me.ContextMenuStripBestLap.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2})
        Me.ContextMenuStripBestLap.Name = "ContextMenuStrip2"
        Me.ContextMenuStripBestLap.Size = New System.Drawing.Size(111, 26)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(110, 22)
        Me.ToolStripMenuItem2.Text = "Edit..."
        '
        'TextBoxBestSect1
        '
        Me.TextBoxBestSect1.ContextMenuStrip = Me.ContextMenuStripBestLap
        Me.TextBoxBestSect1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBoxBestSect1.Location = New System.Drawing.Point(86, 30)
        Me.TextBoxBestSect1.Name = "TextBoxBestSect1"
        Me.TextBoxBestSect1.ReadOnly = True
        Me.TextBoxBestSect1.Size = New System.Drawing.Size(42, 20)
        Me.TextBoxBestSect1.TabIndex = 12
        Me.TextBoxBestSect1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBoxBestSect2
        '
        Me.TextBoxBestSect2.ContextMenuStrip = Me.ContextMenuStripBestLap
        Me.TextBoxBestSect2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBoxBestSect2.Location = New System.Drawing.Point(140, 30)
        Me.TextBoxBestSect2.Name = "TextBoxBestSect2"
        Me.TextBoxBestSect2.ReadOnly = True
        Me.TextBoxBestSect2.Size = New System.Drawing.Size(42, 20)
        Me.TextBoxBestSect2.TabIndex = 13
        Me.TextBoxBestSect2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBoxBestSect3
        '
        Me.TextBoxBestSect3.ContextMenuStrip = Me.ContextMenuStripBestLap
        Me.TextBoxBestSect3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBoxBestSect3.Location = New System.Drawing.Point(194, 30)
        Me.TextBoxBestSect3.Name = "TextBoxBestSect3"
        Me.TextBoxBestSect3.ReadOnly = True
        Me.TextBoxBestSect3.Size = New System.Drawing.Size(42, 20)
        Me.TextBoxBestSect3.TabIndex = 14
        Me.TextBoxBestSect3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBoxBestSect4
        '
        Me.TextBoxBestSect4.ContextMenuStrip = Me.ContextMenuStripBestLap
        Me.TextBoxBestSect4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBoxBestSect4.Location = New System.Drawing.Point(248, 30)
        Me.TextBoxBestSect4.Name = "TextBoxBestSect4"
        Me.TextBoxBestSect4.ReadOnly = True
        Me.TextBoxBestSect4.Size = New System.Drawing.Size(42, 20)
        Me.TextBoxBestSect4.TabIndex = 15
        Me.TextBoxBestSect4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBoxBestSect5
        '
        Me.TextBoxBestSect5.ContextMenuStrip = Me.ContextMenuStripBestLap
        Me.TextBoxBestSect5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBoxBestSect5.Location = New System.Drawing.Point(302, 30)
        Me.TextBoxBestSect5.Name = "TextBoxBestSect5"
        Me.TextBoxBestSect5.ReadOnly = True
        Me.TextBoxBestSect5.Size = New System.Drawing.Size(42, 20)
        Me.TextBoxBestSect5.TabIndex = 16
        Me.TextBoxBestSect5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBoxBestLapE
        '
        Me.TextBoxBestLapE.ContextMenuStrip = Me.ContextMenuStripBestLap
        Me.TextBoxBestLapE.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBoxBestLapE.Location = New System.Drawing.Point(371, 30)
        Me.TextBoxBestLapE.Name = "TextBoxBestLapE"
        Me.TextBoxBestLapE.ReadOnly = True
        Me.TextBoxBestLapE.Size = New System.Drawing.Size(42, 20)
        Me.TextBoxBestLapE.TabIndex = 17
        Me.TextBoxBestLapE.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 12)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Best Lap"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(88, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 12)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "Sect. 1"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(142, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 12)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = "Sect. 2"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(196, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 12)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "Sect. 3"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(250, 15)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 12)
        Me.Label5.TabIndex = 22
        Me.Label5.Text = "Sect. 4"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(304, 15)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 12)
        Me.Label6.TabIndex = 23
        Me.Label6.Text = "Sect. 5"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(369, 15)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(42, 12)
        Me.Label7.TabIndex = 24
        Me.Label7.Text = "F. Best"
        '
        'GroupBoxHeader
        '
        Me.GroupBoxHeader.Controls.Add(Me.Button1)
        Me.GroupBoxHeader.Controls.Add(Me.TextBoxRunNo)
        Me.GroupBoxHeader.Controls.Add(Me.DateTimePicker1)
        Me.GroupBoxHeader.Controls.Add(Me.Label12)
        Me.GroupBoxHeader.Controls.Add(Me.TextBoxMemo)
        Me.GroupBoxHeader.Controls.Add(Me.Label11)
        Me.GroupBoxHeader.Controls.Add(Me.TextBoxCarName)
        Me.GroupBoxHeader.Controls.Add(Me.Label10)
        Me.GroupBoxHeader.Controls.Add(Me.TextBoxTrackName)
        Me.GroupBoxHeader.Controls.Add(Me.Label9)
        Me.GroupBoxHeader.Controls.Add(Me.Label8)
        Me.GroupBoxHeader.Location = New System.Drawing.Point(13, 260)
        Me.GroupBoxHeader.Name = "GroupBoxHeader"
        Me.GroupBoxHeader.Size = New System.Drawing.Size(305, 290)
        Me.GroupBoxHeader.TabIndex = 25
        Me.GroupBoxHeader.TabStop = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(214, 28)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 28
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'TextBoxRunNo
        '
        Me.TextBoxRunNo.Location = New System.Drawing.Point(148, 30)
        Me.TextBoxRunNo.Name = "TextBoxRunNo"
        Me.TextBoxRunNo.Size = New System.Drawing.Size(42, 19)
        Me.TextBoxRunNo.TabIndex = 28
        Me.TextBoxRunNo.Visible = False
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.CustomFormat = " "
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker1.Location = New System.Drawing.Point(8, 30)
        Me.DateTimePicker1.MinDate = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(134, 19)
        Me.DateTimePicker1.TabIndex = 26
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(4, 126)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(35, 12)
        Me.Label12.TabIndex = 9
        Me.Label12.Text = "Memo"
        '
        'TextBoxMemo
        '
        Me.TextBoxMemo.Location = New System.Drawing.Point(4, 141)
        Me.TextBoxMemo.Multiline = True
        Me.TextBoxMemo.Name = "TextBoxMemo"
        Me.TextBoxMemo.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBoxMemo.Size = New System.Drawing.Size(295, 143)
        Me.TextBoxMemo.TabIndex = 8
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 89)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(56, 12)
        Me.Label11.TabIndex = 7
        Me.Label11.Text = "Car Name"
        '
        'TextBoxCarName
        '
        Me.TextBoxCarName.Location = New System.Drawing.Point(6, 104)
        Me.TextBoxCarName.Name = "TextBoxCarName"
        Me.TextBoxCarName.Size = New System.Drawing.Size(293, 19)
        Me.TextBoxCarName.TabIndex = 6
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 52)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(67, 12)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "Track Name"
        '
        'TextBoxTrackName
        '
        Me.TextBoxTrackName.Location = New System.Drawing.Point(6, 67)
        Me.TextBoxTrackName.Name = "TextBoxTrackName"
        Me.TextBoxTrackName.Size = New System.Drawing.Size(293, 19)
        Me.TextBoxTrackName.TabIndex = 4
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(72, 15)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(30, 12)
        Me.Label9.TabIndex = 3
        Me.Label9.Text = "Time"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 15)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(29, 12)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Date"
        '
        'GroupBoxBestLap
        '
        Me.GroupBoxBestLap.ContextMenuStrip = Me.ContextMenuStripBestLap
        Me.GroupBoxBestLap.Controls.Add(Me.TextBoxBestLap)
        Me.GroupBoxBestLap.Controls.Add(Me.TextBoxBestSect1)
        Me.GroupBoxBestLap.Controls.Add(Me.TextBoxBestSect2)
        Me.GroupBoxBestLap.Controls.Add(Me.TextBoxBestSect3)
        Me.GroupBoxBestLap.Controls.Add(Me.TextBoxBestSect4)
        Me.GroupBoxBestLap.Controls.Add(Me.Label7)
        Me.GroupBoxBestLap.Controls.Add(Me.TextBoxBestSect5)
        Me.GroupBoxBestLap.Controls.Add(Me.Label6)
        Me.GroupBoxBestLap.Controls.Add(Me.TextBoxBestLapE)
        Me.GroupBoxBestLap.Controls.Add(Me.Label5)
        Me.GroupBoxBestLap.Controls.Add(Me.Label1)
        Me.GroupBoxBestLap.Controls.Add(Me.Label4)
        Me.GroupBoxBestLap.Controls.Add(Me.Label2)
        Me.GroupBoxBestLap.Controls.Add(Me.Label3)
        Me.GroupBoxBestLap.Location = New System.Drawing.Point(338, 4)
        Me.GroupBoxBestLap.Name = "GroupBoxBestLap"
        Me.GroupBoxBestLap.Size = New System.Drawing.Size(428, 58)
        Me.GroupBoxBestLap.TabIndex = 27
        Me.GroupBoxBestLap.TabStop = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 562)
        Me.Controls.Add(Me.GroupBoxBestLap)
        Me.Controls.Add(Me.GroupBoxHeader)
        Me.Controls.Add(Me.DataGridView2)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.ButtonDownLoad)
        Me.Name = "Form1"
        Me.Text = "Smart Laps Viewer "
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStripView2.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStripView1.ResumeLayout(False)
        Me.ContextMenuStripBestLap.ResumeLayout(False)
        Me.GroupBoxHeader.ResumeLayout(False)
        Me.GroupBoxHeader.PerformLayout()
        Me.GroupBoxBestLap.ResumeLayout(False)
        Me.GroupBoxBestLap.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ButtonDownLoad As System.Windows.Forms.Button
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents ContextMenuStripView2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextBoxBestLap As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxBestSect1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxBestSect2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxBestSect3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxBestSect4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxBestSect5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxBestLapE As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBoxHeader As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBoxMemo As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TextBoxCarName As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextBoxTrackName As System.Windows.Forms.TextBox
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents ContextMenuStripView1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStripBestLap As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBoxBestLap As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxRunNo As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button

End Class
