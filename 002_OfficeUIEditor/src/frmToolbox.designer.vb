<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmToolbox
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmToolbox))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Toolbox1 = New GDRSolutions.Controls.Toolbox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Toolbox2 = New GDRSolutions.Controls.Toolbox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Toolbox3 = New GDRSolutions.Controls.Toolbox()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TabControl1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblDescription)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label1)
        Me.SplitContainer1.Size = New System.Drawing.Size(245, 579)
        Me.SplitContainer1.SplitterDistance = 516
        Me.SplitContainer1.TabIndex = 0
        '
        'TabControl1
        '
        Me.TabControl1.AllowDrop = True
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(245, 516)
        Me.TabControl1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Toolbox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(237, 490)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Containers"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Toolbox1
        '
        Me.Toolbox1.AllowDrop = True
        Me.Toolbox1.AutoScroll = True
        Me.Toolbox1.AutoScrollMinSize = New System.Drawing.Size(201, 0)
        Me.Toolbox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.Toolbox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Toolbox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Toolbox1.GroupColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Toolbox1.ItemBorderColor = System.Drawing.SystemColors.HotTrack
        Me.Toolbox1.Location = New System.Drawing.Point(3, 3)
        Me.Toolbox1.MouseOverColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Toolbox1.Name = "Toolbox1"
        Me.Toolbox1.SelectedItemColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.Toolbox1.SelectedMouseOverColor = System.Drawing.SystemColors.ActiveCaption
        Me.Toolbox1.Size = New System.Drawing.Size(231, 484)
        Me.Toolbox1.TabIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Toolbox2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(237, 490)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Controls"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Toolbox2
        '
        Me.Toolbox2.AllowDrop = True
        Me.Toolbox2.AutoScroll = True
        Me.Toolbox2.AutoScrollMinSize = New System.Drawing.Size(215, 0)
        Me.Toolbox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.Toolbox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Toolbox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Toolbox2.GroupColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Toolbox2.ItemBorderColor = System.Drawing.SystemColors.HotTrack
        Me.Toolbox2.Location = New System.Drawing.Point(3, 3)
        Me.Toolbox2.MouseOverColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Toolbox2.Name = "Toolbox2"
        Me.Toolbox2.SelectedItemColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.Toolbox2.SelectedMouseOverColor = System.Drawing.SystemColors.ActiveCaption
        Me.Toolbox2.Size = New System.Drawing.Size(231, 484)
        Me.Toolbox2.TabIndex = 1
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Toolbox3)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(237, 490)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Samples"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Toolbox3
        '
        Me.Toolbox3.AllowDrop = True
        Me.Toolbox3.AutoScroll = True
        Me.Toolbox3.AutoScrollMinSize = New System.Drawing.Size(215, 0)
        Me.Toolbox3.BackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.Toolbox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Toolbox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Toolbox3.GroupColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Toolbox3.ItemBorderColor = System.Drawing.SystemColors.HotTrack
        Me.Toolbox3.Location = New System.Drawing.Point(3, 3)
        Me.Toolbox3.MouseOverColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Toolbox3.Name = "Toolbox3"
        Me.Toolbox3.SelectedItemColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.Toolbox3.SelectedMouseOverColor = System.Drawing.SystemColors.ActiveCaption
        Me.Toolbox3.Size = New System.Drawing.Size(231, 484)
        Me.Toolbox3.TabIndex = 2
        '
        'lblDescription
        '
        Me.lblDescription.AutoEllipsis = True
        Me.lblDescription.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDescription.Location = New System.Drawing.Point(0, 18)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(245, 41)
        Me.lblDescription.TabIndex = 5
        Me.lblDescription.Text = "Double-Click or DragDrop to add the container or control to the editor."
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.Label1.Size = New System.Drawing.Size(83, 18)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Functionality:"
        '
        'frmToolbox
        '
        Me.AllowDrop = True
        Me.AutoHidePortion = 0.15R
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(245, 579)
        Me.Controls.Add(Me.SplitContainer1)
        Me.DockAreas = CType((WeifenLuo.WinFormsUI.Docking.DockAreas.DockLeft Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmToolbox"
        Me.ShowHint = WeifenLuo.WinFormsUI.Docking.DockState.DockLeft
        Me.Text = "Toolbox"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Toolbox1 As GDRSolutions.Controls.Toolbox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Toolbox2 As GDRSolutions.Controls.Toolbox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Toolbox3 As GDRSolutions.Controls.Toolbox
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
