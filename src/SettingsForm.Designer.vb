<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SettingsForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SettingsForm))
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.lblFILE = New System.Windows.Forms.Label
        Me.cmbVER = New System.Windows.Forms.ComboBox
        Me.lblVER = New System.Windows.Forms.Label
        Me.txtFILE = New System.Windows.Forms.TextBox
        Me.cmdFILE = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(374, 62)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(97, 25)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(271, 62)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(97, 25)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'lblFILE
        '
        Me.lblFILE.AutoSize = True
        Me.lblFILE.BackColor = System.Drawing.SystemColors.Control
        Me.lblFILE.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFILE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFILE.Location = New System.Drawing.Point(9, 9)
        Me.lblFILE.Name = "lblFILE"
        Me.lblFILE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFILE.Size = New System.Drawing.Size(72, 13)
        Me.lblFILE.TabIndex = 10
        Me.lblFILE.Text = "File Location"
        '
        'cmbVER
        '
        Me.cmbVER.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVER.FormattingEnabled = True
        Me.cmbVER.Items.AddRange(New Object() {StringLookup.Resolve("8"), StringLookup.Resolve("3İ")})
        Me.cmbVER.Location = New System.Drawing.Point(12, 65)
        Me.cmbVER.Name = "cmbVER"
        Me.cmbVER.Size = New System.Drawing.Size(57, 21)
        Me.cmbVER.TabIndex = 2
        '
        'lblVER
        '
        Me.lblVER.AutoSize = True
        Me.lblVER.Location = New System.Drawing.Point(9, 49)
        Me.lblVER.Name = "lblVER"
        Me.lblVER.Size = New System.Drawing.Size(79, 13)
        Me.lblVER.TabIndex = 15
        Me.lblVER.Text = "Version Number"
        '
        'txtFILE
        '
        Me.txtFILE.Location = New System.Drawing.Point(12, 25)
        Me.txtFILE.Name = "txtFILE"
        Me.txtFILE.Size = New System.Drawing.Size(432, 20)
        Me.txtFILE.TabIndex = 0
        '
        'cmdFILE
        '
        Me.cmdFILE.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFILE.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFILE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFILE.Location = New System.Drawing.Point(450, 25)
        Me.cmdFILE.Name = "cmdFILE"
        Me.cmdFILE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFILE.Size = New System.Drawing.Size(21, 20)
        Me.cmdFILE.TabIndex = 1
        Me.cmdFILE.Text = "..."
        Me.cmdFILE.UseVisualStyleBackColor = True
        '
        'SettingsForm
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(482, 100)
        Me.Controls.Add(Me.cmdFILE)
        Me.Controls.Add(Me.txtFILE)
        Me.Controls.Add(Me.lblVER)
        Me.Controls.Add(Me.cmbVER)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lblFILE)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSAMFile"
        Me.ShowInTaskbar = False
        Me.Text = ""
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents lblFILE As System.Windows.Forms.Label
    Friend WithEvents cmbVER As System.Windows.Forms.ComboBox
    Friend WithEvents lblVER As System.Windows.Forms.Label
    Friend WithEvents txtFILE As System.Windows.Forms.TextBox
    Friend WithEvents cmdFILE As System.Windows.Forms.Button
End Class
