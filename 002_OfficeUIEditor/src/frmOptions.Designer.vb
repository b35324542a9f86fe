<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.cboRecentFilesAllowed = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.chkShowValidationMarkers = New System.Windows.Forms.CheckBox()
        Me.rbOnSaveValidation = New System.Windows.Forms.RadioButton()
        Me.rbManualValidation = New System.Windows.Forms.RadioButton()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.chkIncludeGroupIdMso = New System.Windows.Forms.CheckBox()
        Me.chkIncludeContextualTabIdMso = New System.Windows.Forms.CheckBox()
        Me.chkIncludeTabIdMso = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.chkIncludeCustomUIImages = New System.Windows.Forms.CheckBox()
        Me.chkIncludeNamingConventionsList = New System.Windows.Forms.CheckBox()
        Me.chkIncludeImageMsoList = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chkEnableSmartIndent = New System.Windows.Forms.CheckBox()
        Me.cboTabWidth = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkShowGuideLines = New System.Windows.Forms.CheckBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.chkHighlightCurrentLine = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.rbBoxTree = New System.Windows.Forms.RadioButton()
        Me.rbCircleTree = New System.Windows.Forms.RadioButton()
        Me.rbArrow = New System.Windows.Forms.RadioButton()
        Me.rbSimple = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkShowFolding = New System.Windows.Forms.CheckBox()
        Me.chkShowLineNumbers = New System.Windows.Forms.CheckBox()
        Me.chkShowBookmarks = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cboCaretStyle = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tbBlinkRate = New System.Windows.Forms.TrackBar()
        Me.cboCaretWidth = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.btnSaveStyle = New System.Windows.Forms.Button()
        Me.btnResetStyle = New System.Windows.Forms.Button()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.cboFontSize = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.chkFontUnderline = New System.Windows.Forms.CheckBox()
        Me.chkFontItalic = New System.Windows.Forms.CheckBox()
        Me.chkFontBold = New System.Windows.Forms.CheckBox()
        Me.cboFontFamilies = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cboStyles = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.pbBackGround = New System.Windows.Forms.PictureBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.pbForeColor = New System.Windows.Forms.PictureBox()
        Me.chkApplicationPersistence = New System.Windows.Forms.CheckBox()
        Me.chkDockingPersistence = New System.Windows.Forms.CheckBox()
        Me.Panel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.tbBlinkRate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        CType(Me.pbBackGround, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbForeColor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnOK)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnApply)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 374)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(631, 38)
        Me.Panel1.TabIndex = 0
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(382, 6)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(463, 6)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnApply
        '
        Me.btnApply.Location = New System.Drawing.Point(544, 6)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(75, 23)
        Me.btnApply.TabIndex = 0
        Me.btnApply.Text = "Apply"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(631, 374)
        Me.TabControl1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.chkDockingPersistence)
        Me.TabPage1.Controls.Add(Me.chkApplicationPersistence)
        Me.TabPage1.Controls.Add(Me.cboRecentFilesAllowed)
        Me.TabPage1.Controls.Add(Me.Label9)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(623, 348)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "General"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'cboRecentFilesAllowed
        '
        Me.cboRecentFilesAllowed.FormattingEnabled = True
        Me.cboRecentFilesAllowed.Items.AddRange(New Object() {"4", "5", "6", "7", "8", "9", "10"})
        Me.cboRecentFilesAllowed.Location = New System.Drawing.Point(560, 16)
        Me.cboRecentFilesAllowed.Name = "cboRecentFilesAllowed"
        Me.cboRecentFilesAllowed.Size = New System.Drawing.Size(50, 21)
        Me.cboRecentFilesAllowed.TabIndex = 3
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(445, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(109, 13)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "Recent Files Allowed:"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox7)
        Me.TabPage2.Controls.Add(Me.GroupBox6)
        Me.TabPage2.Controls.Add(Me.GroupBox3)
        Me.TabPage2.Controls.Add(Me.GroupBox5)
        Me.TabPage2.Controls.Add(Me.GroupBox4)
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Controls.Add(Me.GroupBox1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(623, 348)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Editor"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.chkShowValidationMarkers)
        Me.GroupBox7.Controls.Add(Me.rbOnSaveValidation)
        Me.GroupBox7.Controls.Add(Me.rbManualValidation)
        Me.GroupBox7.Location = New System.Drawing.Point(8, 228)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(200, 100)
        Me.GroupBox7.TabIndex = 9
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "XML Validation"
        '
        'chkShowValidationMarkers
        '
        Me.chkShowValidationMarkers.AutoSize = True
        Me.chkShowValidationMarkers.Location = New System.Drawing.Point(6, 65)
        Me.chkShowValidationMarkers.Name = "chkShowValidationMarkers"
        Me.chkShowValidationMarkers.Size = New System.Drawing.Size(143, 17)
        Me.chkShowValidationMarkers.TabIndex = 2
        Me.chkShowValidationMarkers.Text = "Show Validation Markers"
        Me.chkShowValidationMarkers.UseVisualStyleBackColor = True
        '
        'rbOnSaveValidation
        '
        Me.rbOnSaveValidation.AutoSize = True
        Me.rbOnSaveValidation.Checked = True
        Me.rbOnSaveValidation.Location = New System.Drawing.Point(6, 42)
        Me.rbOnSaveValidation.Name = "rbOnSaveValidation"
        Me.rbOnSaveValidation.Size = New System.Drawing.Size(148, 17)
        Me.rbOnSaveValidation.TabIndex = 1
        Me.rbOnSaveValidation.TabStop = True
        Me.rbOnSaveValidation.Text = "On Save (Recommended)"
        Me.rbOnSaveValidation.UseVisualStyleBackColor = True
        '
        'rbManualValidation
        '
        Me.rbManualValidation.AutoSize = True
        Me.rbManualValidation.Location = New System.Drawing.Point(6, 19)
        Me.rbManualValidation.Name = "rbManualValidation"
        Me.rbManualValidation.Size = New System.Drawing.Size(60, 17)
        Me.rbManualValidation.TabIndex = 0
        Me.rbManualValidation.Text = "Manual"
        Me.rbManualValidation.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.chkIncludeGroupIdMso)
        Me.GroupBox6.Controls.Add(Me.chkIncludeContextualTabIdMso)
        Me.GroupBox6.Controls.Add(Me.chkIncludeTabIdMso)
        Me.GroupBox6.Controls.Add(Me.Label8)
        Me.GroupBox6.Controls.Add(Me.chkIncludeCustomUIImages)
        Me.GroupBox6.Controls.Add(Me.chkIncludeNamingConventionsList)
        Me.GroupBox6.Controls.Add(Me.chkIncludeImageMsoList)
        Me.GroupBox6.Location = New System.Drawing.Point(420, 111)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(195, 160)
        Me.GroupBox6.TabIndex = 8
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Autocomplete List"
        '
        'chkIncludeGroupIdMso
        '
        Me.chkIncludeGroupIdMso.AutoSize = True
        Me.chkIncludeGroupIdMso.Location = New System.Drawing.Point(25, 136)
        Me.chkIncludeGroupIdMso.Name = "chkIncludeGroupIdMso"
        Me.chkIncludeGroupIdMso.Size = New System.Drawing.Size(124, 17)
        Me.chkIncludeGroupIdMso.TabIndex = 7
        Me.chkIncludeGroupIdMso.Text = "Include Group idMso"
        Me.chkIncludeGroupIdMso.UseVisualStyleBackColor = True
        '
        'chkIncludeContextualTabIdMso
        '
        Me.chkIncludeContextualTabIdMso.AutoSize = True
        Me.chkIncludeContextualTabIdMso.Location = New System.Drawing.Point(25, 117)
        Me.chkIncludeContextualTabIdMso.Name = "chkIncludeContextualTabIdMso"
        Me.chkIncludeContextualTabIdMso.Size = New System.Drawing.Size(164, 17)
        Me.chkIncludeContextualTabIdMso.TabIndex = 6
        Me.chkIncludeContextualTabIdMso.Text = "Include ContextualTab idMso"
        Me.chkIncludeContextualTabIdMso.UseVisualStyleBackColor = True
        '
        'chkIncludeTabIdMso
        '
        Me.chkIncludeTabIdMso.AutoSize = True
        Me.chkIncludeTabIdMso.Location = New System.Drawing.Point(25, 96)
        Me.chkIncludeTabIdMso.Name = "chkIncludeTabIdMso"
        Me.chkIncludeTabIdMso.Size = New System.Drawing.Size(114, 17)
        Me.chkIncludeTabIdMso.TabIndex = 5
        Me.chkIncludeTabIdMso.Text = "Include Tab idMso"
        Me.chkIncludeTabIdMso.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(6, 80)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(166, 13)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "Include Document Specific idMso"
        '
        'chkIncludeCustomUIImages
        '
        Me.chkIncludeCustomUIImages.AutoSize = True
        Me.chkIncludeCustomUIImages.Location = New System.Drawing.Point(6, 60)
        Me.chkIncludeCustomUIImages.Name = "chkIncludeCustomUIImages"
        Me.chkIncludeCustomUIImages.Size = New System.Drawing.Size(147, 17)
        Me.chkIncludeCustomUIImages.TabIndex = 3
        Me.chkIncludeCustomUIImages.Text = "Include CustomUI Images"
        Me.chkIncludeCustomUIImages.UseVisualStyleBackColor = True
        '
        'chkIncludeNamingConventionsList
        '
        Me.chkIncludeNamingConventionsList.AutoSize = True
        Me.chkIncludeNamingConventionsList.Location = New System.Drawing.Point(6, 39)
        Me.chkIncludeNamingConventionsList.Name = "chkIncludeNamingConventionsList"
        Me.chkIncludeNamingConventionsList.Size = New System.Drawing.Size(157, 17)
        Me.chkIncludeNamingConventionsList.TabIndex = 2
        Me.chkIncludeNamingConventionsList.Text = "Include Naming Convention"
        Me.chkIncludeNamingConventionsList.UseVisualStyleBackColor = True
        '
        'chkIncludeImageMsoList
        '
        Me.chkIncludeImageMsoList.AutoSize = True
        Me.chkIncludeImageMsoList.Location = New System.Drawing.Point(6, 19)
        Me.chkIncludeImageMsoList.Name = "chkIncludeImageMsoList"
        Me.chkIncludeImageMsoList.Size = New System.Drawing.Size(112, 17)
        Me.chkIncludeImageMsoList.TabIndex = 0
        Me.chkIncludeImageMsoList.Text = "Include imageMso"
        Me.chkIncludeImageMsoList.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkEnableSmartIndent)
        Me.GroupBox3.Controls.Add(Me.cboTabWidth)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.chkShowGuideLines)
        Me.GroupBox3.Location = New System.Drawing.Point(214, 111)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(200, 111)
        Me.GroupBox3.TabIndex = 7
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Indentation Settings"
        '
        'chkEnableSmartIndent
        '
        Me.chkEnableSmartIndent.AutoSize = True
        Me.chkEnableSmartIndent.Location = New System.Drawing.Point(6, 19)
        Me.chkEnableSmartIndent.Name = "chkEnableSmartIndent"
        Me.chkEnableSmartIndent.Size = New System.Drawing.Size(122, 17)
        Me.chkEnableSmartIndent.TabIndex = 4
        Me.chkEnableSmartIndent.Text = "Enable Smart Indent"
        Me.chkEnableSmartIndent.UseVisualStyleBackColor = True
        '
        'cboTabWidth
        '
        Me.cboTabWidth.FormattingEnabled = True
        Me.cboTabWidth.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8"})
        Me.cboTabWidth.Location = New System.Drawing.Point(69, 63)
        Me.cboTabWidth.Name = "cboTabWidth"
        Me.cboTabWidth.Size = New System.Drawing.Size(49, 21)
        Me.cboTabWidth.TabIndex = 3
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(25, 64)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(38, 13)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Width:"
        '
        'chkShowGuideLines
        '
        Me.chkShowGuideLines.AutoSize = True
        Me.chkShowGuideLines.Location = New System.Drawing.Point(6, 42)
        Me.chkShowGuideLines.Name = "chkShowGuideLines"
        Me.chkShowGuideLines.Size = New System.Drawing.Size(112, 17)
        Me.chkShowGuideLines.TabIndex = 1
        Me.chkShowGuideLines.Text = "Show Guide Lines"
        Me.chkShowGuideLines.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.chkHighlightCurrentLine)
        Me.GroupBox5.Location = New System.Drawing.Point(420, 6)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(195, 99)
        Me.GroupBox5.TabIndex = 6
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Misc"
        '
        'chkHighlightCurrentLine
        '
        Me.chkHighlightCurrentLine.AutoSize = True
        Me.chkHighlightCurrentLine.Location = New System.Drawing.Point(6, 19)
        Me.chkHighlightCurrentLine.Name = "chkHighlightCurrentLine"
        Me.chkHighlightCurrentLine.Size = New System.Drawing.Size(170, 17)
        Me.chkHighlightCurrentLine.TabIndex = 0
        Me.chkHighlightCurrentLine.Text = "Enable current line highlighting"
        Me.chkHighlightCurrentLine.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.rbBoxTree)
        Me.GroupBox4.Controls.Add(Me.rbCircleTree)
        Me.GroupBox4.Controls.Add(Me.rbArrow)
        Me.GroupBox4.Controls.Add(Me.rbSimple)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 111)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(200, 111)
        Me.GroupBox4.TabIndex = 5
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Folding Style"
        '
        'rbBoxTree
        '
        Me.rbBoxTree.AutoSize = True
        Me.rbBoxTree.Location = New System.Drawing.Point(6, 87)
        Me.rbBoxTree.Name = "rbBoxTree"
        Me.rbBoxTree.Size = New System.Drawing.Size(68, 17)
        Me.rbBoxTree.TabIndex = 3
        Me.rbBoxTree.TabStop = True
        Me.rbBoxTree.Text = "Box Tree"
        Me.rbBoxTree.UseVisualStyleBackColor = True
        '
        'rbCircleTree
        '
        Me.rbCircleTree.AutoSize = True
        Me.rbCircleTree.Location = New System.Drawing.Point(6, 64)
        Me.rbCircleTree.Name = "rbCircleTree"
        Me.rbCircleTree.Size = New System.Drawing.Size(76, 17)
        Me.rbCircleTree.TabIndex = 2
        Me.rbCircleTree.TabStop = True
        Me.rbCircleTree.Text = "Circle Tree"
        Me.rbCircleTree.UseVisualStyleBackColor = True
        '
        'rbArrow
        '
        Me.rbArrow.AutoSize = True
        Me.rbArrow.Location = New System.Drawing.Point(6, 41)
        Me.rbArrow.Name = "rbArrow"
        Me.rbArrow.Size = New System.Drawing.Size(52, 17)
        Me.rbArrow.TabIndex = 1
        Me.rbArrow.TabStop = True
        Me.rbArrow.Text = "Arrow"
        Me.rbArrow.UseVisualStyleBackColor = True
        '
        'rbSimple
        '
        Me.rbSimple.AutoSize = True
        Me.rbSimple.Location = New System.Drawing.Point(6, 18)
        Me.rbSimple.Name = "rbSimple"
        Me.rbSimple.Size = New System.Drawing.Size(56, 17)
        Me.rbSimple.TabIndex = 0
        Me.rbSimple.TabStop = True
        Me.rbSimple.Text = "Simple"
        Me.rbSimple.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkShowFolding)
        Me.GroupBox2.Controls.Add(Me.chkShowLineNumbers)
        Me.GroupBox2.Controls.Add(Me.chkShowBookmarks)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(200, 99)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Margin Settings"
        '
        'chkShowFolding
        '
        Me.chkShowFolding.AutoSize = True
        Me.chkShowFolding.Location = New System.Drawing.Point(6, 65)
        Me.chkShowFolding.Name = "chkShowFolding"
        Me.chkShowFolding.Size = New System.Drawing.Size(90, 17)
        Me.chkShowFolding.TabIndex = 3
        Me.chkShowFolding.Text = "Show Folding"
        Me.chkShowFolding.UseVisualStyleBackColor = True
        '
        'chkShowLineNumbers
        '
        Me.chkShowLineNumbers.AutoSize = True
        Me.chkShowLineNumbers.Location = New System.Drawing.Point(6, 19)
        Me.chkShowLineNumbers.Name = "chkShowLineNumbers"
        Me.chkShowLineNumbers.Size = New System.Drawing.Size(121, 17)
        Me.chkShowLineNumbers.TabIndex = 1
        Me.chkShowLineNumbers.Text = "Show Line Numbers"
        Me.chkShowLineNumbers.UseVisualStyleBackColor = True
        '
        'chkShowBookmarks
        '
        Me.chkShowBookmarks.AutoSize = True
        Me.chkShowBookmarks.Location = New System.Drawing.Point(6, 42)
        Me.chkShowBookmarks.Name = "chkShowBookmarks"
        Me.chkShowBookmarks.Size = New System.Drawing.Size(109, 17)
        Me.chkShowBookmarks.TabIndex = 2
        Me.chkShowBookmarks.Text = "Show Bookmarks"
        Me.chkShowBookmarks.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cboCaretStyle)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.tbBlinkRate)
        Me.GroupBox1.Controls.Add(Me.cboCaretWidth)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(214, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(200, 99)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Caret Settings"
        '
        'cboCaretStyle
        '
        Me.cboCaretStyle.FormattingEnabled = True
        Me.cboCaretStyle.Items.AddRange(New Object() {"Invisible", "Line", "Block"})
        Me.cboCaretStyle.Location = New System.Drawing.Point(50, 40)
        Me.cboCaretStyle.Name = "cboCaretStyle"
        Me.cboCaretStyle.Size = New System.Drawing.Size(109, 21)
        Me.cboCaretStyle.TabIndex = 7
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 42)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(33, 13)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Style:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(181, 20)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(14, 13)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "S"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(71, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(13, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "F"
        '
        'tbBlinkRate
        '
        Me.tbBlinkRate.AutoSize = False
        Me.tbBlinkRate.BackColor = System.Drawing.Color.White
        Me.tbBlinkRate.LargeChange = 0
        Me.tbBlinkRate.Location = New System.Drawing.Point(79, 20)
        Me.tbBlinkRate.Maximum = 2484
        Me.tbBlinkRate.Minimum = 50
        Me.tbBlinkRate.Name = "tbBlinkRate"
        Me.tbBlinkRate.Size = New System.Drawing.Size(109, 20)
        Me.tbBlinkRate.TabIndex = 3
        Me.tbBlinkRate.TickStyle = System.Windows.Forms.TickStyle.None
        Me.tbBlinkRate.Value = 50
        '
        'cboCaretWidth
        '
        Me.cboCaretWidth.FormattingEnabled = True
        Me.cboCaretWidth.Items.AddRange(New Object() {"1", "2", "3"})
        Me.cboCaretWidth.Location = New System.Drawing.Point(50, 65)
        Me.cboCaretWidth.Name = "cboCaretWidth"
        Me.cboCaretWidth.Size = New System.Drawing.Size(49, 21)
        Me.cboCaretWidth.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 65)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Width:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Blink Rate:"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.btnSaveStyle)
        Me.TabPage3.Controls.Add(Me.btnResetStyle)
        Me.TabPage3.Controls.Add(Me.GroupBox9)
        Me.TabPage3.Controls.Add(Me.cboStyles)
        Me.TabPage3.Controls.Add(Me.Label10)
        Me.TabPage3.Controls.Add(Me.GroupBox8)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(623, 348)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Syntax Styler"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'btnSaveStyle
        '
        Me.btnSaveStyle.Location = New System.Drawing.Point(274, 173)
        Me.btnSaveStyle.Name = "btnSaveStyle"
        Me.btnSaveStyle.Size = New System.Drawing.Size(75, 23)
        Me.btnSaveStyle.TabIndex = 9
        Me.btnSaveStyle.Text = "Save"
        Me.btnSaveStyle.UseVisualStyleBackColor = True
        '
        'btnResetStyle
        '
        Me.btnResetStyle.Location = New System.Drawing.Point(355, 173)
        Me.btnResetStyle.Name = "btnResetStyle"
        Me.btnResetStyle.Size = New System.Drawing.Size(75, 23)
        Me.btnResetStyle.TabIndex = 8
        Me.btnResetStyle.Text = "Reset"
        Me.btnResetStyle.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.cboFontSize)
        Me.GroupBox9.Controls.Add(Me.Label14)
        Me.GroupBox9.Controls.Add(Me.chkFontUnderline)
        Me.GroupBox9.Controls.Add(Me.chkFontItalic)
        Me.GroupBox9.Controls.Add(Me.chkFontBold)
        Me.GroupBox9.Controls.Add(Me.cboFontFamilies)
        Me.GroupBox9.Controls.Add(Me.Label13)
        Me.GroupBox9.Location = New System.Drawing.Point(165, 51)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(265, 116)
        Me.GroupBox9.TabIndex = 7
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Font Style:"
        '
        'cboFontSize
        '
        Me.cboFontSize.FormattingEnabled = True
        Me.cboFontSize.Items.AddRange(New Object() {"8", "9", "10", "11", "12", "14", "16", "18", "22", "24", "26", "28"})
        Me.cboFontSize.Location = New System.Drawing.Point(198, 51)
        Me.cboFontSize.Name = "cboFontSize"
        Me.cboFontSize.Size = New System.Drawing.Size(50, 21)
        Me.cboFontSize.TabIndex = 6
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(138, 55)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(54, 13)
        Me.Label14.TabIndex = 5
        Me.Label14.Text = "Font Size:"
        '
        'chkFontUnderline
        '
        Me.chkFontUnderline.AutoSize = True
        Me.chkFontUnderline.Location = New System.Drawing.Point(6, 91)
        Me.chkFontUnderline.Name = "chkFontUnderline"
        Me.chkFontUnderline.Size = New System.Drawing.Size(71, 17)
        Me.chkFontUnderline.TabIndex = 4
        Me.chkFontUnderline.Text = "Underline"
        Me.chkFontUnderline.UseVisualStyleBackColor = True
        '
        'chkFontItalic
        '
        Me.chkFontItalic.AutoSize = True
        Me.chkFontItalic.Location = New System.Drawing.Point(6, 71)
        Me.chkFontItalic.Name = "chkFontItalic"
        Me.chkFontItalic.Size = New System.Drawing.Size(48, 17)
        Me.chkFontItalic.TabIndex = 3
        Me.chkFontItalic.Text = "Italic"
        Me.chkFontItalic.UseVisualStyleBackColor = True
        '
        'chkFontBold
        '
        Me.chkFontBold.AutoSize = True
        Me.chkFontBold.Location = New System.Drawing.Point(6, 51)
        Me.chkFontBold.Name = "chkFontBold"
        Me.chkFontBold.Size = New System.Drawing.Size(47, 17)
        Me.chkFontBold.TabIndex = 2
        Me.chkFontBold.Text = "Bold"
        Me.chkFontBold.UseVisualStyleBackColor = True
        '
        'cboFontFamilies
        '
        Me.cboFontFamilies.FormattingEnabled = True
        Me.cboFontFamilies.Location = New System.Drawing.Point(75, 24)
        Me.cboFontFamilies.Name = "cboFontFamilies"
        Me.cboFontFamilies.Size = New System.Drawing.Size(173, 21)
        Me.cboFontFamilies.TabIndex = 1
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(6, 27)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(63, 13)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Font Family:"
        '
        'cboStyles
        '
        Me.cboStyles.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStyles.FormattingEnabled = True
        Me.cboStyles.Items.AddRange(New Object() {"ATTRIBUTE", "COMMENT", "STRING", "TAG"})
        Me.cboStyles.Location = New System.Drawing.Point(96, 16)
        Me.cboStyles.Name = "cboStyles"
        Me.cboStyles.Size = New System.Drawing.Size(139, 21)
        Me.cboStyles.TabIndex = 6
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(14, 19)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(66, 13)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "Select Style:"
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Label12)
        Me.GroupBox8.Controls.Add(Me.pbBackGround)
        Me.GroupBox8.Controls.Add(Me.Label11)
        Me.GroupBox8.Controls.Add(Me.pbForeColor)
        Me.GroupBox8.Location = New System.Drawing.Point(8, 51)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(143, 116)
        Me.GroupBox8.TabIndex = 4
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Color Style"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 77)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(95, 13)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "Background Color:"
        '
        'pbBackGround
        '
        Me.pbBackGround.BackColor = System.Drawing.Color.White
        Me.pbBackGround.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbBackGround.Location = New System.Drawing.Point(103, 71)
        Me.pbBackGround.Name = "pbBackGround"
        Me.pbBackGround.Size = New System.Drawing.Size(24, 24)
        Me.pbBackGround.TabIndex = 3
        Me.pbBackGround.TabStop = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 27)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(91, 13)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Foreground Color:"
        '
        'pbForeColor
        '
        Me.pbForeColor.BackColor = System.Drawing.Color.Red
        Me.pbForeColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbForeColor.Location = New System.Drawing.Point(103, 21)
        Me.pbForeColor.Name = "pbForeColor"
        Me.pbForeColor.Size = New System.Drawing.Size(24, 24)
        Me.pbForeColor.TabIndex = 1
        Me.pbForeColor.TabStop = False
        '
        'chkApplicationPersistence
        '
        Me.chkApplicationPersistence.AutoSize = True
        Me.chkApplicationPersistence.Checked = True
        Me.chkApplicationPersistence.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkApplicationPersistence.Location = New System.Drawing.Point(8, 12)
        Me.chkApplicationPersistence.Name = "chkApplicationPersistence"
        Me.chkApplicationPersistence.Size = New System.Drawing.Size(256, 17)
        Me.chkApplicationPersistence.TabIndex = 4
        Me.chkApplicationPersistence.Text = "Remember application's position and size on exit."
        Me.chkApplicationPersistence.UseVisualStyleBackColor = True
        '
        'chkDockingPersistence
        '
        Me.chkDockingPersistence.AutoSize = True
        Me.chkDockingPersistence.Checked = True
        Me.chkDockingPersistence.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDockingPersistence.Location = New System.Drawing.Point(8, 35)
        Me.chkDockingPersistence.Name = "chkDockingPersistence"
        Me.chkDockingPersistence.Size = New System.Drawing.Size(273, 17)
        Me.chkDockingPersistence.TabIndex = 5
        Me.chkDockingPersistence.Text = "Remember docked window position and size on exit."
        Me.chkDockingPersistence.UseVisualStyleBackColor = True
        '
        'frmOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(631, 412)
        Me.ControlBox = False
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options"
        Me.Panel1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.tbBlinkRate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        CType(Me.pbBackGround, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbForeColor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cboCaretWidth As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbBlinkRate As System.Windows.Forms.TrackBar
    Friend WithEvents chkShowLineNumbers As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents rbCircleTree As System.Windows.Forms.RadioButton
    Friend WithEvents rbArrow As System.Windows.Forms.RadioButton
    Friend WithEvents rbSimple As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkShowFolding As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowBookmarks As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents chkHighlightCurrentLine As System.Windows.Forms.CheckBox
    Friend WithEvents rbBoxTree As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cboCaretStyle As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cboTabWidth As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chkShowGuideLines As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents chkIncludeImageMsoList As System.Windows.Forms.CheckBox
    Friend WithEvents chkIncludeNamingConventionsList As System.Windows.Forms.CheckBox
    Friend WithEvents cboRecentFilesAllowed As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents rbOnSaveValidation As System.Windows.Forms.RadioButton
    Friend WithEvents rbManualValidation As System.Windows.Forms.RadioButton
    Friend WithEvents chkEnableSmartIndent As System.Windows.Forms.CheckBox
    Friend WithEvents chkIncludeCustomUIImages As System.Windows.Forms.CheckBox
    Friend WithEvents chkIncludeGroupIdMso As System.Windows.Forms.CheckBox
    Friend WithEvents chkIncludeContextualTabIdMso As System.Windows.Forms.CheckBox
    Friend WithEvents chkIncludeTabIdMso As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents pbForeColor As System.Windows.Forms.PictureBox
    Friend WithEvents cboStyles As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cboFontSize As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents chkFontUnderline As System.Windows.Forms.CheckBox
    Friend WithEvents chkFontItalic As System.Windows.Forms.CheckBox
    Friend WithEvents chkFontBold As System.Windows.Forms.CheckBox
    Friend WithEvents cboFontFamilies As System.Windows.Forms.ComboBox
    Friend WithEvents btnResetStyle As System.Windows.Forms.Button
    Friend WithEvents btnSaveStyle As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents pbBackGround As System.Windows.Forms.PictureBox
    Friend WithEvents chkShowValidationMarkers As System.Windows.Forms.CheckBox
    Friend WithEvents chkDockingPersistence As System.Windows.Forms.CheckBox
    Friend WithEvents chkApplicationPersistence As System.Windows.Forms.CheckBox
End Class
