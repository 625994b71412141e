<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmYesNoBlankSubject
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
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
	Public WithEvents lblBlankSubjectWarning As System.Windows.Forms.Label
	Public WithEvents lblSendAnyway As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmYesNoBlankSubject))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.lblBlankSubjectWarning = New System.Windows.Forms.Label
		Me.lblSendAnyway = New System.Windows.Forms.Label
		Me.cmdNo = New C1.Win.C1Input.C1Button
		Me.cmdYes = New C1.Win.C1Input.C1Button
		Me.SuspendLayout()
		'
		'lblBlankSubjectWarning
		'
		Me.lblBlankSubjectWarning.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
		Me.lblBlankSubjectWarning.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblBlankSubjectWarning.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblBlankSubjectWarning.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblBlankSubjectWarning.Location = New System.Drawing.Point(17, 14)
		Me.lblBlankSubjectWarning.Name = "lblBlankSubjectWarning"
		Me.lblBlankSubjectWarning.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblBlankSubjectWarning.Size = New System.Drawing.Size(313, 31)
		Me.lblBlankSubjectWarning.TabIndex = 3
		Me.lblBlankSubjectWarning.Text = "A subject was not specified for this message."
		'
		'lblSendAnyway
		'
		Me.lblSendAnyway.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
		Me.lblSendAnyway.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblSendAnyway.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSendAnyway.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblSendAnyway.Location = New System.Drawing.Point(16, 59)
		Me.lblSendAnyway.Name = "lblSendAnyway"
		Me.lblSendAnyway.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblSendAnyway.Size = New System.Drawing.Size(310, 21)
		Me.lblSendAnyway.TabIndex = 2
		Me.lblSendAnyway.Text = "Do you want to send this email anyway?"
		'
		'cmdNo
		'
		Me.cmdNo.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdNo.Location = New System.Drawing.Point(242, 92)
		Me.cmdNo.Name = "cmdNo"
		Me.cmdNo.Size = New System.Drawing.Size(94, 22)
		Me.cmdNo.TabIndex = 7
		Me.cmdNo.Text = "&No"
		Me.cmdNo.UseVisualStyleBackColor = True
		Me.cmdNo.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
		'
		'cmdYes
		'
		Me.cmdYes.Location = New System.Drawing.Point(125, 92)
		Me.cmdYes.Name = "cmdYes"
		Me.cmdYes.Size = New System.Drawing.Size(94, 22)
		Me.cmdYes.TabIndex = 6
		Me.cmdYes.Text = "&Yes"
		Me.cmdYes.UseVisualStyleBackColor = True
		Me.cmdYes.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
		'
		'frmYesNoBlankSubject
		'
		Me.AcceptButton = Me.cmdNo
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.AutoSize = True
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
		Me.CancelButton = Me.cmdNo
		Me.ClientSize = New System.Drawing.Size(353, 131)
		Me.Controls.Add(Me.cmdNo)
		Me.Controls.Add(Me.cmdYes)
		Me.Controls.Add(Me.lblBlankSubjectWarning)
		Me.Controls.Add(Me.lblSendAnyway)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmYesNoBlankSubject"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Missing Subject?"
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents cmdNo As C1.Win.C1Input.C1Button
	Friend WithEvents cmdYes As C1.Win.C1Input.C1Button
#End Region 
End Class
