<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
	Public WithEvents txtItem As System.Windows.Forms.TextBox
	Public WithEvents txtLentTo As System.Windows.Forms.TextBox
	Public WithEvents cmdUpdate As System.Windows.Forms.Button
	Public WithEvents txtPhone As System.Windows.Forms.TextBox
	Public WithEvents txtAddress As System.Windows.Forms.TextBox
	Public WithEvents cmdDelete As System.Windows.Forms.Button
	Public WithEvents _Label1_0 As System.Windows.Forms.Label
	Public WithEvents _Label1_1 As System.Windows.Forms.Label
	Public WithEvents _Label1_2 As System.Windows.Forms.Label
	Public WithEvents lblDate As System.Windows.Forms.Label
	Public WithEvents _Label1_3 As System.Windows.Forms.Label
	Public WithEvents _lblPh_4 As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents TimerUpdate As System.Windows.Forms.Timer
	Public WithEvents _ListView1_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
	Public WithEvents _ListView1_ColumnHeader_2 As System.Windows.Forms.ColumnHeader
	Public WithEvents _ListView1_ColumnHeader_3 As System.Windows.Forms.ColumnHeader
	Public WithEvents _ListView1_ColumnHeader_4 As System.Windows.Forms.ColumnHeader
	Public WithEvents _ListView1_ColumnHeader_5 As System.Windows.Forms.ColumnHeader
	Public WithEvents ListView1 As System.Windows.Forms.ListView
	Public WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuAbout As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.cmdDelete = New System.Windows.Forms.Button
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me.cmdNew = New System.Windows.Forms.Button
		Me.txtItem = New System.Windows.Forms.TextBox
		Me.txtLentTo = New System.Windows.Forms.TextBox
		Me.cmdUpdate = New System.Windows.Forms.Button
		Me.txtPhone = New System.Windows.Forms.TextBox
		Me.txtAddress = New System.Windows.Forms.TextBox
		Me._Label1_0 = New System.Windows.Forms.Label
		Me._Label1_1 = New System.Windows.Forms.Label
		Me._Label1_2 = New System.Windows.Forms.Label
		Me.lblDate = New System.Windows.Forms.Label
		Me._Label1_3 = New System.Windows.Forms.Label
		Me._lblPh_4 = New System.Windows.Forms.Label
		Me.TimerUpdate = New System.Windows.Forms.Timer(Me.components)
		Me.ListView1 = New System.Windows.Forms.ListView
		Me._ListView1_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader
		Me._ListView1_ColumnHeader_2 = New System.Windows.Forms.ColumnHeader
		Me._ListView1_ColumnHeader_3 = New System.Windows.Forms.ColumnHeader
		Me._ListView1_ColumnHeader_4 = New System.Windows.Forms.ColumnHeader
		Me._ListView1_ColumnHeader_5 = New System.Windows.Forms.ColumnHeader
		Me.MainMenu1 = New System.Windows.Forms.MenuStrip
		Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
		Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.ImportVersion1DataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.DebugToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.ViewLogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.CheckForBetaUpdateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.RegisterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem
		Me.CheckForUpdateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
		Me.YLend2HomePageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
		Me.tssStatus = New System.Windows.Forms.ToolStripStatusLabel
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
		Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
		Me.Frame2.SuspendLayout()
		Me.MainMenu1.SuspendLayout()
		Me.StatusStrip1.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.SuspendLayout()
		'
		'cmdDelete
		'
		Me.cmdDelete.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
		Me.cmdDelete.BackColor = System.Drawing.SystemColors.Control
		Me.cmdDelete.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdDelete.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdDelete.Location = New System.Drawing.Point(534, 22)
		Me.cmdDelete.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
		Me.cmdDelete.Name = "cmdDelete"
		Me.cmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdDelete.Size = New System.Drawing.Size(77, 31)
		Me.cmdDelete.TabIndex = 3
		Me.cmdDelete.Text = "Delete"
		Me.ToolTip1.SetToolTip(Me.cmdDelete, "Deletes the selected loan item")
		Me.cmdDelete.UseVisualStyleBackColor = True
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.SystemColors.Control
		Me.Frame2.Controls.Add(Me.cmdNew)
		Me.Frame2.Controls.Add(Me.txtItem)
		Me.Frame2.Controls.Add(Me.txtLentTo)
		Me.Frame2.Controls.Add(Me.cmdUpdate)
		Me.Frame2.Controls.Add(Me.txtPhone)
		Me.Frame2.Controls.Add(Me.txtAddress)
		Me.Frame2.Controls.Add(Me.cmdDelete)
		Me.Frame2.Controls.Add(Me._Label1_0)
		Me.Frame2.Controls.Add(Me._Label1_1)
		Me.Frame2.Controls.Add(Me._Label1_2)
		Me.Frame2.Controls.Add(Me.lblDate)
		Me.Frame2.Controls.Add(Me._Label1_3)
		Me.Frame2.Controls.Add(Me._lblPh_4)
		Me.Frame2.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(0, 333)
		Me.Frame2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(647, 133)
		Me.Frame2.TabIndex = 1
		Me.Frame2.TabStop = False
		'
		'cmdNew
		'
		Me.cmdNew.Location = New System.Drawing.Point(404, 22)
		Me.cmdNew.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
		Me.cmdNew.Name = "cmdNew"
		Me.cmdNew.Size = New System.Drawing.Size(51, 31)
		Me.cmdNew.TabIndex = 15
		Me.cmdNew.Text = "New"
		Me.cmdNew.UseVisualStyleBackColor = True
		'
		'txtItem
		'
		Me.txtItem.AcceptsReturn = True
		Me.txtItem.BackColor = System.Drawing.SystemColors.Window
		Me.txtItem.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtItem.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtItem.Location = New System.Drawing.Point(68, 26)
		Me.txtItem.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
		Me.txtItem.MaxLength = 0
		Me.txtItem.Name = "txtItem"
		Me.txtItem.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtItem.Size = New System.Drawing.Size(331, 25)
		Me.txtItem.TabIndex = 8
		'
		'txtLentTo
		'
		Me.txtLentTo.AcceptsReturn = True
		Me.txtLentTo.BackColor = System.Drawing.SystemColors.Window
		Me.txtLentTo.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtLentTo.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtLentTo.Location = New System.Drawing.Point(272, 60)
		Me.txtLentTo.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
		Me.txtLentTo.MaxLength = 0
		Me.txtLentTo.Name = "txtLentTo"
		Me.txtLentTo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtLentTo.Size = New System.Drawing.Size(115, 25)
		Me.txtLentTo.TabIndex = 7
		'
		'cmdUpdate
		'
		Me.cmdUpdate.BackColor = System.Drawing.SystemColors.Control
		Me.cmdUpdate.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdUpdate.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdUpdate.Location = New System.Drawing.Point(460, 22)
		Me.cmdUpdate.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
		Me.cmdUpdate.Name = "cmdUpdate"
		Me.cmdUpdate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdUpdate.Size = New System.Drawing.Size(68, 31)
		Me.cmdUpdate.TabIndex = 6
		Me.cmdUpdate.Text = "Update"
		Me.cmdUpdate.UseVisualStyleBackColor = True
		'
		'txtPhone
		'
		Me.txtPhone.AcceptsReturn = True
		Me.txtPhone.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtPhone.BackColor = System.Drawing.SystemColors.Window
		Me.txtPhone.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtPhone.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtPhone.Location = New System.Drawing.Point(444, 60)
		Me.txtPhone.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
		Me.txtPhone.MaxLength = 0
		Me.txtPhone.Name = "txtPhone"
		Me.txtPhone.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtPhone.Size = New System.Drawing.Size(189, 25)
		Me.txtPhone.TabIndex = 5
		'
		'txtAddress
		'
		Me.txtAddress.AcceptsReturn = True
		Me.txtAddress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtAddress.BackColor = System.Drawing.SystemColors.Window
		Me.txtAddress.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtAddress.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtAddress.Location = New System.Drawing.Point(68, 97)
		Me.txtAddress.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
		Me.txtAddress.MaxLength = 0
		Me.txtAddress.Name = "txtAddress"
		Me.txtAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtAddress.Size = New System.Drawing.Size(566, 25)
		Me.txtAddress.TabIndex = 4
		'
		'_Label1_0
		'
		Me._Label1_0.AutoSize = True
		Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_0.Location = New System.Drawing.Point(23, 64)
		Me._Label1_0.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me._Label1_0.Name = "_Label1_0"
		Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_0.Size = New System.Drawing.Size(41, 19)
		Me._Label1_0.TabIndex = 14
		Me._Label1_0.Text = "Date:"
		Me._Label1_0.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_Label1_1
		'
		Me._Label1_1.AutoSize = True
		Me._Label1_1.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_1.Location = New System.Drawing.Point(27, 29)
		Me._Label1_1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me._Label1_1.Name = "_Label1_1"
		Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_1.Size = New System.Drawing.Size(40, 19)
		Me._Label1_1.TabIndex = 13
		Me._Label1_1.Text = "Item:"
		Me._Label1_1.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_Label1_2
		'
		Me._Label1_2.AutoSize = True
		Me._Label1_2.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_2.Location = New System.Drawing.Point(212, 64)
		Me._Label1_2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me._Label1_2.Name = "_Label1_2"
		Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_2.Size = New System.Drawing.Size(57, 19)
		Me._Label1_2.TabIndex = 12
		Me._Label1_2.Text = "Lent To:"
		Me._Label1_2.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'lblDate
		'
		Me.lblDate.BackColor = System.Drawing.SystemColors.Window
		Me.lblDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblDate.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblDate.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblDate.Location = New System.Drawing.Point(68, 63)
		Me.lblDate.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me.lblDate.Name = "lblDate"
		Me.lblDate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblDate.Size = New System.Drawing.Size(140, 24)
		Me.lblDate.TabIndex = 11
		Me.lblDate.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_Label1_3
		'
		Me._Label1_3.AutoSize = True
		Me._Label1_3.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_3.Location = New System.Drawing.Point(6, 101)
		Me._Label1_3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me._Label1_3.Name = "_Label1_3"
		Me._Label1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_3.Size = New System.Drawing.Size(61, 19)
		Me._Label1_3.TabIndex = 10
		Me._Label1_3.Text = "Address:"
		Me._Label1_3.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_lblPh_4
		'
		Me._lblPh_4.AutoSize = True
		Me._lblPh_4.BackColor = System.Drawing.SystemColors.Control
		Me._lblPh_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblPh_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblPh_4.Location = New System.Drawing.Point(392, 64)
		Me._lblPh_4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
		Me._lblPh_4.Name = "_lblPh_4"
		Me._lblPh_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblPh_4.Size = New System.Drawing.Size(51, 19)
		Me._lblPh_4.TabIndex = 9
		Me._lblPh_4.Text = "Phone:"
		Me._lblPh_4.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'TimerUpdate
		'
		Me.TimerUpdate.Interval = 5000
		'
		'ListView1
		'
		Me.ListView1.BackColor = System.Drawing.SystemColors.Window
		Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._ListView1_ColumnHeader_1, Me._ListView1_ColumnHeader_2, Me._ListView1_ColumnHeader_3, Me._ListView1_ColumnHeader_4, Me._ListView1_ColumnHeader_5})
		Me.ListView1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ListView1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ListView1.FullRowSelect = True
		Me.ListView1.Location = New System.Drawing.Point(3, 4)
		Me.ListView1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
		Me.ListView1.Name = "ListView1"
		Me.ListView1.Size = New System.Drawing.Size(641, 292)
		Me.ListView1.TabIndex = 0
		Me.ListView1.UseCompatibleStateImageBehavior = False
		Me.ListView1.View = System.Windows.Forms.View.Details
		'
		'_ListView1_ColumnHeader_1
		'
		Me._ListView1_ColumnHeader_1.Text = "Date"
		Me._ListView1_ColumnHeader_1.Width = 99
		'
		'_ListView1_ColumnHeader_2
		'
		Me._ListView1_ColumnHeader_2.Text = "Lent To"
		Me._ListView1_ColumnHeader_2.Width = 116
		'
		'_ListView1_ColumnHeader_3
		'
		Me._ListView1_ColumnHeader_3.Text = "Item"
		Me._ListView1_ColumnHeader_3.Width = 319
		'
		'_ListView1_ColumnHeader_4
		'
		Me._ListView1_ColumnHeader_4.Text = "Phone"
		Me._ListView1_ColumnHeader_4.Width = 133
		'
		'_ListView1_ColumnHeader_5
		'
		Me._ListView1_ColumnHeader_5.Text = "Address"
		Me._ListView1_ColumnHeader_5.Width = 287
		'
		'MainMenu1
		'
		Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.ToolsToolStripMenuItem, Me.mnuHelp})
		Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
		Me.MainMenu1.Name = "MainMenu1"
		Me.MainMenu1.Padding = New System.Windows.Forms.Padding(5, 3, 0, 3)
		Me.MainMenu1.Size = New System.Drawing.Size(647, 33)
		Me.MainMenu1.TabIndex = 2
		'
		'mnuFile
		'
		Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPrint, Me.ToolStripSeparator2, Me.ExitToolStripMenuItem})
		Me.mnuFile.Name = "mnuFile"
		Me.mnuFile.Size = New System.Drawing.Size(47, 27)
		Me.mnuFile.Text = "File"
		'
		'mnuPrint
		'
		Me.mnuPrint.Name = "mnuPrint"
		Me.mnuPrint.Size = New System.Drawing.Size(146, 28)
		Me.mnuPrint.Text = "Print List"
		'
		'ToolStripSeparator2
		'
		Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
		Me.ToolStripSeparator2.Size = New System.Drawing.Size(143, 6)
		'
		'ExitToolStripMenuItem
		'
		Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
		Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(146, 28)
		Me.ExitToolStripMenuItem.Text = "Exit"
		'
		'ToolsToolStripMenuItem
		'
		Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImportVersion1DataToolStripMenuItem, Me.DebugToolStripMenuItem, Me.RegisterToolStripMenuItem})
		Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
		Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(60, 27)
		Me.ToolsToolStripMenuItem.Text = "Tools"
		'
		'ImportVersion1DataToolStripMenuItem
		'
		Me.ImportVersion1DataToolStripMenuItem.Name = "ImportVersion1DataToolStripMenuItem"
		Me.ImportVersion1DataToolStripMenuItem.Size = New System.Drawing.Size(248, 28)
		Me.ImportVersion1DataToolStripMenuItem.Text = "Import Version 1 Data"
		'
		'DebugToolStripMenuItem
		'
		Me.DebugToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewLogToolStripMenuItem, Me.CheckForBetaUpdateToolStripMenuItem})
		Me.DebugToolStripMenuItem.Name = "DebugToolStripMenuItem"
		Me.DebugToolStripMenuItem.Size = New System.Drawing.Size(248, 28)
		Me.DebugToolStripMenuItem.Text = "Debug"
		'
		'ViewLogToolStripMenuItem
		'
		Me.ViewLogToolStripMenuItem.Name = "ViewLogToolStripMenuItem"
		Me.ViewLogToolStripMenuItem.Size = New System.Drawing.Size(250, 28)
		Me.ViewLogToolStripMenuItem.Text = "View log"
		'
		'CheckForBetaUpdateToolStripMenuItem
		'
		Me.CheckForBetaUpdateToolStripMenuItem.Name = "CheckForBetaUpdateToolStripMenuItem"
		Me.CheckForBetaUpdateToolStripMenuItem.Size = New System.Drawing.Size(250, 28)
		Me.CheckForBetaUpdateToolStripMenuItem.Text = "Check for Beta update"
		'
		'RegisterToolStripMenuItem
		'
		Me.RegisterToolStripMenuItem.Name = "RegisterToolStripMenuItem"
		Me.RegisterToolStripMenuItem.Size = New System.Drawing.Size(248, 28)
		Me.RegisterToolStripMenuItem.Text = "Register yLend2"
		'
		'mnuHelp
		'
		Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAbout, Me.CheckForUpdateToolStripMenuItem, Me.ToolStripSeparator1, Me.YLend2HomePageToolStripMenuItem})
		Me.mnuHelp.Name = "mnuHelp"
		Me.mnuHelp.Size = New System.Drawing.Size(57, 27)
		Me.mnuHelp.Text = "Help"
		'
		'mnuAbout
		'
		Me.mnuAbout.Name = "mnuAbout"
		Me.mnuAbout.Size = New System.Drawing.Size(226, 28)
		Me.mnuAbout.Text = "About"
		'
		'CheckForUpdateToolStripMenuItem
		'
		Me.CheckForUpdateToolStripMenuItem.Name = "CheckForUpdateToolStripMenuItem"
		Me.CheckForUpdateToolStripMenuItem.Size = New System.Drawing.Size(226, 28)
		Me.CheckForUpdateToolStripMenuItem.Text = "Check for Update"
		'
		'ToolStripSeparator1
		'
		Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
		Me.ToolStripSeparator1.Size = New System.Drawing.Size(223, 6)
		'
		'YLend2HomePageToolStripMenuItem
		'
		Me.YLend2HomePageToolStripMenuItem.Name = "YLend2HomePageToolStripMenuItem"
		Me.YLend2HomePageToolStripMenuItem.Size = New System.Drawing.Size(226, 28)
		Me.YLend2HomePageToolStripMenuItem.Text = "yLend2 home page"
		'
		'StatusStrip1
		'
		Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssStatus})
		Me.StatusStrip1.Location = New System.Drawing.Point(0, 466)
		Me.StatusStrip1.Name = "StatusStrip1"
		Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 16, 0)
		Me.StatusStrip1.Size = New System.Drawing.Size(647, 28)
		Me.StatusStrip1.TabIndex = 15
		Me.StatusStrip1.Text = "StatusStrip1"
		'
		'tssStatus
		'
		Me.tssStatus.Name = "tssStatus"
		Me.tssStatus.Size = New System.Drawing.Size(630, 23)
		Me.tssStatus.Spring = True
		Me.tssStatus.Text = "   "
		Me.tssStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Panel1
		'
		Me.Panel1.Controls.Add(Me.ListView1)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Panel1.Location = New System.Drawing.Point(0, 33)
		Me.Panel1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.Panel1.Size = New System.Drawing.Size(647, 300)
		Me.Panel1.TabIndex = 16
		'
		'PrintDocument1
		'
		'
		'PrintDialog1
		'
		Me.PrintDialog1.Document = Me.PrintDocument1
		Me.PrintDialog1.UseEXDialog = True
		'
		'frmMain
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(647, 494)
		Me.Controls.Add(Me.Panel1)
		Me.Controls.Add(Me.Frame2)
		Me.Controls.Add(Me.MainMenu1)
		Me.Controls.Add(Me.StatusStrip1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.DoubleBuffered = True
		Me.Font = New System.Drawing.Font("Segoe UI", 10.0!)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(11, 32)
		Me.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
		Me.MinimumSize = New System.Drawing.Size(609, 504)
		Me.Name = "frmMain"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "yLend2"
		Me.Frame2.ResumeLayout(False)
		Me.Frame2.PerformLayout()
		Me.MainMenu1.ResumeLayout(False)
		Me.MainMenu1.PerformLayout()
		Me.StatusStrip1.ResumeLayout(False)
		Me.StatusStrip1.PerformLayout()
		Me.Panel1.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents CheckForUpdateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents YLend2HomePageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents tssStatus As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
	Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents ToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportVersion1DataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DebugToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewLogToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdNew As System.Windows.Forms.Button
    Friend WithEvents RegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckForBetaUpdateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
#End Region
End Class
