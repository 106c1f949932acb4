<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DataBase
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DataBase))
        Me.ParametersListView = New System.Windows.Forms.ListView()
        Me.CancButton = New System.Windows.Forms.Button()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.NewButton = New System.Windows.Forms.Button()
        Me.ParamDataGrid = New System.Windows.Forms.DataGridView()
        CType(Me.ParamDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ParametersListView
        '
        Me.ParametersListView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ParametersListView.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ParametersListView.CheckBoxes = True
        Me.ParametersListView.Font = New System.Drawing.Font("Arial", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ParametersListView.HideSelection = False
        Me.ParametersListView.Location = New System.Drawing.Point(22, 12)
        Me.ParametersListView.Name = "ParametersListView"
        Me.ParametersListView.Size = New System.Drawing.Size(1185, 302)
        Me.ParametersListView.TabIndex = 1
        Me.ParametersListView.UseCompatibleStateImageBehavior = False
        '
        'CancButton
        '
        Me.CancButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancButton.Font = New System.Drawing.Font("Arial", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CancButton.Location = New System.Drawing.Point(993, 338)
        Me.CancButton.Name = "CancButton"
        Me.CancButton.Size = New System.Drawing.Size(104, 46)
        Me.CancButton.TabIndex = 30
        Me.CancButton.Text = "Cancel"
        Me.CancButton.UseVisualStyleBackColor = True
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKButton.Font = New System.Drawing.Font("Arial", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OKButton.Location = New System.Drawing.Point(1103, 338)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(104, 46)
        Me.OKButton.TabIndex = 29
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'NewButton
        '
        Me.NewButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NewButton.Font = New System.Drawing.Font("Arial", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NewButton.Location = New System.Drawing.Point(22, 338)
        Me.NewButton.Name = "NewButton"
        Me.NewButton.Size = New System.Drawing.Size(104, 46)
        Me.NewButton.TabIndex = 31
        Me.NewButton.Text = "New Entry"
        Me.NewButton.UseVisualStyleBackColor = True
        Me.NewButton.Visible = False
        '
        'ParamDataGrid
        '
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        Me.ParamDataGrid.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.ParamDataGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ParamDataGrid.BackgroundColor = System.Drawing.Color.White
        Me.ParamDataGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ParamDataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ParamDataGrid.GridColor = System.Drawing.SystemColors.ActiveCaption
        Me.ParamDataGrid.Location = New System.Drawing.Point(22, 35)
        Me.ParamDataGrid.Name = "ParamDataGrid"
        Me.ParamDataGrid.RowHeadersVisible = False
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(146, Byte), Integer), CType(CType(116, Byte), Integer))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.White
        Me.ParamDataGrid.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.ParamDataGrid.RowTemplate.Height = 24
        Me.ParamDataGrid.Size = New System.Drawing.Size(1185, 297)
        Me.ParamDataGrid.TabIndex = 32
        '
        'DataBase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1241, 396)
        Me.Controls.Add(Me.ParamDataGrid)
        Me.Controls.Add(Me.NewButton)
        Me.Controls.Add(Me.CancButton)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.ParametersListView)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "DataBase"
        Me.Text = "List of Parameters"
        CType(Me.ParamDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ParametersListView As System.Windows.Forms.ListView
    Friend WithEvents CancButton As System.Windows.Forms.Button
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents NewButton As System.Windows.Forms.Button
    Friend WithEvents ParamDataGrid As System.Windows.Forms.DataGridView
End Class
