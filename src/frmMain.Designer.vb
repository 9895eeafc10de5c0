<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lstResult = New System.Windows.Forms.ListBox()
        Me.btnRead = New System.Windows.Forms.Button()
        Me.cboReadername = New System.Windows.Forms.ComboBox()
        Me.lblDemo1 = New System.Windows.Forms.Label()
        Me.picMYKAD = New System.Windows.Forms.PictureBox()
        CType(Me.picMYKAD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(126, 30)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(154, 17)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "List of the Demonstration:"
        '
        'lstResult
        '
        Me.lstResult.FormattingEnabled = True
        Me.lstResult.ItemHeight = 16
        Me.lstResult.Location = New System.Drawing.Point(129, 80)
        Me.lstResult.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.lstResult.Name = "lstResult"
        Me.lstResult.Size = New System.Drawing.Size(432, 388)
        Me.lstResult.TabIndex = 2
        '
        'btnRead
        '
        Me.btnRead.BackColor = System.Drawing.Color.CadetBlue
        Me.btnRead.Location = New System.Drawing.Point(19, 213)
        Me.btnRead.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.btnRead.Name = "btnRead"
        Me.btnRead.Size = New System.Drawing.Size(100, 50)
        Me.btnRead.TabIndex = 3
        Me.btnRead.Text = "Read"
        Me.btnRead.UseVisualStyleBackColor = False
        '
        'cboReadername
        '
        Me.cboReadername.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboReadername.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cboReadername.FormattingEnabled = True
        Me.cboReadername.Location = New System.Drawing.Point(129, 51)
        Me.cboReadername.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.cboReadername.Name = "cboReadername"
        Me.cboReadername.Size = New System.Drawing.Size(432, 24)
        Me.cboReadername.TabIndex = 4
        '
        'lblDemo1
        '
        Me.lblDemo1.BackColor = System.Drawing.Color.Tomato
        Me.lblDemo1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDemo1.Location = New System.Drawing.Point(20, 106)
        Me.lblDemo1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblDemo1.Name = "lblDemo1"
        Me.lblDemo1.Size = New System.Drawing.Size(100, 57)
        Me.lblDemo1.TabIndex = 202
        Me.lblDemo1.Text = "Untuk Kakitangan Kerajaan"
        Me.lblDemo1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'picMYKAD
        '
        Me.picMYKAD.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picMYKAD.Location = New System.Drawing.Point(19, 80)
        Me.picMYKAD.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.picMYKAD.Name = "picMYKAD"
        Me.picMYKAD.Size = New System.Drawing.Size(100, 130)
        Me.picMYKAD.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picMYKAD.TabIndex = 201
        Me.picMYKAD.TabStop = False
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(577, 499)
        Me.Controls.Add(Me.lblDemo1)
        Me.Controls.Add(Me.picMYKAD)
        Me.Controls.Add(Me.cboReadername)
        Me.Controls.Add(Me.btnRead)
        Me.Controls.Add(Me.lstResult)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MyKad Pro Demonstration Tool"
        CType(Me.picMYKAD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lstResult As System.Windows.Forms.ListBox
    Friend WithEvents btnRead As System.Windows.Forms.Button
    Friend WithEvents cboReadername As System.Windows.Forms.ComboBox
    Friend WithEvents lblDemo1 As System.Windows.Forms.Label
    Friend WithEvents picMYKAD As System.Windows.Forms.PictureBox

End Class
