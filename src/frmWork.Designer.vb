<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWork
    Inherits System.Windows.Forms.Form

    'Form overrides Dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents cmdSave As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdDelSub = New System.Windows.Forms.Button()
        Me.chkTrunk = New System.Windows.Forms.CheckBox()
        Me.txtComments = New System.Windows.Forms.TextBox()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.cmdOpenFile = New System.Windows.Forms.Button()
        Me.cmdChoosePic = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.FrameStats = New System.Windows.Forms.GroupBox()
        Me.lblEarnings = New System.Windows.Forms.Label()
        Me.lblSubbed = New System.Windows.Forms.Label()
        Me.lblSoldTimes = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.FrameInfo = New System.Windows.Forms.GroupBox()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.colDate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colText = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmdAddSub = New System.Windows.Forms.Button()
        Me.txtTitle = New System.Windows.Forms.TextBox()
        Me.txtGenre = New System.Windows.Forms.TextBox()
        Me.txtWords = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.FrameComments = New System.Windows.Forms.GroupBox()
        Me.FrameDesc = New System.Windows.Forms.GroupBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtFilename = New System.Windows.Forms.TextBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.picThumbnail = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TabPage1.SuspendLayout
        Me.FrameStats.SuspendLayout
        Me.FrameInfo.SuspendLayout
        Me.TabPage2.SuspendLayout
        Me.FrameComments.SuspendLayout
        Me.FrameDesc.SuspendLayout
        Me.TabPage3.SuspendLayout
        Me.TabControl1.SuspendLayout
        Me.TabPage4.SuspendLayout
        Me.Panel2.SuspendLayout
        CType(Me.picThumbnail,System.ComponentModel.ISupportInitialize).BeginInit
        Me.Panel1.SuspendLayout
        Me.SuspendLayout
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.cmdSave.AutoSize = true
        Me.cmdSave.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSave.Font = New System.Drawing.Font("Segoe UI", 10!)
        Me.cmdSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSave.Location = New System.Drawing.Point(428, 393)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSave.Size = New System.Drawing.Size(79, 29)
        Me.cmdSave.TabIndex = 9
        Me.cmdSave.Text = "Save"
        Me.ToolTip1.SetToolTip(Me.cmdSave, "Save & Exit")
        Me.cmdSave.UseVisualStyleBackColor = true
        Me.cmdSave.Visible = false
        '
        'cmdDelSub
        '
        Me.cmdDelSub.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.cmdDelSub.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDelSub.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDelSub.Font = New System.Drawing.Font("Segoe UI", 10!)
        Me.cmdDelSub.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDelSub.Location = New System.Drawing.Point(212, 233)
        Me.cmdDelSub.Name = "cmdDelSub"
        Me.cmdDelSub.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDelSub.Size = New System.Drawing.Size(157, 27)
        Me.cmdDelSub.TabIndex = 6
        Me.cmdDelSub.Text = "Delete Submission"
        Me.ToolTip1.SetToolTip(Me.cmdDelSub, "Deletes the selected submissions")
        Me.cmdDelSub.UseVisualStyleBackColor = true
        '
        'chkTrunk
        '
        Me.chkTrunk.AutoSize = true
        Me.chkTrunk.BackColor = System.Drawing.SystemColors.Control
        Me.chkTrunk.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTrunk.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkTrunk.Font = New System.Drawing.Font("Segoe UI", 10!)
        Me.chkTrunk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTrunk.Location = New System.Drawing.Point(387, 49)
        Me.chkTrunk.Name = "chkTrunk"
        Me.chkTrunk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTrunk.Size = New System.Drawing.Size(83, 23)
        Me.chkTrunk.TabIndex = 3
        Me.chkTrunk.Text = "'Trunked'"
        Me.chkTrunk.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.chkTrunk, "'Trunked' : given up on this one")
        Me.chkTrunk.UseVisualStyleBackColor = true
        '
        'txtComments
        '
        Me.txtComments.AcceptsReturn = true
        Me.txtComments.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.txtComments.BackColor = System.Drawing.SystemColors.Window
        Me.txtComments.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtComments.Font = New System.Drawing.Font("Segoe UI", 10!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txtComments.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtComments.Location = New System.Drawing.Point(8, 22)
        Me.txtComments.MaxLength = 0
        Me.txtComments.Multiline = true
        Me.txtComments.Name = "txtComments"
        Me.txtComments.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtComments.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtComments.Size = New System.Drawing.Size(537, 144)
        Me.txtComments.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.txtComments, "Use this box to enter information such as rights sold, etc.")
        '
        'txtDescription
        '
        Me.txtDescription.AcceptsReturn = true
        Me.txtDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.txtDescription.BackColor = System.Drawing.SystemColors.Window
        Me.txtDescription.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDescription.Font = New System.Drawing.Font("Segoe UI", 10!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txtDescription.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDescription.Location = New System.Drawing.Point(8, 20)
        Me.txtDescription.MaxLength = 0
        Me.txtDescription.Multiline = true
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDescription.Size = New System.Drawing.Size(538, 120)
        Me.txtDescription.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.txtDescription, "Enter plot synopsis, etc here.")
        '
        'cmdOpenFile
        '
        Me.cmdOpenFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.cmdOpenFile.Location = New System.Drawing.Point(496, 141)
        Me.cmdOpenFile.Name = "cmdOpenFile"
        Me.cmdOpenFile.Size = New System.Drawing.Size(80, 32)
        Me.cmdOpenFile.TabIndex = 1
        Me.cmdOpenFile.Text = "Open"
        Me.ToolTip1.SetToolTip(Me.cmdOpenFile, "Opens the file in the default program for that file type")
        Me.cmdOpenFile.UseVisualStyleBackColor = true
        '
        'cmdChoosePic
        '
        Me.cmdChoosePic.Location = New System.Drawing.Point(513, 5)
        Me.cmdChoosePic.Name = "cmdChoosePic"
        Me.cmdChoosePic.Size = New System.Drawing.Size(53, 26)
        Me.cmdChoosePic.TabIndex = 1
        Me.cmdChoosePic.Text = ". . ."
        Me.ToolTip1.SetToolTip(Me.cmdChoosePic, "Select image. Note: I recommend resizing the image to under 400 pixels (longest "& _ 
                "side)")
        Me.cmdChoosePic.UseVisualStyleBackColor = true
        '
        'cmdExit
        '
        Me.cmdExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.cmdExit.AutoSize = true
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.Font = New System.Drawing.Font("Segoe UI", 10!)
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Location = New System.Drawing.Point(527, 393)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(79, 29)
        Me.cmdExit.TabIndex = 10
        Me.cmdExit.Text = "Exit"
        Me.ToolTip1.SetToolTip(Me.cmdExit, "Exit")
        Me.cmdExit.UseVisualStyleBackColor = true
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.FrameStats)
        Me.TabPage1.Controls.Add(Me.FrameInfo)
        Me.TabPage1.Location = New System.Drawing.Point(4, 26)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(597, 351)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Details"
        Me.ToolTip1.SetToolTip(Me.TabPage1, "Details")
        '
        'FrameStats
        '
        Me.FrameStats.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.FrameStats.BackColor = System.Drawing.SystemColors.Control
        Me.FrameStats.Controls.Add(Me.lblEarnings)
        Me.FrameStats.Controls.Add(Me.lblSubbed)
        Me.FrameStats.Controls.Add(Me.lblSoldTimes)
        Me.FrameStats.Controls.Add(Me.Label3)
        Me.FrameStats.Font = New System.Drawing.Font("Segoe UI", 10!)
        Me.FrameStats.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameStats.Location = New System.Drawing.Point(5, 281)
        Me.FrameStats.Name = "FrameStats"
        Me.FrameStats.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameStats.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameStats.Size = New System.Drawing.Size(586, 58)
        Me.FrameStats.TabIndex = 19
        Me.FrameStats.TabStop = false
        Me.FrameStats.Text = "Subs stats for this piece"
        '
        'lblEarnings
        '
        Me.lblEarnings.BackColor = System.Drawing.SystemColors.Control
        Me.lblEarnings.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEarnings.Font = New System.Drawing.Font("Segoe UI", 10!)
        Me.lblEarnings.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEarnings.Location = New System.Drawing.Point(290, 24)
        Me.lblEarnings.Name = "lblEarnings"
        Me.lblEarnings.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblEarnings.Size = New System.Drawing.Size(92, 19)
        Me.lblEarnings.TabIndex = 22
        Me.lblEarnings.Text = "Earnings:"
        '
        'lblSubbed
        '
        Me.lblSubbed.BackColor = System.Drawing.SystemColors.Control
        Me.lblSubbed.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSubbed.Font = New System.Drawing.Font("Segoe UI", 10!)
        Me.lblSubbed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSubbed.Location = New System.Drawing.Point(12, 24)
        Me.lblSubbed.Name = "lblSubbed"
        Me.lblSubbed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSubbed.Size = New System.Drawing.Size(104, 19)
        Me.lblSubbed.TabIndex = 21
        Me.lblSubbed.Text = "Subbed:"
        '
        'lblSoldTimes
        '
        Me.lblSoldTimes.BackColor = System.Drawing.SystemColors.Control
        Me.lblSoldTimes.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSoldTimes.Font = New System.Drawing.Font("Segoe UI", 10!)
        Me.lblSoldTimes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSoldTimes.Location = New System.Drawing.Point(137, 24)
        Me.lblSoldTimes.Name = "lblSoldTimes"
        Me.lblSoldTimes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSoldTimes.Size = New System.Drawing.Size(104, 19)
        Me.lblSoldTimes.TabIndex = 20
        Me.lblSoldTimes.Text = "Sold:"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 10!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(24, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(129, 17)
        Me.Label3.TabIndex = 17
        '
        'FrameInfo
        '
        Me.FrameInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.FrameInfo.BackColor = System.Drawing.SystemColors.Control
        Me.FrameInfo.Controls.Add(Me.ListView1)
        Me.FrameInfo.Controls.Add(Me.cmdAddSub)
        Me.FrameInfo.Controls.Add(Me.cmdDelSub)
        Me.FrameInfo.Controls.Add(Me.txtTitle)
        Me.FrameInfo.Controls.Add(Me.txtGenre)
        Me.FrameInfo.Controls.Add(Me.txtWords)
        Me.FrameInfo.Controls.Add(Me.chkTrunk)
        Me.FrameInfo.Controls.Add(Me.Label1)
        Me.FrameInfo.Controls.Add(Me.Label4)
        Me.FrameInfo.Controls.Add(Me.Label6)
        Me.FrameInfo.Font = New System.Drawing.Font("Segoe UI", 10!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.FrameInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameInfo.Location = New System.Drawing.Point(5, 6)
        Me.FrameInfo.Name = "FrameInfo"
        Me.FrameInfo.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameInfo.Size = New System.Drawing.Size(586, 269)
        Me.FrameInfo.TabIndex = 18
        Me.FrameInfo.TabStop = false
        '
        'ListView1
        '
        Me.ListView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.ListView1.BackColor = System.Drawing.SystemColors.Window
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colDate, Me.colText})
        Me.ListView1.Font = New System.Drawing.Font("Segoe UI", 10!)
        Me.ListView1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListView1.FullRowSelect = true
        Me.ListView1.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ListView1.HideSelection = false
        Me.ListView1.Location = New System.Drawing.Point(11, 83)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(563, 136)
        Me.ListView1.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ListView1.TabIndex = 16
        Me.ListView1.UseCompatibleStateImageBehavior = false
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'colDate
        '
        Me.colDate.Text = "Date"
        Me.colDate.Width = 500
        '
        'colText
        '
        Me.colText.Text = "Sub Details"
        '
        'cmdAddSub
        '
        Me.cmdAddSub.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.cmdAddSub.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAddSub.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAddSub.Font = New System.Drawing.Font("Segoe UI", 10!)
        Me.cmdAddSub.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAddSub.Location = New System.Drawing.Point(397, 233)
        Me.cmdAddSub.Name = "cmdAddSub"
        Me.cmdAddSub.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAddSub.Size = New System.Drawing.Size(174, 27)
        Me.cmdAddSub.TabIndex = 5
        Me.cmdAddSub.Text = "Add Submission"
        Me.ToolTip1.SetToolTip(Me.cmdAddSub, "Add new submission")
        Me.cmdAddSub.UseVisualStyleBackColor = true
        Me.cmdAddSub.Visible = false
        '
        'txtTitle
        '
        Me.txtTitle.AcceptsReturn = true
        Me.txtTitle.BackColor = System.Drawing.SystemColors.Window
        Me.txtTitle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTitle.Font = New System.Drawing.Font("Segoe UI", 10!)
        Me.txtTitle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTitle.Location = New System.Drawing.Point(61, 15)
        Me.txtTitle.MaxLength = 0
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTitle.Size = New System.Drawing.Size(415, 25)
        Me.txtTitle.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtTitle, "Title of work")
        '
        'txtGenre
        '
        Me.txtGenre.AcceptsReturn = true
        Me.txtGenre.BackColor = System.Drawing.SystemColors.Window
        Me.txtGenre.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtGenre.Font = New System.Drawing.Font("Segoe UI", 10!)
        Me.txtGenre.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtGenre.Location = New System.Drawing.Point(269, 47)
        Me.txtGenre.MaxLength = 0
        Me.txtGenre.Name = "txtGenre"
        Me.txtGenre.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtGenre.Size = New System.Drawing.Size(101, 25)
        Me.txtGenre.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtGenre, "Genre")
        '
        'txtWords
        '
        Me.txtWords.AcceptsReturn = true
        Me.txtWords.BackColor = System.Drawing.SystemColors.Window
        Me.txtWords.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtWords.Font = New System.Drawing.Font("Segoe UI", 10!)
        Me.txtWords.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtWords.Location = New System.Drawing.Point(61, 47)
        Me.txtWords.MaxLength = 0
        Me.txtWords.Name = "txtWords"
        Me.txtWords.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtWords.Size = New System.Drawing.Size(73, 25)
        Me.txtWords.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtWords, "Word count")
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 10!)
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(21, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(37, 19)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "Title:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.AutoSize = true
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 10!)
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(140, 51)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(110, 19)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "Genre/Category:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.AutoSize = true
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 10!)
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(8, 51)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(51, 19)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Words:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.FrameComments)
        Me.TabPage2.Controls.Add(Me.FrameDesc)
        Me.TabPage2.Location = New System.Drawing.Point(4, 26)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(597, 351)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Description && Comments"
        Me.ToolTip1.SetToolTip(Me.TabPage2, "Description and comments")
        '
        'FrameComments
        '
        Me.FrameComments.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.FrameComments.BackColor = System.Drawing.SystemColors.Control
        Me.FrameComments.Controls.Add(Me.txtComments)
        Me.FrameComments.Font = New System.Drawing.Font("Segoe UI", 10!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.FrameComments.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameComments.Location = New System.Drawing.Point(14, 165)
        Me.FrameComments.Name = "FrameComments"
        Me.FrameComments.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameComments.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameComments.Size = New System.Drawing.Size(554, 177)
        Me.FrameComments.TabIndex = 21
        Me.FrameComments.TabStop = false
        Me.FrameComments.Text = "Comments"
        '
        'FrameDesc
        '
        Me.FrameDesc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.FrameDesc.BackColor = System.Drawing.SystemColors.Control
        Me.FrameDesc.Controls.Add(Me.txtDescription)
        Me.FrameDesc.Font = New System.Drawing.Font("Segoe UI", 10!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.FrameDesc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameDesc.Location = New System.Drawing.Point(14, 8)
        Me.FrameDesc.Name = "FrameDesc"
        Me.FrameDesc.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameDesc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameDesc.Size = New System.Drawing.Size(554, 153)
        Me.FrameDesc.TabIndex = 20
        Me.FrameDesc.TabStop = false
        Me.FrameDesc.Text = "Description:"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Label5)
        Me.TabPage3.Controls.Add(Me.Label2)
        Me.TabPage3.Controls.Add(Me.cmdOpenFile)
        Me.TabPage3.Controls.Add(Me.txtFilename)
        Me.TabPage3.Location = New System.Drawing.Point(4, 26)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(597, 351)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "File"
        Me.ToolTip1.SetToolTip(Me.TabPage3, "Filename")
        Me.TabPage3.UseVisualStyleBackColor = true
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(15, 141)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(413, 45)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "If you move, rename or delete the original file, you'll have to update the filena"& _ 
    "me above manually"
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.Location = New System.Drawing.Point(15, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(336, 19)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Optional - include the full path + filename to your file"
        '
        'txtFilename
        '
        Me.txtFilename.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.txtFilename.Location = New System.Drawing.Point(18, 82)
        Me.txtFilename.Name = "txtFilename"
        Me.txtFilename.Size = New System.Drawing.Size(558, 25)
        Me.txtFilename.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtFilename, "Filename")
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Size = New System.Drawing.Size(605, 381)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Font = New System.Drawing.Font("Segoe UI", 10!)
        Me.TabControl1.Location = New System.Drawing.Point(4, 7)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.TabIndex = 24
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.Panel2)
        Me.TabPage4.Controls.Add(Me.Panel1)
        Me.TabPage4.Location = New System.Drawing.Point(4, 26)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(6)
        Me.TabPage4.Size = New System.Drawing.Size(597, 351)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Thumbnail"
        Me.TabPage4.ToolTipText = "Thumbnail"
        Me.TabPage4.UseVisualStyleBackColor = true
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.picThumbnail)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(6, 6)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(585, 305)
        Me.Panel2.TabIndex = 3
        '
        'picThumbnail
        '
        Me.picThumbnail.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.picThumbnail.Location = New System.Drawing.Point(346, 18)
        Me.picThumbnail.Name = "picThumbnail"
        Me.picThumbnail.Size = New System.Drawing.Size(220, 267)
        Me.picThumbnail.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picThumbnail.TabIndex = 0
        Me.picThumbnail.TabStop = false
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.cmdChoosePic)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(6, 311)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(585, 34)
        Me.Panel1.TabIndex = 2
        '
        'Label7
        '
        Me.Label7.AutoSize = true
        Me.Label7.Location = New System.Drawing.Point(112, 9)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(356, 19)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Select an image file (Will be copied to your project folder)"
        '
        'frmWork
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7!, 17!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(619, 429)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.TabControl1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = true
        Me.Font = New System.Drawing.Font("Segoe UI", 10!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = false
        Me.MinimumSize = New System.Drawing.Size(532, 463)
        Me.Name = "frmWork"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Work Details"
        Me.TabPage1.ResumeLayout(false)
        Me.FrameStats.ResumeLayout(false)
        Me.FrameInfo.ResumeLayout(false)
        Me.FrameInfo.PerformLayout
        Me.TabPage2.ResumeLayout(false)
        Me.FrameComments.ResumeLayout(false)
        Me.FrameComments.PerformLayout
        Me.FrameDesc.ResumeLayout(false)
        Me.FrameDesc.PerformLayout
        Me.TabPage3.ResumeLayout(false)
        Me.TabPage3.PerformLayout
        Me.TabControl1.ResumeLayout(false)
        Me.TabPage4.ResumeLayout(false)
        Me.Panel2.ResumeLayout(false)
        CType(Me.picThumbnail,System.ComponentModel.ISupportInitialize).EndInit
        Me.Panel1.ResumeLayout(false)
        Me.Panel1.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Public WithEvents FrameInfo As GroupBox
    Public WithEvents cmdAddSub As Button
    Public WithEvents cmdDelSub As Button
    Public WithEvents txtTitle As TextBox
    Public WithEvents txtGenre As TextBox
    Public WithEvents txtWords As TextBox
    Public WithEvents chkTrunk As CheckBox
    Public WithEvents Label1 As Label
    Public WithEvents Label4 As Label
    Public WithEvents Label6 As Label
    Friend WithEvents TabPage2 As TabPage
    Public WithEvents FrameStats As GroupBox
    Public WithEvents lblEarnings As Label
    Public WithEvents lblSubbed As Label
    Public WithEvents lblSoldTimes As Label
    Public WithEvents Label3 As Label
    Public WithEvents FrameComments As GroupBox
    Public WithEvents txtComments As TextBox
    Public WithEvents FrameDesc As GroupBox
    Public WithEvents txtDescription As TextBox
    Public WithEvents ListView1 As ListView
    Public WithEvents colDate As ColumnHeader
    Friend WithEvents colText As ColumnHeader
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents cmdOpenFile As Button
    Friend WithEvents txtFilename As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents picThumbnail As PictureBox
    Friend WithEvents cmdChoosePic As Button
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label7 As Label
End Class
