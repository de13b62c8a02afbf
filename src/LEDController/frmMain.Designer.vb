Namespace LEDcontroller
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.dbGrid1 = New System.Windows.Forms.DataGridView
        Me.colEvent1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSettings1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colBlink1 = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.colBlinkRate1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cmdAdd1 = New System.Windows.Forms.Button
        Me.cmdDelete1 = New System.Windows.Forms.Button
        Me.cmdUp1 = New System.Windows.Forms.Button
        Me.cmdDown1 = New System.Windows.Forms.Button
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.dbGrid2 = New System.Windows.Forms.DataGridView
        Me.colEvent2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSettings2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colBlink2 = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.colBlinkRate2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cmdAdd2 = New System.Windows.Forms.Button
        Me.cmdDelete2 = New System.Windows.Forms.Button
        Me.cmdUp2 = New System.Windows.Forms.Button
        Me.cmdDown2 = New System.Windows.Forms.Button
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.dbGrid3 = New System.Windows.Forms.DataGridView
        Me.colEvent3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSettings3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colBlink3 = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.colBlinkRate3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cmdAdd3 = New System.Windows.Forms.Button
        Me.cmdDelete3 = New System.Windows.Forms.Button
        Me.cmdUp3 = New System.Windows.Forms.Button
        Me.cmdDown3 = New System.Windows.Forms.Button
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.dbGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.dbGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.dbGrid3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(560, 300)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.cmdDown1)
        Me.TabPage1.Controls.Add(Me.cmdUp1)
        Me.TabPage1.Controls.Add(Me.cmdDelete1)
        Me.TabPage1.Controls.Add(Me.cmdAdd1)
        Me.TabPage1.Controls.Add(Me.dbGrid1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(552, 274)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Switch 1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'dbGrid1
        '
        Me.dbGrid1.AllowUserToAddRows = False
        Me.dbGrid1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colEvent1, Me.colSettings1, Me.colBlink1, Me.colBlinkRate1})
        Me.dbGrid1.Location = New System.Drawing.Point(6, 6)
        Me.dbGrid1.MultiSelect = False
        Me.dbGrid1.Name = "dbGrid1"
        Me.dbGrid1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dbGrid1.Size = New System.Drawing.Size(459, 262)
        Me.dbGrid1.TabIndex = 0
        '
        'colEvent1
        '
        Me.colEvent1.HeaderText = "Event"
        Me.colEvent1.Name = "colEvent1"
        Me.colEvent1.Width = 150
        '
        'colSettings1
        '
        Me.colSettings1.HeaderText = "Settings"
        Me.colSettings1.Name = "colSettings1"
        Me.colSettings1.Width = 100
        '
        'colBlink1
        '
        Me.colBlink1.HeaderText = "Blink"
        Me.colBlink1.Name = "colBlink1"
        Me.colBlink1.Width = 40
        '
        'colBlinkRate1
        '
        Me.colBlinkRate1.HeaderText = "Blink rate (ms)"
        Me.colBlinkRate1.Name = "colBlinkRate1"
        Me.colBlinkRate1.Width = 100
        '
        'cmdAdd1
        '
        Me.cmdAdd1.Location = New System.Drawing.Point(471, 6)
        Me.cmdAdd1.Name = "cmdAdd1"
        Me.cmdAdd1.Size = New System.Drawing.Size(75, 23)
        Me.cmdAdd1.TabIndex = 1
        Me.cmdAdd1.Text = "Add"
        Me.cmdAdd1.UseVisualStyleBackColor = True
        '
        'cmdDelete1
        '
        Me.cmdDelete1.Enabled = False
        Me.cmdDelete1.Location = New System.Drawing.Point(471, 35)
        Me.cmdDelete1.Name = "cmdDelete1"
        Me.cmdDelete1.Size = New System.Drawing.Size(75, 23)
        Me.cmdDelete1.TabIndex = 2
        Me.cmdDelete1.Text = "Delete"
        Me.cmdDelete1.UseVisualStyleBackColor = True
        '
        'cmdUp1
        '
        Me.cmdUp1.Enabled = False
        Me.cmdUp1.Location = New System.Drawing.Point(471, 64)
        Me.cmdUp1.Name = "cmdUp1"
        Me.cmdUp1.Size = New System.Drawing.Size(75, 23)
        Me.cmdUp1.TabIndex = 3
        Me.cmdUp1.Text = "Up"
        Me.cmdUp1.UseVisualStyleBackColor = True
        '
        'cmdDown1
        '
        Me.cmdDown1.Enabled = False
        Me.cmdDown1.Location = New System.Drawing.Point(471, 93)
        Me.cmdDown1.Name = "cmdDown1"
        Me.cmdDown1.Size = New System.Drawing.Size(75, 23)
        Me.cmdDown1.TabIndex = 4
        Me.cmdDown1.Text = "Down"
        Me.cmdDown1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.cmdDown2)
        Me.TabPage2.Controls.Add(Me.cmdUp2)
        Me.TabPage2.Controls.Add(Me.cmdDelete2)
        Me.TabPage2.Controls.Add(Me.cmdAdd2)
        Me.TabPage2.Controls.Add(Me.dbGrid2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(552, 274)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Switch 2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'dbGrid2
        '
        Me.dbGrid2.AllowUserToAddRows = False
        Me.dbGrid2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colEvent2, Me.colSettings2, Me.colBlink2, Me.colBlinkRate2})
        Me.dbGrid2.Location = New System.Drawing.Point(6, 6)
        Me.dbGrid2.MultiSelect = False
        Me.dbGrid2.Name = "dbGrid2"
        Me.dbGrid2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dbGrid2.Size = New System.Drawing.Size(459, 262)
        Me.dbGrid2.TabIndex = 0
        '
        'colEvent2
        '
        Me.colEvent2.HeaderText = "Event"
        Me.colEvent2.Name = "colEvent2"
        Me.colEvent2.Width = 150
        '
        'colSettings2
        '
        Me.colSettings2.HeaderText = "Settings"
        Me.colSettings2.Name = "colSettings2"
        Me.colSettings2.Width = 100
        '
        'colBlink2
        '
        Me.colBlink2.HeaderText = "Blink"
        Me.colBlink2.Name = "colBlink2"
        Me.colBlink2.Width = 40
        '
        'colBlinkRate2
        '
        Me.colBlinkRate2.HeaderText = "Blink rate (ms)"
        Me.colBlinkRate2.Name = "colBlinkRate2"
        Me.colBlinkRate2.Width = 100
        '
        'cmdAdd2
        '
        Me.cmdAdd2.Location = New System.Drawing.Point(471, 6)
        Me.cmdAdd2.Name = "cmdAdd2"
        Me.cmdAdd2.Size = New System.Drawing.Size(75, 23)
        Me.cmdAdd2.TabIndex = 1
        Me.cmdAdd2.Text = "Add"
        Me.cmdAdd2.UseVisualStyleBackColor = True
        '
        'cmdDelete2
        '
        Me.cmdDelete2.Enabled = False
        Me.cmdDelete2.Location = New System.Drawing.Point(471, 35)
        Me.cmdDelete2.Name = "cmdDelete2"
        Me.cmdDelete2.Size = New System.Drawing.Size(75, 23)
        Me.cmdDelete2.TabIndex = 2
        Me.cmdDelete2.Text = "Delete"
        Me.cmdDelete2.UseVisualStyleBackColor = True
        '
        'cmdUp2
        '
        Me.cmdUp2.Enabled = False
        Me.cmdUp2.Location = New System.Drawing.Point(471, 64)
        Me.cmdUp2.Name = "cmdUp2"
        Me.cmdUp2.Size = New System.Drawing.Size(75, 23)
        Me.cmdUp2.TabIndex = 3
        Me.cmdUp2.Text = "Up"
        Me.cmdUp2.UseVisualStyleBackColor = True
        '
        'cmdDown2
        '
        Me.cmdDown2.Enabled = False
        Me.cmdDown2.Location = New System.Drawing.Point(471, 93)
        Me.cmdDown2.Name = "cmdDown2"
        Me.cmdDown2.Size = New System.Drawing.Size(75, 23)
        Me.cmdDown2.TabIndex = 4
        Me.cmdDown2.Text = "Down"
        Me.cmdDown2.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.cmdDown3)
        Me.TabPage3.Controls.Add(Me.cmdUp3)
        Me.TabPage3.Controls.Add(Me.cmdDelete3)
        Me.TabPage3.Controls.Add(Me.cmdAdd3)
        Me.TabPage3.Controls.Add(Me.dbGrid3)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(552, 274)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Switch 3"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'dbGrid3
        '
        Me.dbGrid3.AllowUserToAddRows = False
        Me.dbGrid3.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colEvent3, Me.colSettings3, Me.colBlink3, Me.colBlinkRate3})
        Me.dbGrid3.Location = New System.Drawing.Point(6, 6)
        Me.dbGrid3.MultiSelect = False
        Me.dbGrid3.Name = "dbGrid3"
        Me.dbGrid3.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dbGrid3.Size = New System.Drawing.Size(459, 262)
        Me.dbGrid3.TabIndex = 0
        '
        'colEvent3
        '
        Me.colEvent3.HeaderText = "Event"
        Me.colEvent3.Name = "colEvent3"
        Me.colEvent3.Width = 150
        '
        'colSettings3
        '
        Me.colSettings3.HeaderText = "Settings"
        Me.colSettings3.Name = "colSettings3"
        Me.colSettings3.Width = 100
        '
        'colBlink3
        '
        Me.colBlink3.HeaderText = "Blink"
        Me.colBlink3.Name = "colBlink3"
        Me.colBlink3.Width = 40
        '
        'colBlinkRate3
        '
        Me.colBlinkRate3.HeaderText = "Blink rate (ms)"
        Me.colBlinkRate3.Name = "colBlinkRate3"
        Me.colBlinkRate3.Width = 100
        '
        'cmdAdd3
        '
        Me.cmdAdd3.Location = New System.Drawing.Point(471, 6)
        Me.cmdAdd3.Name = "cmdAdd3"
        Me.cmdAdd3.Size = New System.Drawing.Size(75, 23)
        Me.cmdAdd3.TabIndex = 1
        Me.cmdAdd3.Text = "Add"
        Me.cmdAdd3.UseVisualStyleBackColor = True
        '
        'cmdDelete3
        '
        Me.cmdDelete3.Enabled = False
        Me.cmdDelete3.Location = New System.Drawing.Point(471, 35)
        Me.cmdDelete3.Name = "cmdDelete3"
        Me.cmdDelete3.Size = New System.Drawing.Size(75, 23)
        Me.cmdDelete3.TabIndex = 2
        Me.cmdDelete3.Text = "Delete"
        Me.cmdDelete3.UseVisualStyleBackColor = True
        '
        'cmdUp3
        '
        Me.cmdUp3.Enabled = False
        Me.cmdUp3.Location = New System.Drawing.Point(471, 64)
        Me.cmdUp3.Name = "cmdUp3"
        Me.cmdUp3.Size = New System.Drawing.Size(75, 23)
        Me.cmdUp3.TabIndex = 3
        Me.cmdUp3.Text = "Up"
        Me.cmdUp3.UseVisualStyleBackColor = True
        '
        'cmdDown3
        '
        Me.cmdDown3.Enabled = False
        Me.cmdDown3.Location = New System.Drawing.Point(471, 93)
        Me.cmdDown3.Name = "cmdDown3"
        Me.cmdDown3.Size = New System.Drawing.Size(75, 23)
        Me.cmdDown3.TabIndex = 4
        Me.cmdDown3.Text = "Down"
        Me.cmdDown3.UseVisualStyleBackColor = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 324)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.Text = "LED controller"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.dbGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.dbGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        CType(Me.dbGrid3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents dbGrid1 As System.Windows.Forms.DataGridView
    Friend WithEvents colEvent1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSettings1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colBlink1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colBlinkRate1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmdAdd1 As System.Windows.Forms.Button
    Friend WithEvents cmdDelete1 As System.Windows.Forms.Button
    Friend WithEvents cmdUp1 As System.Windows.Forms.Button
    Friend WithEvents cmdDown1 As System.Windows.Forms.Button
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents dbGrid2 As System.Windows.Forms.DataGridView
    Friend WithEvents colEvent2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSettings2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colBlink2 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colBlinkRate2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmdAdd2 As System.Windows.Forms.Button
    Friend WithEvents cmdDelete2 As System.Windows.Forms.Button
    Friend WithEvents cmdUp2 As System.Windows.Forms.Button
    Friend WithEvents cmdDown2 As System.Windows.Forms.Button
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents dbGrid3 As System.Windows.Forms.DataGridView
    Friend WithEvents colEvent3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSettings3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colBlink3 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colBlinkRate3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmdAdd3 As System.Windows.Forms.Button
    Friend WithEvents cmdDelete3 As System.Windows.Forms.Button
    Friend WithEvents cmdUp3 As System.Windows.Forms.Button
    Friend WithEvents cmdDown3 As System.Windows.Forms.Button
End Class
End Namespace
