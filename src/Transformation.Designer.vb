<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Transformation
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Transformation))
        Me.Dt50Label = New System.Windows.Forms.Label()
        Me.TLabel = New System.Windows.Forms.Label()
        Me.DT50TextBox = New System.Windows.Forms.TextBox()
        Me.TrefTextBox = New System.Windows.Forms.TextBox()
        Me.DegreeLabel = New System.Windows.Forms.Label()
        Me.ktLabel = New System.Windows.Forms.Label()
        Me.k_tTextBox = New System.Windows.Forms.TextBox()
        Me.CalButton = New System.Windows.Forms.Button()
        Me.InsertButton = New System.Windows.Forms.Button()
        Me.CancButton = New System.Windows.Forms.Button()
        Me.Input = New System.Windows.Forms.GroupBox()
        Me.OutGroupBox = New System.Windows.Forms.GroupBox()
        Me.Input.SuspendLayout()
        Me.OutGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'Dt50Label
        '
        Me.Dt50Label.AutoSize = True
        Me.Dt50Label.Location = New System.Drawing.Point(7, 28)
        Me.Dt50Label.Name = "Dt50Label"
        Me.Dt50Label.Size = New System.Drawing.Size(60, 17)
        Me.Dt50Label.TabIndex = 0
        Me.Dt50Label.Text = "DT50ref"
        '
        'TLabel
        '
        Me.TLabel.AutoSize = True
        Me.TLabel.Location = New System.Drawing.Point(188, 28)
        Me.TLabel.Name = "TLabel"
        Me.TLabel.Size = New System.Drawing.Size(34, 17)
        Me.TLabel.TabIndex = 1
        Me.TLabel.Text = "Tref"
        '
        'DT50TextBox
        '
        Me.DT50TextBox.Location = New System.Drawing.Point(92, 26)
        Me.DT50TextBox.Name = "DT50TextBox"
        Me.DT50TextBox.Size = New System.Drawing.Size(77, 22)
        Me.DT50TextBox.TabIndex = 2
        '
        'TrefTextBox
        '
        Me.TrefTextBox.Location = New System.Drawing.Point(231, 26)
        Me.TrefTextBox.Name = "TrefTextBox"
        Me.TrefTextBox.Size = New System.Drawing.Size(77, 22)
        Me.TrefTextBox.TabIndex = 3
        '
        'DegreeLabel
        '
        Me.DegreeLabel.AutoSize = True
        Me.DegreeLabel.Location = New System.Drawing.Point(307, 28)
        Me.DegreeLabel.Name = "DegreeLabel"
        Me.DegreeLabel.Size = New System.Drawing.Size(23, 17)
        Me.DegreeLabel.TabIndex = 4
        Me.DegreeLabel.Text = "°C"
        '
        'ktLabel
        '
        Me.ktLabel.AutoSize = True
        Me.ktLabel.Location = New System.Drawing.Point(12, 33)
        Me.ktLabel.Name = "ktLabel"
        Me.ktLabel.Size = New System.Drawing.Size(73, 17)
        Me.ktLabel.TabIndex = 5
        Me.ktLabel.Text = "CofRatTra"
        '
        'k_tTextBox
        '
        Me.k_tTextBox.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.k_tTextBox.Location = New System.Drawing.Point(92, 33)
        Me.k_tTextBox.Name = "k_tTextBox"
        Me.k_tTextBox.ReadOnly = True
        Me.k_tTextBox.Size = New System.Drawing.Size(216, 22)
        Me.k_tTextBox.TabIndex = 6
        '
        'CalButton
        '
        Me.CalButton.Location = New System.Drawing.Point(344, 13)
        Me.CalButton.Name = "CalButton"
        Me.CalButton.Size = New System.Drawing.Size(99, 46)
        Me.CalButton.TabIndex = 7
        Me.CalButton.Text = "Calculate"
        Me.CalButton.UseVisualStyleBackColor = True
        '
        'InsertButton
        '
        Me.InsertButton.Location = New System.Drawing.Point(344, 13)
        Me.InsertButton.Name = "InsertButton"
        Me.InsertButton.Size = New System.Drawing.Size(99, 46)
        Me.InsertButton.TabIndex = 8
        Me.InsertButton.Text = "Insert"
        Me.InsertButton.UseVisualStyleBackColor = True
        '
        'CancButton
        '
        Me.CancButton.Location = New System.Drawing.Point(357, 175)
        Me.CancButton.Name = "CancButton"
        Me.CancButton.Size = New System.Drawing.Size(99, 46)
        Me.CancButton.TabIndex = 9
        Me.CancButton.Text = "Cancel"
        Me.CancButton.UseVisualStyleBackColor = True
        '
        'Input
        '
        Me.Input.Controls.Add(Me.TrefTextBox)
        Me.Input.Controls.Add(Me.DT50TextBox)
        Me.Input.Controls.Add(Me.TLabel)
        Me.Input.Controls.Add(Me.CalButton)
        Me.Input.Controls.Add(Me.Dt50Label)
        Me.Input.Controls.Add(Me.DegreeLabel)
        Me.Input.Location = New System.Drawing.Point(13, 9)
        Me.Input.Name = "Input"
        Me.Input.Size = New System.Drawing.Size(452, 69)
        Me.Input.TabIndex = 10
        Me.Input.TabStop = False
        Me.Input.Text = "Input"
        '
        'OutGroupBox
        '
        Me.OutGroupBox.Controls.Add(Me.ktLabel)
        Me.OutGroupBox.Controls.Add(Me.k_tTextBox)
        Me.OutGroupBox.Controls.Add(Me.InsertButton)
        Me.OutGroupBox.Location = New System.Drawing.Point(13, 84)
        Me.OutGroupBox.Name = "OutGroupBox"
        Me.OutGroupBox.Size = New System.Drawing.Size(452, 70)
        Me.OutGroupBox.TabIndex = 11
        Me.OutGroupBox.TabStop = False
        Me.OutGroupBox.Text = "Output"
        '
        'Transformation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(468, 237)
        Me.Controls.Add(Me.OutGroupBox)
        Me.Controls.Add(Me.Input)
        Me.Controls.Add(Me.CancButton)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Transformation"
        Me.Text = "Transformation"
        Me.Input.ResumeLayout(False)
        Me.Input.PerformLayout()
        Me.OutGroupBox.ResumeLayout(False)
        Me.OutGroupBox.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Dt50Label As System.Windows.Forms.Label
    Friend WithEvents TLabel As System.Windows.Forms.Label
    Friend WithEvents DT50TextBox As System.Windows.Forms.TextBox
    Friend WithEvents TrefTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DegreeLabel As System.Windows.Forms.Label
    Friend WithEvents ktLabel As System.Windows.Forms.Label
    Friend WithEvents k_tTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CalButton As System.Windows.Forms.Button
    Friend WithEvents InsertButton As System.Windows.Forms.Button
    Friend WithEvents CancButton As System.Windows.Forms.Button
    Friend WithEvents Input As System.Windows.Forms.GroupBox
    Friend WithEvents OutGroupBox As System.Windows.Forms.GroupBox
End Class
