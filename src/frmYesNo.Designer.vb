<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmYesNo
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
	Public WithEvents lblSendAnyway As System.Windows.Forms.Label
	Public WithEvents lblAttachmentWarning As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmYesNo))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.lblSendAnyway = New System.Windows.Forms.Label
		Me.lblAttachmentWarning = New System.Windows.Forms.Label
		Me.cmdYes = New C1.Win.C1Input.C1Button
		Me.cmdNo = New C1.Win.C1Input.C1Button
		Me.SuspendLayout()
		'
		'lblSendAnyway
		'
		Me.lblSendAnyway.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
		Me.lblSendAnyway.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblSendAnyway.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSendAnyway.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblSendAnyway.Location = New System.Drawing.Point(19, 60)
		Me.lblSendAnyway.Name = "lblSendAnyway"
		Me.lblSendAnyway.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblSendAnyway.Size = New System.Drawing.Size(310, 21)
		Me.lblSendAnyway.TabIndex = 3
		Me.lblSendAnyway.Text = "Do you want to send this email anyway?"
		'
		'lblAttachmentWarning
		'
		Me.lblAttachmentWarning.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
		Me.lblAttachmentWarning.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblAttachmentWarning.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblAttachmentWarning.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblAttachmentWarning.Location = New System.Drawing.Point(20, 15)
		Me.lblAttachmentWarning.Name = "lblAttachmentWarning"
		Me.lblAttachmentWarning.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblAttachmentWarning.Size = New System.Drawing.Size(313, 31)
		Me.lblAttachmentWarning.TabIndex = 0
		Me.lblAttachmentWarning.Text = "An attachment keyword was detected, but an attachment was not found."
		'
		'cmdYes
		'
		Me.cmdYes.Location = New System.Drawing.Point(123, 95)
		Me.cmdYes.Name = "cmdYes"
		Me.cmdYes.Size = New System.Drawing.Size(94, 22)
		Me.cmdYes.TabIndex = 4
		Me.cmdYes.Text = "&Yes"
		Me.cmdYes.UseVisualStyleBackColor = True
		Me.cmdYes.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
		'
		'cmdNo
		'
		Me.cmdNo.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdNo.Location = New System.Drawing.Point(240, 95)
		Me.cmdNo.Name = "cmdNo"
		Me.cmdNo.Size = New System.Drawing.Size(94, 22)
		Me.cmdNo.TabIndex = 5
		Me.cmdNo.Text = "&No"
		Me.cmdNo.UseVisualStyleBackColor = True
		Me.cmdNo.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
		'
		'frmYesNo
		'
		Me.AcceptButton = Me.cmdNo
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.AutoSize = True
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
		Me.CancelButton = Me.cmdNo
		Me.ClientSize = New System.Drawing.Size(355, 133)
		Me.Controls.Add(Me.cmdNo)
		Me.Controls.Add(Me.cmdYes)
		Me.Controls.Add(Me.lblSendAnyway)
		Me.Controls.Add(Me.lblAttachmentWarning)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmYesNo"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Missing Attachment?"
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents cmdYes As C1.Win.C1Input.C1Button
	Friend WithEvents cmdNo As C1.Win.C1Input.C1Button
#End Region 
End Class
