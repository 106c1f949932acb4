<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Result
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Result))
        Me.ReportRichTextBox = New System.Windows.Forms.RichTextBox()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.DataBaseButton = New System.Windows.Forms.Button()
        Me.ReportSaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.SuspendLayout()
        '
        'ReportRichTextBox
        '
        Me.ReportRichTextBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ReportRichTextBox.BackColor = System.Drawing.Color.White
        Me.ReportRichTextBox.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ReportRichTextBox.Location = New System.Drawing.Point(12, 12)
        Me.ReportRichTextBox.Name = "ReportRichTextBox"
        Me.ReportRichTextBox.ReadOnly = True
        Me.ReportRichTextBox.Size = New System.Drawing.Size(860, 480)
        Me.ReportRichTextBox.TabIndex = 0
        Me.ReportRichTextBox.Text = ""
        Me.ReportRichTextBox.WordWrap = False
        '
        'SaveButton
        '
        Me.SaveButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SaveButton.Font = New System.Drawing.Font("Arial", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SaveButton.Location = New System.Drawing.Point(768, 504)
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.Size = New System.Drawing.Size(104, 46)
        Me.SaveButton.TabIndex = 1
        Me.SaveButton.Text = "Save"
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'DataBaseButton
        '
        Me.DataBaseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataBaseButton.Font = New System.Drawing.Font("Arial", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataBaseButton.Location = New System.Drawing.Point(658, 504)
        Me.DataBaseButton.Name = "DataBaseButton"
        Me.DataBaseButton.Size = New System.Drawing.Size(104, 46)
        Me.DataBaseButton.TabIndex = 2
        Me.DataBaseButton.Text = "Data Base"
        Me.DataBaseButton.UseVisualStyleBackColor = True
        '
        'ReportSaveFileDialog
        '
        Me.ReportSaveFileDialog.Filter = "Text files (*.txt)|*.txt|All files (*.*)|*.*"
        '
        'Result
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(116, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(884, 562)
        Me.Controls.Add(Me.DataBaseButton)
        Me.Controls.Add(Me.SaveButton)
        Me.Controls.Add(Me.ReportRichTextBox)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Result"
        Me.Text = "Result"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ReportRichTextBox As RichTextBox
    Friend WithEvents SaveButton As Button
    Friend WithEvents DataBaseButton As Button
    Friend WithEvents ReportSaveFileDialog As SaveFileDialog
End Class
