<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSubEntry
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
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
	Public WithEvents txtComments As System.Windows.Forms.TextBox
	Public WithEvents FrameComments As System.Windows.Forms.GroupBox
	Public WithEvents txtPayment As System.Windows.Forms.TextBox
	Public WithEvents chkSale As System.Windows.Forms.CheckBox
	Public WithEvents chkPublished As System.Windows.Forms.CheckBox
	Public WithEvents lblPayment As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents cmbMarkets As System.Windows.Forms.ComboBox
	Public WithEvents cmbWorkTitle As System.Windows.Forms.ComboBox
	Public WithEvents cmdAddStory As System.Windows.Forms.Button
	Public WithEvents cmdAddMarket As System.Windows.Forms.Button
	Public WithEvents chkResponse As System.Windows.Forms.CheckBox
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents lblDt2 As System.Windows.Forms.Label
	Public WithEvents lblSubDate As System.Windows.Forms.Label
	Public WithEvents lblResponseDate As System.Windows.Forms.Label
	Public WithEvents FrameMain As System.Windows.Forms.GroupBox
	Public WithEvents cmdSave As System.Windows.Forms.Button
	Public WithEvents cmdExit As System.Windows.Forms.Button
	Public WithEvents Label4 As System.Windows.Forms.Label
