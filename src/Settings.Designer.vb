<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Settings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Settings))
        Me.OKButton = New System.Windows.Forms.Button()
        Me.GridGroupBox = New System.Windows.Forms.GroupBox()
        Me.TotalRangeRadioButton = New System.Windows.Forms.RadioButton()
        Me.RangeRadioButton = New System.Windows.Forms.RadioButton()
        Me.SimComboBox = New System.Windows.Forms.ComboBox()
        Me.RangeLabel2 = New System.Windows.Forms.Label()
        Me.RangeNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.RangeLabel1 = New System.Windows.Forms.Label()
        Me.SimLabel = New System.Windows.Forms.Label()
        Me.GridCheckBox = New System.Windows.Forms.CheckBox()
        Me.GridInfoPictureBox = New System.Windows.Forms.PictureBox()
        Me.WeightComboBox = New System.Windows.Forms.ComboBox()
        Me.ObjFunGroupBox = New System.Windows.Forms.GroupBox()
        Me.LeastSquaresRadioButton = New System.Windows.Forms.RadioButton()
        Me.WeightedRadioButton = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ObjPictureBox = New System.Windows.Forms.PictureBox()
        Me.GridGroupBox.SuspendLayout()
        CType(Me.RangeNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridInfoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ObjFunGroupBox.SuspendLayout()
        CType(Me.ObjPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKButton.Location = New System.Drawing.Point(270, 120)
        Me.OKButton.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(53, 30)
        Me.OKButton.TabIndex = 2
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'GridGroupBox
        '
        Me.GridGroupBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridGroupBox.Controls.Add(Me.TotalRangeRadioButton)
        Me.GridGroupBox.Controls.Add(Me.RangeRadioButton)
        Me.GridGroupBox.Controls.Add(Me.SimComboBox)
        Me.GridGroupBox.Controls.Add(Me.RangeLabel2)
        Me.GridGroupBox.Controls.Add(Me.RangeNumericUpDown)
        Me.GridGroupBox.Controls.Add(Me.RangeLabel1)
        Me.GridGroupBox.Controls.Add(Me.SimLabel)
        Me.GridGroupBox.Controls.Add(Me.GridCheckBox)
        Me.GridGroupBox.Controls.Add(Me.GridInfoPictureBox)
        Me.GridGroupBox.Location = New System.Drawing.Point(57, 22)
        Me.GridGroupBox.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.GridGroupBox.Name = "GridGroupBox"
        Me.GridGroupBox.Padding = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.GridGroupBox.Size = New System.Drawing.Size(255, 103)
        Me.GridGroupBox.TabIndex = 4
        Me.GridGroupBox.TabStop = False
        Me.GridGroupBox.Text = "Grid Search"
        '
        'TotalRangeRadioButton
        '
        Me.TotalRangeRadioButton.AutoSize = True
        Me.TotalRangeRadioButton.Location = New System.Drawing.Point(26, 79)
        Me.TotalRangeRadioButton.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.TotalRangeRadioButton.Name = "TotalRangeRadioButton"
        Me.TotalRangeRadioButton.Size = New System.Drawing.Size(165, 17)
        Me.TotalRangeRadioButton.TabIndex = 10
        Me.TotalRangeRadioButton.Text = "Use the total parameter range"
        Me.TotalRangeRadioButton.UseVisualStyleBackColor = True
        '
        'RangeRadioButton
        '
        Me.RangeRadioButton.AutoSize = True
        Me.RangeRadioButton.Checked = True
        Me.RangeRadioButton.Location = New System.Drawing.Point(26, 58)
        Me.RangeRadioButton.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.RangeRadioButton.Name = "RangeRadioButton"
        Me.RangeRadioButton.Size = New System.Drawing.Size(93, 17)
        Me.RangeRadioButton.TabIndex = 9
        Me.RangeRadioButton.TabStop = True
        Me.RangeRadioButton.Text = "Range          ±"
        Me.RangeRadioButton.UseVisualStyleBackColor = True
        '
        'SimComboBox
        '
        Me.SimComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SimComboBox.FormattingEnabled = True
        Me.SimComboBox.Location = New System.Drawing.Point(26, 34)
        Me.SimComboBox.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.SimComboBox.Name = "SimComboBox"
        Me.SimComboBox.Size = New System.Drawing.Size(59, 21)
        Me.SimComboBox.TabIndex = 8
        '
        'RangeLabel2
        '
        Me.RangeLabel2.AutoSize = True
        Me.RangeLabel2.Location = New System.Drawing.Point(206, 59)
        Me.RangeLabel2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.RangeLabel2.Name = "RangeLabel2"
        Me.RangeLabel2.Size = New System.Drawing.Size(15, 13)
        Me.RangeLabel2.TabIndex = 7
        Me.RangeLabel2.Text = "%"
        '
        'RangeNumericUpDown
        '
        Me.RangeNumericUpDown.Location = New System.Drawing.Point(129, 58)
        Me.RangeNumericUpDown.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.RangeNumericUpDown.Name = "RangeNumericUpDown"
        Me.RangeNumericUpDown.Size = New System.Drawing.Size(62, 20)
        Me.RangeNumericUpDown.TabIndex = 6
        '
        'RangeLabel1
        '
        Me.RangeLabel1.AutoSize = True
        Me.RangeLabel1.Location = New System.Drawing.Point(6, 86)
        Me.RangeLabel1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.RangeLabel1.Name = "RangeLabel1"
        Me.RangeLabel1.Size = New System.Drawing.Size(0, 13)
        Me.RangeLabel1.TabIndex = 5
        '
        'SimLabel
        '
        Me.SimLabel.AutoSize = True
        Me.SimLabel.Location = New System.Drawing.Point(90, 36)
        Me.SimLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.SimLabel.Name = "SimLabel"
        Me.SimLabel.Size = New System.Drawing.Size(50, 13)
        Me.SimLabel.TabIndex = 4
        Me.SimLabel.Text = "SimLabel"
        '
        'GridCheckBox
        '
        Me.GridCheckBox.AutoSize = True
        Me.GridCheckBox.Checked = True
        Me.GridCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.GridCheckBox.Location = New System.Drawing.Point(5, 17)
        Me.GridCheckBox.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.GridCheckBox.Name = "GridCheckBox"
        Me.GridCheckBox.Size = New System.Drawing.Size(174, 17)
        Me.GridCheckBox.TabIndex = 2
        Me.GridCheckBox.Text = "Perform randomized grid search"
        Me.GridCheckBox.UseVisualStyleBackColor = True
        '
        'GridInfoPictureBox
        '
        Me.GridInfoPictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridInfoPictureBox.BackgroundImage = CType(resources.GetObject("GridInfoPictureBox.BackgroundImage"), System.Drawing.Image)
        Me.GridInfoPictureBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.GridInfoPictureBox.Location = New System.Drawing.Point(232, 0)
        Me.GridInfoPictureBox.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.GridInfoPictureBox.Name = "GridInfoPictureBox"
        Me.GridInfoPictureBox.Size = New System.Drawing.Size(19, 18)
        Me.GridInfoPictureBox.TabIndex = 1
        Me.GridInfoPictureBox.TabStop = False
        '
        'WeightComboBox
        '
        Me.WeightComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.WeightComboBox.FormattingEnabled = True
        Me.WeightComboBox.Items.AddRange(New Object() {"Mean", "Value"})
        Me.WeightComboBox.Location = New System.Drawing.Point(174, 27)
        Me.WeightComboBox.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.WeightComboBox.Name = "WeightComboBox"
        Me.WeightComboBox.Size = New System.Drawing.Size(78, 21)
        Me.WeightComboBox.TabIndex = 6
        Me.WeightComboBox.Visible = False
        '
        'ObjFunGroupBox
        '
        Me.ObjFunGroupBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ObjFunGroupBox.Controls.Add(Me.WeightComboBox)
        Me.ObjFunGroupBox.Controls.Add(Me.LeastSquaresRadioButton)
        Me.ObjFunGroupBox.Controls.Add(Me.GridGroupBox)
        Me.ObjFunGroupBox.Controls.Add(Me.WeightedRadioButton)
        Me.ObjFunGroupBox.Controls.Add(Me.Label2)
        Me.ObjFunGroupBox.Controls.Add(Me.ObjPictureBox)
        Me.ObjFunGroupBox.Location = New System.Drawing.Point(1, 11)
        Me.ObjFunGroupBox.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.ObjFunGroupBox.Name = "ObjFunGroupBox"
        Me.ObjFunGroupBox.Padding = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.ObjFunGroupBox.Size = New System.Drawing.Size(255, 103)
        Me.ObjFunGroupBox.TabIndex = 5
        Me.ObjFunGroupBox.TabStop = False
        Me.ObjFunGroupBox.Text = "Objective Function"
        '
        'LeastSquaresRadioButton
        '
        Me.LeastSquaresRadioButton.AutoSize = True
        Me.LeastSquaresRadioButton.Location = New System.Drawing.Point(26, 49)
        Me.LeastSquaresRadioButton.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.LeastSquaresRadioButton.Name = "LeastSquaresRadioButton"
        Me.LeastSquaresRadioButton.Size = New System.Drawing.Size(129, 17)
        Me.LeastSquaresRadioButton.TabIndex = 10
        Me.LeastSquaresRadioButton.Text = "Ordinary least squares"
        Me.LeastSquaresRadioButton.UseVisualStyleBackColor = True
        '
        'WeightedRadioButton
        '
        Me.WeightedRadioButton.AutoSize = True
        Me.WeightedRadioButton.Checked = True
        Me.WeightedRadioButton.Location = New System.Drawing.Point(26, 27)
        Me.WeightedRadioButton.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.WeightedRadioButton.Name = "WeightedRadioButton"
        Me.WeightedRadioButton.Size = New System.Drawing.Size(136, 17)
        Me.WeightedRadioButton.TabIndex = 9
        Me.WeightedRadioButton.TabStop = True
        Me.WeightedRadioButton.Text = "Weighted least squares"
        Me.WeightedRadioButton.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 86)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(0, 13)
        Me.Label2.TabIndex = 5
        '
        'ObjPictureBox
        '
        Me.ObjPictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ObjPictureBox.BackgroundImage = CType(resources.GetObject("ObjPictureBox.BackgroundImage"), System.Drawing.Image)
        Me.ObjPictureBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ObjPictureBox.Location = New System.Drawing.Point(232, 0)
        Me.ObjPictureBox.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.ObjPictureBox.Name = "ObjPictureBox"
        Me.ObjPictureBox.Size = New System.Drawing.Size(19, 18)
        Me.ObjPictureBox.TabIndex = 1
        Me.ObjPictureBox.TabStop = False
        '
        'Settings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(341, 160)
        Me.Controls.Add(Me.ObjFunGroupBox)
        Me.Controls.Add(Me.OKButton)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.Name = "Settings"
        Me.Text = "Settings"
        Me.GridGroupBox.ResumeLayout(False)
        Me.GridGroupBox.PerformLayout()
        CType(Me.RangeNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridInfoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ObjFunGroupBox.ResumeLayout(False)
        Me.ObjFunGroupBox.PerformLayout()
        CType(Me.ObjPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents GridGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents TotalRangeRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents RangeRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents SimComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents RangeLabel2 As System.Windows.Forms.Label
    Friend WithEvents RangeNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents RangeLabel1 As System.Windows.Forms.Label
    Friend WithEvents SimLabel As System.Windows.Forms.Label
    Friend WithEvents GridCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents GridInfoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents ObjFunGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents LeastSquaresRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents WeightedRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ObjPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents WeightComboBox As System.Windows.Forms.ComboBox
End Class
