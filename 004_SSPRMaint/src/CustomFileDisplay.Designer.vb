<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CustomFileDisplay
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me._gb = New System.Windows.Forms.GroupBox()
        Me._btnRemove = New System.Windows.Forms.Button()
        Me._lblSF = New System.Windows.Forms.Label()
        Me._lblIF = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me._btnPreview = New System.Windows.Forms.Button()
        Me._tbSF = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me._tbIF = New System.Windows.Forms.TextBox()
        Me._btnImport = New System.Windows.Forms.Button()
        Me._gb.SuspendLayout()
        Me.SuspendLayout()
        '
        '_gb
        '
        Me._gb.Controls.Add(Me._btnRemove)
        Me._gb.Controls.Add(Me._lblSF)
        Me._gb.Controls.Add(Me._lblIF)
        Me._gb.Controls.Add(Me.Label2)
        Me._gb.Controls.Add(Me._btnPreview)
        Me._gb.Controls.Add(Me._tbSF)
        Me._gb.Controls.Add(Me.Label1)
        Me._gb.Controls.Add(Me._tbIF)
        Me._gb.Controls.Add(Me._btnImport)
        Me._gb.Dock = System.Windows.Forms.DockStyle.Fill
        Me._gb.Location = New System.Drawing.Point(0, 0)
        Me._gb.Name = "_gb"
        Me._gb.Size = New System.Drawing.Size(982, 86)
        Me._gb.TabIndex = 13
        Me._gb.TabStop = False
        Me._gb.Text = "CustomFileDisplay"
        '
        '_btnRemove
        '
        Me._btnRemove.Location = New System.Drawing.Point(902, 49)
        Me._btnRemove.Name = "_btnRemove"
        Me._btnRemove.Size = New System.Drawing.Size(70, 23)
        Me._btnRemove.TabIndex = 12
        Me._btnRemove.Text = "Remove"
        Me._btnRemove.UseVisualStyleBackColor = True
        '
        '_lblSF
        '
        Me._lblSF.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblSF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblSF.Location = New System.Drawing.Point(716, 52)
        Me._lblSF.Name = "_lblSF"
        Me._lblSF.Size = New System.Drawing.Size(110, 16)
        Me._lblSF.TabIndex = 10
        Me._lblSF.Text = "File is not valid"
        '
        '_lblIF
        '
        Me._lblIF.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblIF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblIF.Location = New System.Drawing.Point(716, 19)
        Me._lblIF.Name = "_lblIF"
        Me._lblIF.Size = New System.Drawing.Size(110, 16)
        Me._lblIF.TabIndex = 9
        Me._lblIF.Text = "File not found"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(92, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Last file imported: "
        '
        '_btnPreview
        '
        Me._btnPreview.Location = New System.Drawing.Point(837, 49)
        Me._btnPreview.Name = "_btnPreview"
        Me._btnPreview.Size = New System.Drawing.Size(59, 23)
        Me._btnPreview.TabIndex = 5
        Me._btnPreview.Text = "Preview"
        Me._btnPreview.UseVisualStyleBackColor = True
        '
        '_tbSF
        '
        Me._tbSF.Location = New System.Drawing.Point(107, 46)
        Me._tbSF.Name = "_tbSF"
        Me._tbSF.ReadOnly = True
        Me._tbSF.Size = New System.Drawing.Size(603, 20)
        Me._tbSF.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(32, 49)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Secured file: "
        '
        '_tbIF
        '
        Me._tbIF.Location = New System.Drawing.Point(107, 19)
        Me._tbIF.Name = "_tbIF"
        Me._tbIF.ReadOnly = True
        Me._tbIF.Size = New System.Drawing.Size(603, 20)
        Me._tbIF.TabIndex = 4
        '
        '_btnImport
        '
        Me._btnImport.Location = New System.Drawing.Point(849, 16)
        Me._btnImport.Name = "_btnImport"
        Me._btnImport.Size = New System.Drawing.Size(104, 23)
        Me._btnImport.TabIndex = 3
        Me._btnImport.Text = "Import New File"
        Me._btnImport.UseVisualStyleBackColor = True
        '
        'CustomFileDisplay
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me._gb)
        Me.Margin = New System.Windows.Forms.Padding(1)
        Me.Name = "CustomFileDisplay"
        Me.Size = New System.Drawing.Size(982, 86)
        Me._gb.ResumeLayout(False)
        Me._gb.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents _gb As System.Windows.Forms.GroupBox
    Friend WithEvents _lblSF As System.Windows.Forms.Label
    Friend WithEvents _lblIF As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents _btnPreview As System.Windows.Forms.Button
    Friend WithEvents _tbSF As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents _tbIF As System.Windows.Forms.TextBox
    Friend WithEvents _btnImport As System.Windows.Forms.Button
    Friend WithEvents _btnRemove As System.Windows.Forms.Button

End Class