#End Region
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.txtPayment = New System.Windows.Forms.TextBox()
		Me.lblSubDate = New System.Windows.Forms.Label()
		Me.lblResponseDate = New System.Windows.Forms.Label()
		Me.cmdSave = New System.Windows.Forms.Button()
		Me.txtComments = New System.Windows.Forms.TextBox()
		Me.chkSale = New System.Windows.Forms.CheckBox()
		Me.chkPublished = New System.Windows.Forms.CheckBox()
		Me.cmbMarkets = New System.Windows.Forms.ComboBox()
		Me.cmbWorkTitle = New System.Windows.Forms.ComboBox()
		Me.cmdAddStory = New System.Windows.Forms.Button()
		Me.cmdAddMarket = New System.Windows.Forms.Button()
		Me.chkResponse = New System.Windows.Forms.CheckBox()
		Me.FrameMain = New System.Windows.Forms.GroupBox()
		Me.FrameComments = New System.Windows.Forms.GroupBox()
		Me.Frame2 = New System.Windows.Forms.GroupBox()
		Me.lblPayment = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.lblDt2 = New System.Windows.Forms.Label()
		Me.cmdExit = New System.Windows.Forms.Button()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.FrameMain.SuspendLayout()
		Me.FrameComments.SuspendLayout()
		Me.Frame2.SuspendLayout()
		Me.SuspendLayout()
		'
		'txtPayment
		'
		Me.txtPayment.AcceptsReturn = True
		Me.txtPayment.BackColor = System.Drawing.SystemColors.Window
		Me.txtPayment.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtPayment.Font = New System.Drawing.Font("Segoe UI", 10.0!)
		Me.txtPayment.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtPayment.Location = New System.Drawing.Point(319, 14)
		Me.txtPayment.MaxLength = 0
		Me.txtPayment.Name = "txtPayment"
		Me.txtPayment.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtPayment.Size = New System.Drawing.Size(72, 25)
		Me.txtPayment.TabIndex = 17
		Me.txtPayment.Text = "0.00"
		Me.txtPayment.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.ToolTip1.SetToolTip(Me.txtPayment, "Payment. Don't prefix the value with currency symbols. E.g. $50 is not valid, use" &
		" 50 instead")
		'
		'lblSubDate
		'
		Me.lblSubDate.BackColor = System.Drawing.SystemColors.Window
		Me.lblSubDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblSubDate.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblSubDate.Font = New System.Drawing.Font("Segoe UI", 10.0!)
		Me.lblSubDate.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblSubDate.Location = New System.Drawing.Point(91, 132)
		Me.lblSubDate.Name = "lblSubDate"
		Me.lblSubDate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblSubDate.Size = New System.Drawing.Size(93, 24)
		Me.lblSubDate.TabIndex = 9
		Me.lblSubDate.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.ToolTip1.SetToolTip(Me.lblSubDate, "Date for this submission")
		'
		'lblResponseDate
		'
		Me.lblResponseDate.BackColor = System.Drawing.SystemColors.Window
		Me.lblResponseDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblResponseDate.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblResponseDate.Font = New System.Drawing.Font("Segoe UI", 10.0!)
		Me.lblResponseDate.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblResponseDate.Location = New System.Drawing.Point(404, 133)
		Me.lblResponseDate.Name = "lblResponseDate"
		Me.lblResponseDate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblResponseDate.Size = New System.Drawing.Size(93, 24)
		Me.lblResponseDate.TabIndex = 8
		Me.lblResponseDate.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.ToolTip1.SetToolTip(Me.lblResponseDate, "Date of response")
		Me.lblResponseDate.Visible = False
		'
		'cmdSave
		'
		Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdSave.BackColor = System.Drawing.SystemColors.Control
		Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSave.Font = New System.Drawing.Font("Segoe UI", 10.0!)
		Me.cmdSave.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSave.Location = New System.Drawing.Point(523, 495)
		Me.cmdSave.Name = "cmdSave"
		Me.cmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSave.Size = New System.Drawing.Size(80, 32)
		Me.cmdSave.TabIndex = 0
		Me.cmdSave.Text = "Save"
		Me.ToolTip1.SetToolTip(Me.cmdSave, "Save & Exit")
		Me.cmdSave.UseVisualStyleBackColor = True
		Me.cmdSave.Visible = False
		'
		'txtComments
		'
		Me.txtComments.AcceptsReturn = True
		Me.txtComments.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
			Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtComments.BackColor = System.Drawing.SystemColors.Window
		Me.txtComments.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtComments.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtComments.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtComments.Location = New System.Drawing.Point(12, 23)
		Me.txtComments.MaxLength = 0
		Me.txtComments.Multiline = True
		Me.txtComments.Name = "txtComments"
		Me.txtComments.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtComments.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.txtComments.Size = New System.Drawing.Size(455, 282)
		Me.txtComments.TabIndex = 20
		Me.ToolTip1.SetToolTip(Me.txtComments, "Comments")
		'
		'chkSale
		'
		Me.chkSale.AutoSize = True
		Me.chkSale.BackColor = System.Drawing.SystemColors.Control
		Me.chkSale.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.chkSale.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkSale.Font = New System.Drawing.Font("Segoe UI", 10.0!)
		Me.chkSale.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkSale.Location = New System.Drawing.Point(20, 17)
		Me.chkSale.Name = "chkSale"
		Me.chkSale.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkSale.Size = New System.Drawing.Size(54, 23)
		Me.chkSale.TabIndex = 16
		Me.chkSale.Text = "Sold"
		Me.ToolTip1.SetToolTip(Me.chkSale, "Sold")
		Me.chkSale.UseVisualStyleBackColor = True
		'
		'chkPublished
		'
		Me.chkPublished.AutoSize = True
		Me.chkPublished.BackColor = System.Drawing.SystemColors.Control
		Me.chkPublished.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.chkPublished.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkPublished.Font = New System.Drawing.Font("Segoe UI", 10.0!)
		Me.chkPublished.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkPublished.Location = New System.Drawing.Point(127, 17)
		Me.chkPublished.Name = "chkPublished"
		Me.chkPublished.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkPublished.Size = New System.Drawing.Size(87, 23)
		Me.chkPublished.TabIndex = 15
		Me.chkPublished.Text = "Published"
		Me.ToolTip1.SetToolTip(Me.chkPublished, "Published")
		Me.chkPublished.UseVisualStyleBackColor = True
		'
		'cmbMarkets
		'
		Me.cmbMarkets.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmbMarkets.BackColor = System.Drawing.SystemColors.Window
		Me.cmbMarkets.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbMarkets.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbMarkets.Font = New System.Drawing.Font("Segoe UI", 10.0!)
		Me.cmbMarkets.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbMarkets.Location = New System.Drawing.Point(86, 54)
		Me.cmbMarkets.Name = "cmbMarkets"
		Me.cmbMarkets.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbMarkets.Size = New System.Drawing.Size(331, 25)
		Me.cmbMarkets.Sorted = True
		Me.cmbMarkets.TabIndex = 7
		Me.ToolTip1.SetToolTip(Me.cmbMarkets, "Submission")
		'
		'cmbWorkTitle
		'
		Me.cmbWorkTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmbWorkTitle.BackColor = System.Drawing.SystemColors.Window
		Me.cmbWorkTitle.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbWorkTitle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbWorkTitle.Font = New System.Drawing.Font("Segoe UI", 10.0!)
		Me.cmbWorkTitle.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbWorkTitle.Location = New System.Drawing.Point(86, 18)
		Me.cmbWorkTitle.Name = "cmbWorkTitle"
		Me.cmbWorkTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbWorkTitle.Size = New System.Drawing.Size(331, 25)
		Me.cmbWorkTitle.Sorted = True
		Me.cmbWorkTitle.TabIndex = 6
		Me.ToolTip1.SetToolTip(Me.cmbWorkTitle, "Title")
		'
		'cmdAddStory
		'
		Me.cmdAddStory.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdAddStory.AutoSize = True
		Me.cmdAddStory.BackColor = System.Drawing.SystemColors.Control
		Me.cmdAddStory.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdAddStory.Font = New System.Drawing.Font("Segoe UI", 10.0!)
		Me.cmdAddStory.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdAddStory.Location = New System.Drawing.Point(421, 17)
		Me.cmdAddStory.Name = "cmdAddStory"
		Me.cmdAddStory.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdAddStory.Size = New System.Drawing.Size(75, 29)
		Me.cmdAddStory.TabIndex = 5
		Me.cmdAddStory.Text = "Add New"
		Me.ToolTip1.SetToolTip(Me.cmdAddStory, "Add new title")
		Me.cmdAddStory.UseVisualStyleBackColor = True
		'
		'cmdAddMarket
		'
		Me.cmdAddMarket.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdAddMarket.AutoSize = True
		Me.cmdAddMarket.BackColor = System.Drawing.SystemColors.Control
		Me.cmdAddMarket.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdAddMarket.Font = New System.Drawing.Font("Segoe UI", 10.0!)
		Me.cmdAddMarket.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdAddMarket.Location = New System.Drawing.Point(421, 53)
		Me.cmdAddMarket.Name = "cmdAddMarket"
		Me.cmdAddMarket.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdAddMarket.Size = New System.Drawing.Size(75, 29)
		Me.cmdAddMarket.TabIndex = 4
		Me.cmdAddMarket.Text = "Add New"
		Me.ToolTip1.SetToolTip(Me.cmdAddMarket, "Add new submission")
		Me.cmdAddMarket.UseVisualStyleBackColor = True
		'
		'chkResponse
		'
		Me.chkResponse.AutoSize = True
		Me.chkResponse.BackColor = System.Drawing.SystemColors.Control
		Me.chkResponse.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.chkResponse.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkResponse.Font = New System.Drawing.Font("Segoe UI", 10.0!)
		Me.chkResponse.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkResponse.Location = New System.Drawing.Point(213, 133)
		Me.chkResponse.Name = "chkResponse"
		Me.chkResponse.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkResponse.Size = New System.Drawing.Size(92, 23)
		Me.chkResponse.TabIndex = 3
		Me.chkResponse.Text = "Response?"
		Me.ToolTip1.SetToolTip(Me.chkResponse, "Was there a response?")
		Me.chkResponse.UseVisualStyleBackColor = True
		'
		'FrameMain
		'
		Me.FrameMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
			Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.FrameMain.BackColor = System.Drawing.SystemColors.Control
		Me.FrameMain.Controls.Add(Me.FrameComments)
		Me.FrameMain.Controls.Add(Me.Frame2)
		Me.FrameMain.Controls.Add(Me.cmbMarkets)
		Me.FrameMain.Controls.Add(Me.cmbWorkTitle)
		Me.FrameMain.Controls.Add(Me.cmdAddStory)
		Me.FrameMain.Controls.Add(Me.cmdAddMarket)
		Me.FrameMain.Controls.Add(Me.chkResponse)
		Me.FrameMain.Controls.Add(Me.Label4)
		Me.FrameMain.Controls.Add(Me.Label1)
		Me.FrameMain.Controls.Add(Me.Label2)
		Me.FrameMain.Controls.Add(Me.Label3)
		Me.FrameMain.Controls.Add(Me.lblDt2)
		Me.FrameMain.Controls.Add(Me.lblSubDate)
		Me.FrameMain.Controls.Add(Me.lblResponseDate)
		Me.FrameMain.Font = New System.Drawing.Font("Segoe UI", 10.0!)
		Me.FrameMain.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FrameMain.Location = New System.Drawing.Point(8, 9)
		Me.FrameMain.Name = "FrameMain"
		Me.FrameMain.Padding = New System.Windows.Forms.Padding(0)
		Me.FrameMain.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrameMain.Size = New System.Drawing.Size(509, 570)
		Me.FrameMain.TabIndex = 2
		Me.FrameMain.TabStop = False
		'
		'FrameComments
		'
		Me.FrameComments.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
			Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.FrameComments.BackColor = System.Drawing.SystemColors.Control
		Me.FrameComments.Controls.Add(Me.txtComments)
		Me.FrameComments.Font = New System.Drawing.Font("Segoe UI", 10.0!)
		Me.FrameComments.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FrameComments.Location = New System.Drawing.Point(12, 242)
		Me.FrameComments.Name = "FrameComments"
		Me.FrameComments.Padding = New System.Windows.Forms.Padding(0)
		Me.FrameComments.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrameComments.Size = New System.Drawing.Size(481, 316)
		Me.FrameComments.TabIndex = 19
		Me.FrameComments.TabStop = False
		Me.FrameComments.Text = "Comments and/or feedback"
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.SystemColors.Control
		Me.Frame2.Controls.Add(Me.txtPayment)
		Me.Frame2.Controls.Add(Me.chkSale)
		Me.Frame2.Controls.Add(Me.chkPublished)
		Me.Frame2.Controls.Add(Me.lblPayment)
		Me.Frame2.Font = New System.Drawing.Font("Segoe UI", 10.0!)
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(21, 172)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(426, 46)
		Me.Frame2.TabIndex = 14
		Me.Frame2.TabStop = False
		Me.Frame2.Visible = False
		'
		'lblPayment
		'
		Me.lblPayment.AutoSize = True
		Me.lblPayment.BackColor = System.Drawing.SystemColors.Control
		Me.lblPayment.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblPayment.Font = New System.Drawing.Font("Segoe UI", 10.0!)
		Me.lblPayment.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblPayment.Location = New System.Drawing.Point(246, 18)
		Me.lblPayment.Name = "lblPayment"
		Me.lblPayment.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblPayment.Size = New System.Drawing.Size(66, 19)
		Me.lblPayment.TabIndex = 18
		Me.lblPayment.Text = "Payment:"
		Me.lblPayment.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Segoe UI", 10.0!)
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(10, 135)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(72, 19)
		Me.Label1.TabIndex = 13
		Me.Label1.Text = "Date Sent:"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("Segoe UI", 10.0!)
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(18, 59)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(57, 19)
		Me.Label2.TabIndex = 12
		Me.Label2.Text = "Sent To:"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font("Segoe UI", 10.0!)
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(36, 23)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(37, 19)
		Me.Label3.TabIndex = 11
		Me.Label3.Text = "Title:"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'lblDt2
		'
		Me.lblDt2.AutoSize = True
		Me.lblDt2.BackColor = System.Drawing.SystemColors.Control
		Me.lblDt2.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblDt2.Font = New System.Drawing.Font("Segoe UI", 10.0!)
		Me.lblDt2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblDt2.Location = New System.Drawing.Point(354, 135)
		Me.lblDt2.Name = "lblDt2"
		Me.lblDt2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblDt2.Size = New System.Drawing.Size(41, 19)
		Me.lblDt2.TabIndex = 10
		Me.lblDt2.Text = "Date:"
		Me.lblDt2.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.lblDt2.Visible = False
		'
		'cmdExit
		'
		Me.cmdExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
		Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdExit.Font = New System.Drawing.Font("Segoe UI", 10.0!)
		Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdExit.Location = New System.Drawing.Point(523, 546)
		Me.cmdExit.Name = "cmdExit"
		Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdExit.Size = New System.Drawing.Size(80, 33)
		Me.cmdExit.TabIndex = 1
		Me.cmdExit.Text = "Exit"
		Me.cmdExit.UseVisualStyleBackColor = True
		'
		'Label4
		'
		Me.Label4.AutoSize = True
		Me.Label4.BackColor = System.Drawing.SystemColors.Control
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.Font = New System.Drawing.Font("Segoe UI", 10.0!)
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(100, 82)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(176, 19)
		Me.Label4.TabIndex = 13
		Me.Label4.Text = "* = has existing submission"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'frmSubEntry
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(611, 593)
		Me.Controls.Add(Me.FrameMain)
		Me.Controls.Add(Me.cmdSave)
		Me.Controls.Add(Me.cmdExit)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.DoubleBuffered = True
		Me.Font = New System.Drawing.Font("Segoe UI", 10.0!)
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MinimumSize = New System.Drawing.Size(619, 572)
		Me.Name = "frmSubEntry"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Submission Details"
		Me.FrameMain.ResumeLayout(False)
		Me.FrameMain.PerformLayout()
		Me.FrameComments.ResumeLayout(False)
		Me.FrameComments.PerformLayout()
		Me.Frame2.ResumeLayout(False)
		Me.Frame2.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
End Class
