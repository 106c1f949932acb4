<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReleaseForm
   Inherits System.Windows.Forms.Form

   'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

   'Wird vom Windows Form-Designer benötigt.
   Private components As System.ComponentModel.IContainer

   'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
   'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
   'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
   <System.Diagnostics.DebuggerStepThrough()> _
   Private Sub InitializeComponent()
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReleaseForm))
      Me.Version = New System.Windows.Forms.Label()
      Me.PictureBox1 = New System.Windows.Forms.PictureBox()
      Me.Label2 = New System.Windows.Forms.Label()
      Me.ContactRichTextBox = New System.Windows.Forms.RichTextBox()
      Me.ReleaseRichTextBox = New System.Windows.Forms.RichTextBox()
      Me.SubTitleLabel = New System.Windows.Forms.Label()
      Me.ApplicationTitle = New System.Windows.Forms.Label()
      Me.OKButton = New System.Windows.Forms.Button()
      Me.Copyright = New System.Windows.Forms.Label()
      CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.SuspendLayout()
      '
      'Version
      '
      Me.Version.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.Version.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(116, Byte), Integer))
      Me.Version.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.Version.ForeColor = System.Drawing.Color.White
      Me.Version.Location = New System.Drawing.Point(194, 68)
      Me.Version.Name = "Version"
      Me.Version.Size = New System.Drawing.Size(231, 18)
      Me.Version.TabIndex = 17
      Me.Version.Text = "Version {0}.{1:00}"
      '
      'PictureBox1
      '
      Me.PictureBox1.BackColor = System.Drawing.Color.White
      Me.PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Image)
      Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
      Me.PictureBox1.Location = New System.Drawing.Point(1, 1)
      Me.PictureBox1.Margin = New System.Windows.Forms.Padding(2)
      Me.PictureBox1.Name = "PictureBox1"
      Me.PictureBox1.Size = New System.Drawing.Size(227, 51)
      Me.PictureBox1.TabIndex = 20
      Me.PictureBox1.TabStop = False
      '
      'Label2
      '
      Me.Label2.BackColor = System.Drawing.Color.White
      Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.Label2.Location = New System.Drawing.Point(-2, 49)
      Me.Label2.Name = "Label2"
      Me.Label2.Size = New System.Drawing.Size(222, 37)
      Me.Label2.TabIndex = 19
      Me.Label2.Text = "Example Research Center"
      Me.Label2.TextAlign = System.Drawing.ContentAlignment.BottomLeft
      '
      'ContactRichTextBox
      '
      Me.ContactRichTextBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.ContactRichTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
      Me.ContactRichTextBox.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.ContactRichTextBox.Location = New System.Drawing.Point(10, 325)
      Me.ContactRichTextBox.Margin = New System.Windows.Forms.Padding(2)
      Me.ContactRichTextBox.Name = "ContactRichTextBox"
      Me.ContactRichTextBox.ReadOnly = True
      Me.ContactRichTextBox.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
      Me.ContactRichTextBox.Size = New System.Drawing.Size(285, 90)
      Me.ContactRichTextBox.TabIndex = 22
      Me.ContactRichTextBox.Text = " Dr. Jane Doe" & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(10) & "Example Research Center" & Global.Microsoft.VisualBasic.ChrW(10) & "Main Street 1" & Global.Microsoft.VisualBasic.ChrW(10) & "12345 Sampletown, Germany" & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(10) & "Phone +49 0000 000-000" & Global.Microsoft.VisualBasic.ChrW(10) & "Fax +49 0000 000-001" & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(10) & "jane.doe@" &
    "research.example"
      '
      'ReleaseRichTextBox
      '
      Me.ReleaseRichTextBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.ReleaseRichTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
      Me.ReleaseRichTextBox.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.ReleaseRichTextBox.Location = New System.Drawing.Point(10, 109)
      Me.ReleaseRichTextBox.Margin = New System.Windows.Forms.Padding(2)
      Me.ReleaseRichTextBox.Name = "ReleaseRichTextBox"
      Me.ReleaseRichTextBox.ReadOnly = True
      Me.ReleaseRichTextBox.Size = New System.Drawing.Size(385, 211)
      Me.ReleaseRichTextBox.TabIndex = 23
      Me.ReleaseRichTextBox.Text = ""
      '
      'SubTitleLabel
      '
      Me.SubTitleLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.SubTitleLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(116, Byte), Integer))
      Me.SubTitleLabel.Font = New System.Drawing.Font("Arial", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.SubTitleLabel.ForeColor = System.Drawing.Color.White
      Me.SubTitleLabel.Location = New System.Drawing.Point(194, 47)
      Me.SubTitleLabel.Name = "SubTitleLabel"
      Me.SubTitleLabel.Size = New System.Drawing.Size(212, 22)
      Me.SubTitleLabel.TabIndex = 25
      Me.SubTitleLabel.Text = "       two-site aged sorption model"
      Me.SubTitleLabel.TextAlign = System.Drawing.ContentAlignment.BottomLeft
      '
      'ApplicationTitle
      '
      Me.ApplicationTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.ApplicationTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(116, Byte), Integer))
      Me.ApplicationTitle.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.ApplicationTitle.ForeColor = System.Drawing.Color.White
      Me.ApplicationTitle.Location = New System.Drawing.Point(194, 19)
      Me.ApplicationTitle.Name = "ApplicationTitle"
      Me.ApplicationTitle.Size = New System.Drawing.Size(213, 30)
      Me.ApplicationTitle.TabIndex = 24
      Me.ApplicationTitle.Text = "SorpKinAnalysis"
      Me.ApplicationTitle.TextAlign = System.Drawing.ContentAlignment.BottomLeft
      '
      'OKButton
      '
      Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.OKButton.Location = New System.Drawing.Point(314, 343)
      Me.OKButton.Margin = New System.Windows.Forms.Padding(2)
      Me.OKButton.Name = "OKButton"
      Me.OKButton.Size = New System.Drawing.Size(80, 41)
      Me.OKButton.TabIndex = 26
      Me.OKButton.Text = "OK"
      Me.OKButton.UseVisualStyleBackColor = True
      '
      'Copyright
      '
      Me.Copyright.BackColor = System.Drawing.Color.FromArgb(CType(CType(57, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(196, Byte), Integer))
      Me.Copyright.Dock = System.Windows.Forms.DockStyle.Bottom
      Me.Copyright.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.Copyright.ForeColor = System.Drawing.Color.White
      Me.Copyright.Location = New System.Drawing.Point(0, 403)
      Me.Copyright.Name = "Copyright"
      Me.Copyright.Size = New System.Drawing.Size(404, 18)
      Me.Copyright.TabIndex = 27
      Me.Copyright.Text = "developed by Jane Doe and John Doe 2018-2020"
      Me.Copyright.TextAlign = System.Drawing.ContentAlignment.BottomLeft
      '
      'ReleaseForm
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
      Me.BackColor = System.Drawing.SystemColors.ButtonHighlight
      Me.ClientSize = New System.Drawing.Size(404, 421)
      Me.Controls.Add(Me.Copyright)
      Me.Controls.Add(Me.OKButton)
      Me.Controls.Add(Me.SubTitleLabel)
      Me.Controls.Add(Me.ApplicationTitle)
      Me.Controls.Add(Me.ReleaseRichTextBox)
      Me.Controls.Add(Me.ContactRichTextBox)
      Me.Controls.Add(Me.Version)
      Me.Controls.Add(Me.PictureBox1)
      Me.Controls.Add(Me.Label2)
      Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
      Me.Margin = New System.Windows.Forms.Padding(2)
      Me.Name = "ReleaseForm"
      Me.Text = "Release Information"
      CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
      Me.ResumeLayout(False)

   End Sub
   Friend WithEvents Version As Label
   Friend WithEvents PictureBox1 As PictureBox
   Friend WithEvents Label2 As Label
   Friend WithEvents ContactRichTextBox As RichTextBox
   Friend WithEvents ReleaseRichTextBox As RichTextBox
   Friend WithEvents SubTitleLabel As Label
   Friend WithEvents ApplicationTitle As Label
   Friend WithEvents OKButton As Button
   Friend WithEvents Copyright As Label
End Class
