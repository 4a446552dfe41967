Imports System.ComponentModel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FL_BACKUP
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
        Me.B_CANCEL = New System.Windows.Forms.Button()
        Me.B_OK = New System.Windows.Forms.Button()
        Me.PRO1 = New System.Windows.Forms.ProgressBar()
        Me.L_1 = New System.Windows.Forms.Label()
        Me.L_2 = New System.Windows.Forms.Label()
        Me.L_3 = New System.Windows.Forms.Label()
        Me.L_4 = New System.Windows.Forms.Label()
        Me.PRO2 = New System.Windows.Forms.ProgressBar()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.L_5 = New System.Windows.Forms.Label()
        Me.L_6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.PRO3 = New System.Windows.Forms.ProgressBar()
        Me.TC = New System.Windows.Forms.TabControl()
        Me.TP1 = New System.Windows.Forms.TabPage()
        Me.TP2 = New System.Windows.Forms.TabPage()
        Me.TP2_PRO1 = New System.Windows.Forms.ProgressBar()
        Me.TP2_L1 = New System.Windows.Forms.Label()
        Me.B_OK1 = New System.Windows.Forms.Button()
        Me.B_CANCEL1 = New System.Windows.Forms.Button()
        Me.TC.SuspendLayout()
        Me.TP1.SuspendLayout()
        Me.TP2.SuspendLayout()
        Me.SuspendLayout()
        '
        'B_CANCEL
        '
        Me.B_CANCEL.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_CANCEL.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.B_CANCEL.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B_CANCEL.Location = New System.Drawing.Point(395, 262)
        Me.B_CANCEL.Name = "B_CANCEL"
        Me.B_CANCEL.Size = New System.Drawing.Size(75, 25)
        Me.B_CANCEL.TabIndex = 12
        Me.B_CANCEL.Text = "Cancel"
        Me.B_CANCEL.UseVisualStyleBackColor = True
        '
        'B_OK
        '
        Me.B_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_OK.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B_OK.Location = New System.Drawing.Point(314, 262)
        Me.B_OK.Name = "B_OK"
        Me.B_OK.Size = New System.Drawing.Size(75, 25)
        Me.B_OK.TabIndex = 11
        Me.B_OK.Text = "Backup"
        Me.B_OK.UseVisualStyleBackColor = True
        '
        'PRO1
        '
        Me.PRO1.Location = New System.Drawing.Point(6, 75)
        Me.PRO1.MarqueeAnimationSpeed = 1
        Me.PRO1.Name = "PRO1"
        Me.PRO1.Size = New System.Drawing.Size(463, 16)
        Me.PRO1.Step = 1
        Me.PRO1.TabIndex = 16
        '
        'L_1
        '
        Me.L_1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_1.Location = New System.Drawing.Point(6, 3)
        Me.L_1.Name = "L_1"
        Me.L_1.Size = New System.Drawing.Size(463, 23)
        Me.L_1.TabIndex = 17
        Me.L_1.Text = "Total Tables"
        Me.L_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_2
        '
        Me.L_2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_2.Location = New System.Drawing.Point(6, 26)
        Me.L_2.Name = "L_2"
        Me.L_2.Size = New System.Drawing.Size(463, 23)
        Me.L_2.TabIndex = 18
        Me.L_2.Text = "Total Rows"
        Me.L_2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_3
        '
        Me.L_3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_3.Location = New System.Drawing.Point(6, 49)
        Me.L_3.Margin = New System.Windows.Forms.Padding(0)
        Me.L_3.Name = "L_3"
        Me.L_3.Size = New System.Drawing.Size(463, 23)
        Me.L_3.TabIndex = 19
        Me.L_3.Text = "Current Table Processing"
        Me.L_3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_4
        '
        Me.L_4.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_4.Location = New System.Drawing.Point(6, 92)
        Me.L_4.Margin = New System.Windows.Forms.Padding(0)
        Me.L_4.Name = "L_4"
        Me.L_4.Size = New System.Drawing.Size(463, 16)
        Me.L_4.TabIndex = 20
        Me.L_4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PRO2
        '
        Me.PRO2.Location = New System.Drawing.Point(6, 144)
        Me.PRO2.MarqueeAnimationSpeed = 1
        Me.PRO2.Name = "PRO2"
        Me.PRO2.Size = New System.Drawing.Size(463, 16)
        Me.PRO2.Step = 1
        Me.PRO2.TabIndex = 21
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 118)
        Me.Label2.Margin = New System.Windows.Forms.Padding(0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(463, 23)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "Row in Current Table"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_5
        '
        Me.L_5.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_5.Location = New System.Drawing.Point(6, 161)
        Me.L_5.Margin = New System.Windows.Forms.Padding(0)
        Me.L_5.Name = "L_5"
        Me.L_5.Size = New System.Drawing.Size(463, 16)
        Me.L_5.TabIndex = 23
        Me.L_5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_6
        '
        Me.L_6.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_6.Location = New System.Drawing.Point(6, 230)
        Me.L_6.Margin = New System.Windows.Forms.Padding(0)
        Me.L_6.Name = "L_6"
        Me.L_6.Size = New System.Drawing.Size(463, 16)
        Me.L_6.TabIndex = 26
        Me.L_6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 187)
        Me.Label3.Margin = New System.Windows.Forms.Padding(0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(463, 23)
        Me.Label3.TabIndex = 25
        Me.Label3.Text = "Rows in All Tables"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PRO3
        '
        Me.PRO3.Location = New System.Drawing.Point(6, 213)
        Me.PRO3.MarqueeAnimationSpeed = 1
        Me.PRO3.Name = "PRO3"
        Me.PRO3.Size = New System.Drawing.Size(463, 16)
        Me.PRO3.Step = 1
        Me.PRO3.TabIndex = 24
        '
        'TC
        '
        Me.TC.Controls.Add(Me.TP1)
        Me.TC.Controls.Add(Me.TP2)
        Me.TC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TC.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TC.Location = New System.Drawing.Point(0, 0)
        Me.TC.Name = "TC"
        Me.TC.SelectedIndex = 0
        Me.TC.Size = New System.Drawing.Size(484, 321)
        Me.TC.TabIndex = 27
        '
        'TP1
        '
        Me.TP1.BackColor = System.Drawing.SystemColors.Control
        Me.TP1.Controls.Add(Me.L_1)
        Me.TP1.Controls.Add(Me.B_OK)
        Me.TP1.Controls.Add(Me.L_6)
        Me.TP1.Controls.Add(Me.B_CANCEL)
        Me.TP1.Controls.Add(Me.PRO1)
        Me.TP1.Controls.Add(Me.Label3)
        Me.TP1.Controls.Add(Me.L_2)
        Me.TP1.Controls.Add(Me.PRO3)
        Me.TP1.Controls.Add(Me.L_3)
        Me.TP1.Controls.Add(Me.L_5)
        Me.TP1.Controls.Add(Me.L_4)
        Me.TP1.Controls.Add(Me.Label2)
        Me.TP1.Controls.Add(Me.PRO2)
        Me.TP1.Location = New System.Drawing.Point(4, 24)
        Me.TP1.Name = "TP1"
        Me.TP1.Padding = New System.Windows.Forms.Padding(3)
        Me.TP1.Size = New System.Drawing.Size(476, 293)
        Me.TP1.TabIndex = 0
        Me.TP1.Text = "Backup Data"
        '
        'TP2
        '
        Me.TP2.BackColor = System.Drawing.SystemColors.Control
        Me.TP2.Controls.Add(Me.TP2_PRO1)
        Me.TP2.Controls.Add(Me.TP2_L1)
        Me.TP2.Controls.Add(Me.B_OK1)
        Me.TP2.Controls.Add(Me.B_CANCEL1)
        Me.TP2.Location = New System.Drawing.Point(4, 24)
        Me.TP2.Name = "TP2"
        Me.TP2.Padding = New System.Windows.Forms.Padding(3)
        Me.TP2.Size = New System.Drawing.Size(476, 293)
        Me.TP2.TabIndex = 1
        Me.TP2.Text = "Restore Data"
        '
        'TP2_PRO1
        '
        Me.TP2_PRO1.Location = New System.Drawing.Point(6, 75)
        Me.TP2_PRO1.MarqueeAnimationSpeed = 1
        Me.TP2_PRO1.Name = "TP2_PRO1"
        Me.TP2_PRO1.Size = New System.Drawing.Size(463, 16)
        Me.TP2_PRO1.Step = 1
        Me.TP2_PRO1.TabIndex = 21
        '
        'TP2_L1
        '
        Me.TP2_L1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TP2_L1.Location = New System.Drawing.Point(6, 49)
        Me.TP2_L1.Margin = New System.Windows.Forms.Padding(0)
        Me.TP2_L1.Name = "TP2_L1"
        Me.TP2_L1.Size = New System.Drawing.Size(463, 23)
        Me.TP2_L1.TabIndex = 22
        Me.TP2_L1.Text = "Processed Bytes"
        Me.TP2_L1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'B_OK1
        '
        Me.B_OK1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_OK1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B_OK1.Location = New System.Drawing.Point(314, 262)
        Me.B_OK1.Name = "B_OK1"
        Me.B_OK1.Size = New System.Drawing.Size(75, 25)
        Me.B_OK1.TabIndex = 13
        Me.B_OK1.Text = "Restore"
        Me.B_OK1.UseVisualStyleBackColor = True
        '
        'B_CANCEL1
        '
        Me.B_CANCEL1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_CANCEL1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.B_CANCEL1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B_CANCEL1.Location = New System.Drawing.Point(395, 262)
        Me.B_CANCEL1.Name = "B_CANCEL1"
        Me.B_CANCEL1.Size = New System.Drawing.Size(75, 25)
        Me.B_CANCEL1.TabIndex = 14
        Me.B_CANCEL1.Text = "Cancel"
        Me.B_CANCEL1.UseVisualStyleBackColor = True
        '
        'FL_BACKUP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.B_CANCEL
        Me.ClientSize = New System.Drawing.Size(484, 321)
        Me.Controls.Add(Me.TC)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FL_BACKUP"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "FL_BACKUP"
        Me.Text = "Backup and Restore"
        Me.TC.ResumeLayout(False)
        Me.TP1.ResumeLayout(False)
        Me.TP2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents B_CANCEL As System.Windows.Forms.Button
    Friend WithEvents B_OK As System.Windows.Forms.Button
    Friend WithEvents PRO1 As System.Windows.Forms.ProgressBar
    Friend WithEvents L_1 As System.Windows.Forms.Label
    Friend WithEvents L_2 As System.Windows.Forms.Label
    Friend WithEvents L_3 As System.Windows.Forms.Label
    Friend WithEvents L_4 As System.Windows.Forms.Label
    Friend WithEvents PRO2 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents L_5 As System.Windows.Forms.Label
    Friend WithEvents L_6 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PRO3 As System.Windows.Forms.ProgressBar
    Friend WithEvents TC As System.Windows.Forms.TabControl
    Friend WithEvents TP1 As System.Windows.Forms.TabPage
    Friend WithEvents TP2 As System.Windows.Forms.TabPage
    Friend WithEvents B_OK1 As System.Windows.Forms.Button
    Friend WithEvents B_CANCEL1 As System.Windows.Forms.Button
    Friend WithEvents TP2_PRO1 As System.Windows.Forms.ProgressBar
    Friend WithEvents TP2_L1 As System.Windows.Forms.Label
End Class
