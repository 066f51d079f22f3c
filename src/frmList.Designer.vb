<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmList
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	Public ToolTip1 As System.Windows.Forms.ToolTip
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmList))
    Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
    Me.txtMain = New System.Windows.Forms.TextBox()
    Me._cmdMain_1 = New System.Windows.Forms.Button()
    Me._cmdMain_0 = New System.Windows.Forms.Button()
    Me.lstMain = New System.Windows.Forms.ListBox()
    Me.lblMain = New System.Windows.Forms.Label()
    Me.cmdMain = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
    CType(Me.cmdMain, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'txtMain
    '
    Me.txtMain.AcceptsReturn = True
    Me.txtMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txtMain.BackColor = System.Drawing.SystemColors.Window
    Me.txtMain.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtMain.ForeColor = System.Drawing.SystemColors.WindowText
    Me.txtMain.Location = New System.Drawing.Point(84, 1)
    Me.txtMain.MaxLength = 0
    Me.txtMain.Name = "txtMain"
    Me.txtMain.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtMain.Size = New System.Drawing.Size(177, 20)
    Me.txtMain.TabIndex = 0
    '
    '_cmdMain_1
    '
    Me._cmdMain_1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
    Me._cmdMain_1.BackColor = System.Drawing.SystemColors.Control
    Me._cmdMain_1.Cursor = System.Windows.Forms.Cursors.Default
    Me._cmdMain_1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.cmdMain.SetIndex(Me._cmdMain_1, CType(1, Short))
    Me._cmdMain_1.Location = New System.Drawing.Point(136, 232)
    Me._cmdMain_1.Name = "_cmdMain_1"
    Me._cmdMain_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._cmdMain_1.Size = New System.Drawing.Size(89, 25)
    Me._cmdMain_1.TabIndex = 3
    Me._cmdMain_1.Text = "&Cancel"
    Me._cmdMain_1.UseVisualStyleBackColor = False
    '
    '_cmdMain_0
    '
    Me._cmdMain_0.Anchor = System.Windows.Forms.AnchorStyles.Bottom
    Me._cmdMain_0.BackColor = System.Drawing.SystemColors.Control
    Me._cmdMain_0.Cursor = System.Windows.Forms.Cursors.Default
    Me._cmdMain_0.Enabled = False
    Me._cmdMain_0.ForeColor = System.Drawing.SystemColors.ControlText
    Me.cmdMain.SetIndex(Me._cmdMain_0, CType(0, Short))
    Me._cmdMain_0.Location = New System.Drawing.Point(40, 232)
    Me._cmdMain_0.Name = "_cmdMain_0"
    Me._cmdMain_0.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._cmdMain_0.Size = New System.Drawing.Size(89, 25)
    Me._cmdMain_0.TabIndex = 2
    Me._cmdMain_0.Text = "&Select"
    Me._cmdMain_0.UseVisualStyleBackColor = False
    '
    'lstMain
    '
    Me.lstMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.lstMain.BackColor = System.Drawing.SystemColors.Window
    Me.lstMain.Cursor = System.Windows.Forms.Cursors.Default
    Me.lstMain.ForeColor = System.Drawing.SystemColors.WindowText
    Me.lstMain.Location = New System.Drawing.Point(0, 24)
    Me.lstMain.Name = "lstMain"
    Me.lstMain.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lstMain.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
    Me.lstMain.Size = New System.Drawing.Size(261, 199)
    Me.lstMain.Sorted = True
    Me.lstMain.TabIndex = 1
    '
    'lblMain
    '
    Me.lblMain.BackColor = System.Drawing.SystemColors.Control
    Me.lblMain.Cursor = System.Windows.Forms.Cursors.Default
    Me.lblMain.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblMain.Location = New System.Drawing.Point(4, 4)
    Me.lblMain.Name = "lblMain"
    Me.lblMain.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lblMain.Size = New System.Drawing.Size(125, 13)
    Me.lblMain.TabIndex = 4
    Me.lblMain.Text = "Quick find/filter"
    '
    'frmList
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.SystemColors.Control
    Me.ClientSize = New System.Drawing.Size(261, 266)
    Me.ControlBox = False
    Me.Controls.Add(Me.txtMain)
    Me.Controls.Add(Me._cmdMain_1)
    Me.Controls.Add(Me._cmdMain_0)
    Me.Controls.Add(Me.lstMain)
    Me.Controls.Add(Me.lblMain)
    Me.Cursor = System.Windows.Forms.Cursors.Default
    Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Name = "frmList"
    Me.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.ShowInTaskbar = False
    Me.Text = "Variable Selector"
    CType(Me.cmdMain, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Public WithEvents txtMain As System.Windows.Forms.TextBox
  Public WithEvents _cmdMain_1 As System.Windows.Forms.Button
  Public WithEvents _cmdMain_0 As System.Windows.Forms.Button
  Public WithEvents lstMain As System.Windows.Forms.ListBox
  Public WithEvents lblMain As System.Windows.Forms.Label
  Public WithEvents cmdMain As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
End Class
