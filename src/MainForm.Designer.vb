<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class MainForm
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.SettingsTabControl = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.ExpDataPictureBox = New System.Windows.Forms.PictureBox()
        Me.ExpDataDGV = New System.Windows.Forms.DataGridView()
        Me.DGVContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.ParamPictureBox = New System.Windows.Forms.PictureBox()
        Me.TransformButton = New System.Windows.Forms.Button()
        Me.AllCheckBox = New System.Windows.Forms.CheckBox()
        Me.NumParametersLabel = New System.Windows.Forms.Label()
        Me.NumParamUpDown = New System.Windows.Forms.NumericUpDown()
        Me.DataBaseButton = New System.Windows.Forms.Button()
        Me.ProposeButton = New System.Windows.Forms.Button()
        Me.ParameterDataGridView = New System.Windows.Forms.DataGridView()
        Me.CancButton = New System.Windows.Forms.Button()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.OptiProgressBar = New System.Windows.Forms.ProgressBar()
        Me.CounterTextBox = New System.Windows.Forms.TextBox()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ProgramToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckUpdatesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StepLabel = New System.Windows.Forms.Label()
        Me.ObFunLabel = New System.Windows.Forms.Label()
        Me.ObjFunTextBox = New System.Windows.Forms.TextBox()
        Me.StudyLabel = New System.Windows.Forms.Label()
        Me.DescrLabel = New System.Windows.Forms.Label()
        Me.StudyTextBox = New System.Windows.Forms.TextBox()
        Me.DescrTextBox = New System.Windows.Forms.TextBox()
        Me.InitialValueButton = New System.Windows.Forms.Button()
        Me.SettingsTabControl.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.ExpDataPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ExpDataDGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DGVContextMenuStrip.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.ParamPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumParamUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ParameterDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SettingsTabControl
        '
        Me.SettingsTabControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SettingsTabControl.Controls.Add(Me.TabPage1)
        Me.SettingsTabControl.Controls.Add(Me.TabPage2)
        Me.SettingsTabControl.Location = New System.Drawing.Point(28, 73)
        Me.SettingsTabControl.Margin = New System.Windows.Forms.Padding(2)
        Me.SettingsTabControl.Name = "SettingsTabControl"
        Me.SettingsTabControl.SelectedIndex = 0
        Me.SettingsTabControl.Size = New System.Drawing.Size(748, 520)
        Me.SettingsTabControl.TabIndex = 26
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.ExpDataPictureBox)
        Me.TabPage1.Controls.Add(Me.ExpDataDGV)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(2)
        Me.TabPage1.Size = New System.Drawing.Size(740, 494)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'ExpDataPictureBox
        '
        Me.ExpDataPictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ExpDataPictureBox.BackgroundImage = CType(resources.GetObject("ExpDataPictureBox.BackgroundImage"), System.Drawing.Image)
        Me.ExpDataPictureBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ExpDataPictureBox.Location = New System.Drawing.Point(722, 0)
        Me.ExpDataPictureBox.Margin = New System.Windows.Forms.Padding(2)
        Me.ExpDataPictureBox.Name = "ExpDataPictureBox"
        Me.ExpDataPictureBox.Size = New System.Drawing.Size(19, 18)
        Me.ExpDataPictureBox.TabIndex = 4
        Me.ExpDataPictureBox.TabStop = False
        '
        'ExpDataDGV
        '
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle8.ForeColor = System.Drawing.Color.Black
        Me.ExpDataDGV.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle8
        Me.ExpDataDGV.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ExpDataDGV.BackgroundColor = System.Drawing.Color.White
        Me.ExpDataDGV.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ExpDataDGV.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.ExpDataDGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ExpDataDGV.ContextMenuStrip = Me.DGVContextMenuStrip
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ExpDataDGV.DefaultCellStyle = DataGridViewCellStyle2
        Me.ExpDataDGV.GridColor = System.Drawing.SystemColors.ActiveCaption
        Me.ExpDataDGV.Location = New System.Drawing.Point(2, 2)
        Me.ExpDataDGV.Margin = New System.Windows.Forms.Padding(2)
        Me.ExpDataDGV.Name = "ExpDataDGV"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ExpDataDGV.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.ExpDataDGV.RowHeadersVisible = False
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(146, Byte), Integer), CType(CType(116, Byte), Integer))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.White
        Me.ExpDataDGV.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.ExpDataDGV.RowTemplate.Height = 24
        Me.ExpDataDGV.Size = New System.Drawing.Size(734, 475)
        Me.ExpDataDGV.TabIndex = 3
        '
        'DGVContextMenuStrip
        '
        Me.DGVContextMenuStrip.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.DGVContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem})
        Me.DGVContextMenuStrip.Name = "DGVContextMenuStrip"
        Me.DGVContextMenuStrip.Size = New System.Drawing.Size(230, 48)
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(229, 22)
        Me.CopyToolStripMenuItem.Text = "Copy into Clipboard"
        '
        'PasteToolStripMenuItem
        '
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.PasteToolStripMenuItem.Size = New System.Drawing.Size(229, 22)
        Me.PasteToolStripMenuItem.Text = "Paste from Clipboard"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.InitialValueButton)
        Me.TabPage2.Controls.Add(Me.ParamPictureBox)
        Me.TabPage2.Controls.Add(Me.TransformButton)
        Me.TabPage2.Controls.Add(Me.AllCheckBox)
        Me.TabPage2.Controls.Add(Me.NumParametersLabel)
        Me.TabPage2.Controls.Add(Me.NumParamUpDown)
        Me.TabPage2.Controls.Add(Me.DataBaseButton)
        Me.TabPage2.Controls.Add(Me.ProposeButton)
        Me.TabPage2.Controls.Add(Me.ParameterDataGridView)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(2)
        Me.TabPage2.Size = New System.Drawing.Size(740, 494)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'ParamPictureBox
        '
        Me.ParamPictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ParamPictureBox.BackgroundImage = CType(resources.GetObject("ParamPictureBox.BackgroundImage"), System.Drawing.Image)
        Me.ParamPictureBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ParamPictureBox.Location = New System.Drawing.Point(722, 0)
        Me.ParamPictureBox.Margin = New System.Windows.Forms.Padding(2)
        Me.ParamPictureBox.Name = "ParamPictureBox"
        Me.ParamPictureBox.Size = New System.Drawing.Size(19, 18)
        Me.ParamPictureBox.TabIndex = 117
        Me.ParamPictureBox.TabStop = False
        '
        'TransformButton
        '
        Me.TransformButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TransformButton.Font = New System.Drawing.Font("Arial", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TransformButton.Location = New System.Drawing.Point(93, 438)
        Me.TransformButton.Margin = New System.Windows.Forms.Padding(2)
        Me.TransformButton.Name = "TransformButton"
        Me.TransformButton.Size = New System.Drawing.Size(83, 54)
        Me.TransformButton.TabIndex = 116
        Me.TransformButton.Text = "Transform CofRatTra"
        Me.TransformButton.UseVisualStyleBackColor = True
        Me.TransformButton.Visible = False
        '
        'AllCheckBox
        '
        Me.AllCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AllCheckBox.AutoSize = True
        Me.AllCheckBox.Location = New System.Drawing.Point(661, 455)
        Me.AllCheckBox.Margin = New System.Windows.Forms.Padding(2)
        Me.AllCheckBox.Name = "AllCheckBox"
        Me.AllCheckBox.Size = New System.Drawing.Size(70, 17)
        Me.AllCheckBox.TabIndex = 115
        Me.AllCheckBox.Text = "Check all"
        Me.AllCheckBox.UseVisualStyleBackColor = True
        '
        'NumParametersLabel
        '
        Me.NumParametersLabel.AutoSize = True
        Me.NumParametersLabel.Location = New System.Drawing.Point(212, 344)
        Me.NumParametersLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.NumParametersLabel.Name = "NumParametersLabel"
        Me.NumParametersLabel.Size = New System.Drawing.Size(141, 13)
        Me.NumParametersLabel.TabIndex = 113
        Me.NumParametersLabel.Text = "Number of Fitted Parameters"
        Me.NumParametersLabel.Visible = False
        '
        'NumParamUpDown
        '
        Me.NumParamUpDown.Location = New System.Drawing.Point(367, 325)
        Me.NumParamUpDown.Margin = New System.Windows.Forms.Padding(2)
        Me.NumParamUpDown.Name = "NumParamUpDown"
        Me.NumParamUpDown.Size = New System.Drawing.Size(38, 20)
        Me.NumParamUpDown.TabIndex = 114
        Me.NumParamUpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumParamUpDown.Visible = False
        '
        'DataBaseButton
        '
        Me.DataBaseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DataBaseButton.Font = New System.Drawing.Font("Arial", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataBaseButton.Location = New System.Drawing.Point(5, 438)
        Me.DataBaseButton.Margin = New System.Windows.Forms.Padding(2)
        Me.DataBaseButton.Name = "DataBaseButton"
        Me.DataBaseButton.Size = New System.Drawing.Size(83, 54)
        Me.DataBaseButton.TabIndex = 31
        Me.DataBaseButton.Text = "Data Base"
        Me.DataBaseButton.UseVisualStyleBackColor = True
        '
        'ProposeButton
        '
        Me.ProposeButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ProposeButton.Font = New System.Drawing.Font("Arial", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProposeButton.Location = New System.Drawing.Point(93, 454)
        Me.ProposeButton.Margin = New System.Windows.Forms.Padding(2)
        Me.ProposeButton.Name = "ProposeButton"
        Me.ProposeButton.Size = New System.Drawing.Size(83, 37)
        Me.ProposeButton.TabIndex = 24
        Me.ProposeButton.Text = "Propose Values"
        Me.ProposeButton.UseVisualStyleBackColor = True
        Me.ProposeButton.Visible = False
        '
        'ParameterDataGridView
        '
        Me.ParameterDataGridView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ParameterDataGridView.BackgroundColor = System.Drawing.Color.White
        Me.ParameterDataGridView.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ParameterDataGridView.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.ParameterDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ParameterDataGridView.ContextMenuStrip = Me.DGVContextMenuStrip
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ParameterDataGridView.DefaultCellStyle = DataGridViewCellStyle6
        Me.ParameterDataGridView.GridColor = System.Drawing.SystemColors.ActiveCaption
        Me.ParameterDataGridView.Location = New System.Drawing.Point(2, 5)
        Me.ParameterDataGridView.Margin = New System.Windows.Forms.Padding(2)
        Me.ParameterDataGridView.Name = "ParameterDataGridView"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ParameterDataGridView.RowHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.ParameterDataGridView.RowHeadersVisible = False
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(146, Byte), Integer), CType(CType(116, Byte), Integer))
        DataGridViewCellStyle9.ForeColor = System.Drawing.Color.White
        Me.ParameterDataGridView.RowsDefaultCellStyle = DataGridViewCellStyle9
        Me.ParameterDataGridView.RowTemplate.Height = 24
        Me.ParameterDataGridView.Size = New System.Drawing.Size(737, 417)
        Me.ParameterDataGridView.TabIndex = 5
        '
        'CancButton
        '
        Me.CancButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancButton.Font = New System.Drawing.Font("Arial", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CancButton.Location = New System.Drawing.Point(605, 626)
        Me.CancButton.Margin = New System.Windows.Forms.Padding(2)
        Me.CancButton.Name = "CancButton"
        Me.CancButton.Size = New System.Drawing.Size(83, 37)
        Me.CancButton.TabIndex = 29
        Me.CancButton.Text = "Cancel"
        Me.CancButton.UseVisualStyleBackColor = True
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKButton.Font = New System.Drawing.Font("Arial", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OKButton.Location = New System.Drawing.Point(693, 626)
        Me.OKButton.Margin = New System.Windows.Forms.Padding(2)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(83, 37)
        Me.OKButton.TabIndex = 28
        Me.OKButton.Text = "Start"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'OptiProgressBar
        '
        Me.OptiProgressBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OptiProgressBar.Location = New System.Drawing.Point(28, 598)
        Me.OptiProgressBar.Margin = New System.Windows.Forms.Padding(2)
        Me.OptiProgressBar.Maximum = 1000
        Me.OptiProgressBar.Name = "OptiProgressBar"
        Me.OptiProgressBar.Size = New System.Drawing.Size(748, 24)
        Me.OptiProgressBar.Step = 1
        Me.OptiProgressBar.TabIndex = 30
        Me.OptiProgressBar.Visible = False
        '
        'CounterTextBox
        '
        Me.CounterTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CounterTextBox.Location = New System.Drawing.Point(65, 638)
        Me.CounterTextBox.Margin = New System.Windows.Forms.Padding(2)
        Me.CounterTextBox.Name = "CounterTextBox"
        Me.CounterTextBox.ReadOnly = True
        Me.CounterTextBox.Size = New System.Drawing.Size(33, 20)
        Me.CounterTextBox.TabIndex = 31
        Me.CounterTextBox.Visible = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProgramToolStripMenuItem, Me.ToolStripMenuItem1})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(5, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(795, 24)
        Me.MenuStrip1.TabIndex = 32
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ProgramToolStripMenuItem
        '
        Me.ProgramToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SettingsToolStripMenuItem, Me.CheckUpdatesToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.ProgramToolStripMenuItem.Name = "ProgramToolStripMenuItem"
        Me.ProgramToolStripMenuItem.Size = New System.Drawing.Size(65, 20)
        Me.ProgramToolStripMenuItem.Text = "Program"
        '
        'SettingsToolStripMenuItem
        '
        Me.SettingsToolStripMenuItem.Name = "SettingsToolStripMenuItem"
        Me.SettingsToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.SettingsToolStripMenuItem.Text = "settings"
        '
        'CheckUpdatesToolStripMenuItem
        '
        Me.CheckUpdatesToolStripMenuItem.Name = "CheckUpdatesToolStripMenuItem"
        Me.CheckUpdatesToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.CheckUpdatesToolStripMenuItem.Text = "updates"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.ExitToolStripMenuItem.Text = "exit"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(24, 20)
        Me.ToolStripMenuItem1.Text = "?"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(107, 22)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(107, 22)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'StepLabel
        '
        Me.StepLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.StepLabel.AutoSize = True
        Me.StepLabel.Location = New System.Drawing.Point(26, 639)
        Me.StepLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.StepLabel.Name = "StepLabel"
        Me.StepLabel.Size = New System.Drawing.Size(29, 13)
        Me.StepLabel.TabIndex = 33
        Me.StepLabel.Text = "Step"
        Me.StepLabel.Visible = False
        '
        'ObFunLabel
        '
        Me.ObFunLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ObFunLabel.AutoSize = True
        Me.ObFunLabel.Location = New System.Drawing.Point(120, 639)
        Me.ObFunLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ObFunLabel.Name = "ObFunLabel"
        Me.ObFunLabel.Size = New System.Drawing.Size(62, 13)
        Me.ObFunLabel.TabIndex = 35
        Me.ObFunLabel.Text = "Obj Fun Val"
        Me.ObFunLabel.Visible = False
        '
        'ObjFunTextBox
        '
        Me.ObjFunTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ObjFunTextBox.Location = New System.Drawing.Point(192, 638)
        Me.ObjFunTextBox.Margin = New System.Windows.Forms.Padding(2)
        Me.ObjFunTextBox.Name = "ObjFunTextBox"
        Me.ObjFunTextBox.ReadOnly = True
        Me.ObjFunTextBox.Size = New System.Drawing.Size(148, 20)
        Me.ObjFunTextBox.TabIndex = 34
        Me.ObjFunTextBox.Visible = False
        '
        'StudyLabel
        '
        Me.StudyLabel.AutoSize = True
        Me.StudyLabel.Font = New System.Drawing.Font("Arial", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StudyLabel.Location = New System.Drawing.Point(34, 35)
        Me.StudyLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.StudyLabel.Name = "StudyLabel"
        Me.StudyLabel.Size = New System.Drawing.Size(44, 16)
        Me.StudyLabel.TabIndex = 36
        Me.StudyLabel.Text = "Study"
        '
        'DescrLabel
        '
        Me.DescrLabel.AutoSize = True
        Me.DescrLabel.Font = New System.Drawing.Font("Arial", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DescrLabel.Location = New System.Drawing.Point(362, 38)
        Me.DescrLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.DescrLabel.Name = "DescrLabel"
        Me.DescrLabel.Size = New System.Drawing.Size(79, 16)
        Me.DescrLabel.TabIndex = 37
        Me.DescrLabel.Text = "Description"
        '
        'StudyTextBox
        '
        Me.StudyTextBox.Location = New System.Drawing.Point(96, 35)
        Me.StudyTextBox.Margin = New System.Windows.Forms.Padding(2)
        Me.StudyTextBox.Name = "StudyTextBox"
        Me.StudyTextBox.Size = New System.Drawing.Size(243, 20)
        Me.StudyTextBox.TabIndex = 38
        Me.StudyTextBox.Text = "New Study"
        '
        'DescrTextBox
        '
        Me.DescrTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DescrTextBox.Location = New System.Drawing.Point(441, 38)
        Me.DescrTextBox.Margin = New System.Windows.Forms.Padding(2)
        Me.DescrTextBox.Name = "DescrTextBox"
        Me.DescrTextBox.Size = New System.Drawing.Size(326, 20)
        Me.DescrTextBox.TabIndex = 39
        '
        'InitialValueButton
        '
        Me.InitialValueButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.InitialValueButton.Font = New System.Drawing.Font("Arial", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InitialValueButton.Location = New System.Drawing.Point(5, 368)
        Me.InitialValueButton.Margin = New System.Windows.Forms.Padding(2)
        Me.InitialValueButton.Name = "InitialValueButton"
        Me.InitialValueButton.Size = New System.Drawing.Size(83, 54)
        Me.InitialValueButton.TabIndex = 118
        Me.InitialValueButton.Text = "Suggest KOC_EQ"
        Me.InitialValueButton.UseVisualStyleBackColor = True
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(795, 669)
        Me.Controls.Add(Me.DescrTextBox)
        Me.Controls.Add(Me.StudyTextBox)
        Me.Controls.Add(Me.DescrLabel)
        Me.Controls.Add(Me.StudyLabel)
        Me.Controls.Add(Me.ObFunLabel)
        Me.Controls.Add(Me.ObjFunTextBox)
        Me.Controls.Add(Me.StepLabel)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.CounterTextBox)
        Me.Controls.Add(Me.OptiProgressBar)
        Me.Controls.Add(Me.CancButton)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.SettingsTabControl)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "MainForm"
        Me.Text = "SorpKinAnalysis"
        Me.SettingsTabControl.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.ExpDataPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ExpDataDGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DGVContextMenuStrip.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.ParamPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumParamUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ParameterDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SettingsTabControl As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents ExpDataDGV As DataGridView
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents NumParametersLabel As Label
    Friend WithEvents NumParamUpDown As NumericUpDown
    Friend WithEvents DataBaseButton As Button
    Friend WithEvents ProposeButton As Button
    Friend WithEvents ParameterDataGridView As DataGridView
    Friend WithEvents DGVContextMenuStrip As ContextMenuStrip
    Friend WithEvents CopyToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PasteToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CancButton As Button
    Friend WithEvents OKButton As Button
    Friend WithEvents AllCheckBox As CheckBox
    Friend WithEvents OptiProgressBar As ProgressBar
    Friend WithEvents CounterTextBox As TextBox
    Friend WithEvents TransformButton As Button
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents ProgramToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CheckUpdatesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SettingsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents StepLabel As Label
    Friend WithEvents ObFunLabel As Label
    Friend WithEvents ObjFunTextBox As TextBox
    Friend WithEvents StudyLabel As Label
    Friend WithEvents DescrLabel As Label
    Friend WithEvents StudyTextBox As TextBox
    Friend WithEvents DescrTextBox As TextBox
    Friend WithEvents ExpDataPictureBox As PictureBox
    Friend WithEvents ParamPictureBox As PictureBox
    Friend WithEvents InitialValueButton As Button
End Class
