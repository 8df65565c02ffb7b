<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OptionsForm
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
        Me.components = New System.ComponentModel.Container()
        Me.AssociationCheckBox = New System.Windows.Forms.CheckBox()
        Me.chkPosition = New System.Windows.Forms.CheckBox()
        Me.cmdSAVE = New System.Windows.Forms.Button()
        Me.cmdEXIT = New System.Windows.Forms.Button()
        Me.Tips = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'AssociationCheckBox
        '
        Me.AssociationCheckBox.AutoSize = True
        Me.AssociationCheckBox.BackColor = System.Drawing.SystemColors.Control
        Me.AssociationCheckBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.AssociationCheckBox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AssociationCheckBox.Location = New System.Drawing.Point(12, 12)
        Me.AssociationCheckBox.Name = Global.StringLookup.Resolve("ļħĴĪĩƷŶŰźŮĶůŢůŬŢŭŴŹŲ")
        Me.AssociationCheckBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AssociationCheckBox.Size = New System.Drawing.Size(169, 17)
        Me.AssociationCheckBox.TabIndex = 0
        Me.AssociationCheckBox.Text = Global.StringLookup.Resolve("ɛȍȎȏȌɝʊɖȚƿƲǼżģįĵĹ")
        Me.AssociationCheckBox.UseVisualStyleBackColor = True
        '
        'chkPosition
        '
        Me.chkPosition.AutoSize = True
        Me.chkPosition.BackColor = System.Drawing.SystemColors.Control
        Me.chkPosition.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkPosition.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkPosition.Location = New System.Drawing.Point(12, 35)
        Me.chkPosition.Name = Global.StringLookup.Resolve("ļħĴĪĩƷŶŰźŮĶůŢůŪŭŰŲŭŵŲŭŰŲ")
        Me.chkPosition.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPosition.Size = New System.Drawing.Size(163, 17)
        Me.chkPosition.TabIndex = 1
        Me.chkPosition.Text = Global.StringLookup.Resolve("˘ˇ˘˟˜œˮːˈˆˍ˂˜˕˔˚˂ˈ")
        Me.chkPosition.UseVisualStyleBackColor = True
        '
        'cmdSAVE
        '
        Me.cmdSAVE.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSAVE.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSAVE.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdSAVE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSAVE.Location = New System.Drawing.Point(221, 62)
        Me.cmdSAVE.Name = Global.StringLookup.Resolve("ĴĪĩķŮŧŢŰ")
        Me.cmdSAVE.Size = New System.Drawing.Size(65, 25)
        Me.cmdSAVE.TabIndex = 2
        Me.cmdSAVE.Text = Global.StringLookup.Resolve("ɻɳʂʂʀ")
        Me.cmdSAVE.UseVisualStyleBackColor = True
        '
        'cmdEXIT
        '
        Me.cmdEXIT.BackColor = System.Drawing.SystemColors.Control
        Me.cmdEXIT.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdEXIT.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdEXIT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdEXIT.Location = New System.Drawing.Point(292, 62)
        Me.cmdEXIT.Name = Global.StringLookup.Resolve("ţŶŰĺşŸŮ")
        Me.cmdEXIT.Size = New System.Drawing.Size(65, 25)
        Me.cmdEXIT.TabIndex = 3
        Me.cmdEXIT.Text = Global.StringLookup.Resolve("ʌʂʁʃʀ")
        Me.cmdEXIT.UseVisualStyleBackColor = True
        '
        'OptionsForm
        '
        Me.AcceptButton = Me.cmdSAVE
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdEXIT
        Me.ClientSize = New System.Drawing.Size(369, 100)
        Me.Controls.Add(Me.cmdSAVE)
        Me.Controls.Add(Me.cmdEXIT)
        Me.Controls.Add(Me.AssociationCheckBox)
        Me.Controls.Add(Me.chkPosition)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = Global.StringLookup.Resolve("ĮħįįĩƳżŹŷާŹŬŬů")
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = Global.StringLookup.Resolve("÷óèáÿâôû")
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents AssociationCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents chkPosition As System.Windows.Forms.CheckBox
    Friend WithEvents cmdSAVE As System.Windows.Forms.Button
    Friend WithEvents cmdEXIT As System.Windows.Forms.Button
    Friend WithEvents Tips As System.Windows.Forms.ToolTip
End Class
