<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogBestEdit
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.TextBoxBestLap = New System.Windows.Forms.TextBox()
        Me.TextBoxBestSect1 = New System.Windows.Forms.TextBox()
        Me.TextBoxBestSect2 = New System.Windows.Forms.TextBox()
        Me.TextBoxBestSect3 = New System.Windows.Forms.TextBox()
        Me.TextBoxBestSect4 = New System.Windows.Forms.TextBox()
        Me.TextBoxBestSect5 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(200, 65)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 27)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 21)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 21)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'TextBoxBestLap
        '
        Me.TextBoxBestLap.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBoxBestLap.Location = New System.Drawing.Point(16, 24)
        Me.TextBoxBestLap.Name = "TextBoxBestLap"
        Me.TextBoxBestLap.Size = New System.Drawing.Size(42, 20)
        Me.TextBoxBestLap.TabIndex = 36
        Me.TextBoxBestLap.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBoxBestSect1
        '
        Me.TextBoxBestSect1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBoxBestSect1.Location = New System.Drawing.Point(87, 24)
        Me.TextBoxBestSect1.Name = "TextBoxBestSect1"
        Me.TextBoxBestSect1.Size = New System.Drawing.Size(42, 20)
        Me.TextBoxBestSect1.TabIndex = 37
        Me.TextBoxBestSect1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBoxBestSect2
        '
        Me.TextBoxBestSect2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBoxBestSect2.Location = New System.Drawing.Point(141, 24)
        Me.TextBoxBestSect2.Name = "TextBoxBestSect2"
        Me.TextBoxBestSect2.Size = New System.Drawing.Size(42, 20)
        Me.TextBoxBestSect2.TabIndex = 38
        Me.TextBoxBestSect2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBoxBestSect3
        '
        Me.TextBoxBestSect3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBoxBestSect3.Location = New System.Drawing.Point(195, 24)
        Me.TextBoxBestSect3.Name = "TextBoxBestSect3"
        Me.TextBoxBestSect3.Size = New System.Drawing.Size(42, 20)
        Me.TextBoxBestSect3.TabIndex = 39
        Me.TextBoxBestSect3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBoxBestSect4
        '
        Me.TextBoxBestSect4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBoxBestSect4.Location = New System.Drawing.Point(249, 24)
        Me.TextBoxBestSect4.Name = "TextBoxBestSect4"
        Me.TextBoxBestSect4.Size = New System.Drawing.Size(42, 20)
        Me.TextBoxBestSect4.TabIndex = 40
        Me.TextBoxBestSect4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBoxBestSect5
        '
        Me.TextBoxBestSect5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBoxBestSect5.Location = New System.Drawing.Point(303, 24)
        Me.TextBoxBestSect5.Name = "TextBoxBestSect5"
        Me.TextBoxBestSect5.Size = New System.Drawing.Size(42, 20)
        Me.TextBoxBestSect5.TabIndex = 41
        Me.TextBoxBestSect5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(305, 9)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 12)
        Me.Label6.TabIndex = 47
        Me.Label6.Text = "Sect. 5"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(251, 9)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 12)
        Me.Label5.TabIndex = 46
        Me.Label5.Text = "Sect. 4"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 12)
        Me.Label1.TabIndex = 42
        Me.Label1.Text = "Best Lap"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(197, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 12)
        Me.Label4.TabIndex = 45
        Me.Label4.Text = "Sect. 3"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(89, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 12)
        Me.Label2.TabIndex = 43
        Me.Label2.Text = "Sect. 1"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(143, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 12)
        Me.Label3.TabIndex = 44
        Me.Label3.Text = "Sect. 2"
        '
        'DialogBestEdit
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(358, 103)
        Me.ControlBox = False
        Me.Controls.Add(Me.TextBoxBestLap)
        Me.Controls.Add(Me.TextBoxBestSect1)
        Me.Controls.Add(Me.TextBoxBestSect2)
        Me.Controls.Add(Me.TextBoxBestSect3)
        Me.Controls.Add(Me.TextBoxBestSect4)
        Me.Controls.Add(Me.TextBoxBestSect5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogBestEdit"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Best Time Edit"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents TextBoxBestLap As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxBestSect1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxBestSect2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxBestSect3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxBestSect4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxBestSect5 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label

End Class
