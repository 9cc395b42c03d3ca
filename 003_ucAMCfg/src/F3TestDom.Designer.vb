<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F3TestDom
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
        Me.btnCopy = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.gbResults = New System.Windows.Forms.GroupBox()
        Me.tbResults = New System.Windows.Forms.TextBox()
        Me.gbResults.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCopy
        '
        Me.btnCopy.AutoSize = True
        Me.btnCopy.Location = New System.Drawing.Point(184, 370)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(114, 23)
        Me.btnCopy.TabIndex = 2
        Me.btnCopy.Text = "Copy All to Clipboard"
        Me.btnCopy.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(564, 370)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 0
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'gbResults
        '
        Me.gbResults.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbResults.Controls.Add(Me.tbResults)
        Me.gbResults.Location = New System.Drawing.Point(12, 12)
        Me.gbResults.Name = "gbResults"
        Me.gbResults.Size = New System.Drawing.Size(686, 337)
        Me.gbResults.TabIndex = 1
        Me.gbResults.TabStop = False
        Me.gbResults.Text = "Results"
        '
        'tbResults
        '
        Me.tbResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbResults.Location = New System.Drawing.Point(3, 16)
        Me.tbResults.Multiline = True
        Me.tbResults.Name = "tbResults"
        Me.tbResults.ReadOnly = True
        Me.tbResults.Size = New System.Drawing.Size(680, 318)
        Me.tbResults.TabIndex = 0
        '
        'F3TestDom
        '
        Me.AcceptButton = Me.btnClose
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(710, 425)
        Me.Controls.Add(Me.gbResults)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnCopy)
        Me.KeyPreview = True
        Me.Name = "F3TestDom"
        Me.Text = "f3TestDom"
        Me.gbResults.ResumeLayout(False)
        Me.gbResults.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCopy As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents gbResults As System.Windows.Forms.GroupBox
    Friend WithEvents tbResults As System.Windows.Forms.TextBox
End Class
