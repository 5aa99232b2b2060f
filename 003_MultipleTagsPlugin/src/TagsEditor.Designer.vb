<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TagsEditor
    Inherits WindowsLive.Writer.Api.SmartContentEditor

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnGetTags = New System.Windows.Forms.Button
        Me.btnUpdate = New System.Windows.Forms.Button
        Me.txtEditorTags = New System.Windows.Forms.TextBox
        Me.schTags = New WindowsLive.Writer.Controls.SectionHeaderControl
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnGetTags)
        Me.Panel1.Controls.Add(Me.btnUpdate)
        Me.Panel1.Controls.Add(Me.txtEditorTags)
        Me.Panel1.Controls.Add(Me.schTags)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(174, 290)
        Me.Panel1.TabIndex = 0
        '
        'btnGetTags
        '
        Me.btnGetTags.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGetTags.Location = New System.Drawing.Point(15, 243)
        Me.btnGetTags.Name = "btnGetTags"
        Me.btnGetTags.Size = New System.Drawing.Size(75, 23)
        Me.btnGetTags.TabIndex = 3
        Me.btnGetTags.Text = "Get Tags"
        Me.btnGetTags.UseVisualStyleBackColor = True
        '
        'btnUpdate
        '
        Me.btnUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUpdate.Location = New System.Drawing.Point(96, 243)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(75, 23)
        Me.btnUpdate.TabIndex = 2
        Me.btnUpdate.Text = "Update"
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'txtEditorTags
        '
        Me.txtEditorTags.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEditorTags.Location = New System.Drawing.Point(3, 24)
        Me.txtEditorTags.Multiline = True
        Me.txtEditorTags.Name = "txtEditorTags"
        Me.txtEditorTags.Size = New System.Drawing.Size(168, 213)
        Me.txtEditorTags.TabIndex = 1
        '
        'schTags
        '
        Me.schTags.Dock = System.Windows.Forms.DockStyle.Top
        Me.schTags.HeaderText = "Tags:"
        Me.schTags.Location = New System.Drawing.Point(0, 0)
        Me.schTags.Name = "schTags"
        Me.schTags.Size = New System.Drawing.Size(174, 18)
        Me.schTags.TabIndex = 0
        '
        'TagsEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel1)
        Me.Name = "TagsEditor"
        Me.Size = New System.Drawing.Size(174, 317)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents txtEditorTags As System.Windows.Forms.TextBox
    Friend WithEvents schTags As WindowsLive.Writer.Controls.SectionHeaderControl
    Friend WithEvents btnGetTags As System.Windows.Forms.Button
End Class
