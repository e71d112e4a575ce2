<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WMSViewLdgr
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WMSViewLdgr))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.topen = New System.Windows.Forms.TextBox()
        Me.ttrcr = New System.Windows.Forms.TextBox()
        Me.ttrdr = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tclose = New System.Windows.Forms.TextBox()
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportToExcelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.cmdShowReport = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdPrnt = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdExt = New System.Windows.Forms.ToolStripButton()
        Me.PanelAcct = New System.Windows.Forms.Panel()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.stocktypedesc = New System.Windows.Forms.ComboBox()
        Me.BranDefault = New System.Windows.Forms.Button()
        Me.BranAll = New System.Windows.Forms.Button()
        Me.BLast = New System.Windows.Forms.Button()
        Me.BFirst = New System.Windows.Forms.Button()
        Me.BForward = New System.Windows.Forms.Button()
        Me.BBack = New System.Windows.Forms.Button()
        Me.BranchList = New System.Windows.Forms.CheckedListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dateto = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.datefm = New System.Windows.Forms.DateTimePicker()
        Me.itemcdfm_desc = New System.Windows.Forms.TextBox()
        Me.h_itemcdfm = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.itemcdfm = New System.Windows.Forms.TextBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.LocaNone = New System.Windows.Forms.Button()
        Me.LocaAll = New System.Windows.Forms.Button()
        Me.LocaList = New System.Windows.Forms.CheckedListBox()
        Me.Panel1.SuspendLayout()
        Me.MenuStrip.SuspendLayout()
        Me.ToolStrip.SuspendLayout()
        Me.PanelAcct.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.topen)
        Me.Panel1.Controls.Add(Me.ttrcr)
        Me.Panel1.Controls.Add(Me.ttrdr)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.tclose)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 527)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1051, 42)
        Me.Panel1.TabIndex = 308
        '
        'topen
        '
        Me.topen.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.topen.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.topen.BackColor = System.Drawing.Color.White
        Me.topen.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.topen.ForeColor = System.Drawing.Color.Maroon
        Me.topen.Location = New System.Drawing.Point(516, 6)
        Me.topen.MaxLength = 0
        Me.topen.Name = "topen"
        Me.topen.ReadOnly = True
        Me.topen.Size = New System.Drawing.Size(98, 22)
        Me.topen.TabIndex = 313
        Me.topen.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ttrcr
        '
        Me.ttrcr.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ttrcr.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.ttrcr.BackColor = System.Drawing.Color.White
        Me.ttrcr.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ttrcr.ForeColor = System.Drawing.Color.Maroon
        Me.ttrcr.Location = New System.Drawing.Point(722, 6)
        Me.ttrcr.MaxLength = 0
        Me.ttrcr.Name = "ttrcr"
        Me.ttrcr.ReadOnly = True
        Me.ttrcr.Size = New System.Drawing.Size(98, 22)
        Me.ttrcr.TabIndex = 312
        Me.ttrcr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ttrdr
        '
        Me.ttrdr.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ttrdr.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.ttrdr.BackColor = System.Drawing.Color.White
        Me.ttrdr.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ttrdr.ForeColor = System.Drawing.Color.Maroon
        Me.ttrdr.Location = New System.Drawing.Point(621, 6)
        Me.ttrdr.MaxLength = 0
        Me.ttrdr.Name = "ttrdr"
        Me.ttrdr.ReadOnly = True
        Me.ttrdr.Size = New System.Drawing.Size(98, 22)
        Me.ttrdr.TabIndex = 311
        Me.ttrdr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(470, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 13)
        Me.Label3.TabIndex = 310
        Me.Label3.Text = "Total:"
        '
        'tclose
        '
        Me.tclose.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.tclose.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.tclose.BackColor = System.Drawing.Color.White
        Me.tclose.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tclose.ForeColor = System.Drawing.Color.Maroon
        Me.tclose.Location = New System.Drawing.Point(826, 6)
        Me.tclose.MaxLength = 0
        Me.tclose.Name = "tclose"
        Me.tclose.ReadOnly = True
        Me.tclose.Size = New System.Drawing.Size(98, 22)
        Me.tclose.TabIndex = 309
        Me.tclose.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'MenuStrip
        '
        Me.MenuStrip.BackColor = System.Drawing.Color.Lavender
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(1051, 24)
        Me.MenuStrip.TabIndex = 314
        Me.MenuStrip.Text = "MenuStrip"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExportToExcelToolStripMenuItem, Me.ToolStripSeparator8, Me.ExitToolStripMenuItem2})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'ExportToExcelToolStripMenuItem
        '
        Me.ExportToExcelToolStripMenuItem.Name = "ExportToExcelToolStripMenuItem"
        Me.ExportToExcelToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ExportToExcelToolStripMenuItem.Text = "Export to Excel"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(149, 6)
        '
        'ExitToolStripMenuItem2
        '
        Me.ExitToolStripMenuItem2.Name = "ExitToolStripMenuItem2"
        Me.ExitToolStripMenuItem2.Size = New System.Drawing.Size(152, 22)
        Me.ExitToolStripMenuItem2.Text = "E&xit"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(38, 20)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'ToolStrip
        '
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmdShowReport, Me.ToolStripSeparator10, Me.cmdPrnt, Me.ToolStripSeparator1, Me.cmdExt})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(1051, 38)
        Me.ToolStrip.TabIndex = 315
        Me.ToolStrip.TabStop = True
        Me.ToolStrip.Text = "ToolStrip"
        '
        'cmdShowReport
        '
        Me.cmdShowReport.Image = CType(resources.GetObject("cmdShowReport.Image"), System.Drawing.Image)
        Me.cmdShowReport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdShowReport.Name = "cmdShowReport"
        Me.cmdShowReport.Size = New System.Drawing.Size(40, 35)
        Me.cmdShowReport.Text = "&Show"
        Me.cmdShowReport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 38)
        '
        'cmdPrnt
        '
        Me.cmdPrnt.AutoSize = False
        Me.cmdPrnt.Image = CType(resources.GetObject("cmdPrnt.Image"), System.Drawing.Image)
        Me.cmdPrnt.ImageTransparentColor = System.Drawing.Color.Black
        Me.cmdPrnt.Name = "cmdPrnt"
        Me.cmdPrnt.Size = New System.Drawing.Size(40, 33)
        Me.cmdPrnt.Tag = "F01-08"
        Me.cmdPrnt.Text = "&Print"
        Me.cmdPrnt.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 38)
        '
        'cmdExt
        '
        Me.cmdExt.AutoSize = False
        Me.cmdExt.Image = CType(resources.GetObject("cmdExt.Image"), System.Drawing.Image)
        Me.cmdExt.ImageTransparentColor = System.Drawing.Color.Black
        Me.cmdExt.Name = "cmdExt"
        Me.cmdExt.Size = New System.Drawing.Size(40, 33)
        Me.cmdExt.Tag = "F01-03"
        Me.cmdExt.Text = "&Close"
        Me.cmdExt.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'PanelAcct
        '
        Me.PanelAcct.BackColor = System.Drawing.Color.White
        Me.PanelAcct.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelAcct.Controls.Add(Me.LocaNone)
        Me.PanelAcct.Controls.Add(Me.LocaAll)
        Me.PanelAcct.Controls.Add(Me.LocaList)
        Me.PanelAcct.Controls.Add(Me.Label31)
        Me.PanelAcct.Controls.Add(Me.stocktypedesc)
        Me.PanelAcct.Controls.Add(Me.BranDefault)
        Me.PanelAcct.Controls.Add(Me.BranAll)
        Me.PanelAcct.Controls.Add(Me.BLast)
        Me.PanelAcct.Controls.Add(Me.BFirst)
        Me.PanelAcct.Controls.Add(Me.BForward)
        Me.PanelAcct.Controls.Add(Me.BBack)
        Me.PanelAcct.Controls.Add(Me.BranchList)
        Me.PanelAcct.Controls.Add(Me.Label2)
        Me.PanelAcct.Controls.Add(Me.dateto)
        Me.PanelAcct.Controls.Add(Me.Label1)
        Me.PanelAcct.Controls.Add(Me.datefm)
        Me.PanelAcct.Controls.Add(Me.itemcdfm_desc)
        Me.PanelAcct.Controls.Add(Me.h_itemcdfm)
        Me.PanelAcct.Controls.Add(Me.Label5)
        Me.PanelAcct.Controls.Add(Me.itemcdfm)
        Me.PanelAcct.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelAcct.Location = New System.Drawing.Point(0, 62)
        Me.PanelAcct.Name = "PanelAcct"
        Me.PanelAcct.Size = New System.Drawing.Size(1051, 108)
        Me.PanelAcct.TabIndex = 316
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(446, 55)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(62, 13)
        Me.Label31.TabIndex = 485
        Me.Label31.Text = "Stock Type"
        '
        'stocktypedesc
        '
        Me.stocktypedesc.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.stocktypedesc.FormattingEnabled = True
        Me.stocktypedesc.Location = New System.Drawing.Point(402, 73)
        Me.stocktypedesc.Name = "stocktypedesc"
        Me.stocktypedesc.Size = New System.Drawing.Size(170, 21)
        Me.stocktypedesc.TabIndex = 484
        '
        'BranDefault
        '
        Me.BranDefault.BackColor = System.Drawing.Color.White
        Me.BranDefault.Location = New System.Drawing.Point(946, 77)
        Me.BranDefault.Name = "BranDefault"
        Me.BranDefault.Size = New System.Drawing.Size(91, 23)
        Me.BranDefault.TabIndex = 460
        Me.BranDefault.TabStop = False
        Me.BranDefault.Text = "Select Default"
        Me.BranDefault.UseVisualStyleBackColor = False
        '
        'BranAll
        '
        Me.BranAll.BackColor = System.Drawing.Color.White
        Me.BranAll.Location = New System.Drawing.Point(867, 77)
        Me.BranAll.Name = "BranAll"
        Me.BranAll.Size = New System.Drawing.Size(78, 23)
        Me.BranAll.TabIndex = 459
        Me.BranAll.TabStop = False
        Me.BranAll.Text = "Select ALL"
        Me.BranAll.UseVisualStyleBackColor = False
        '
        'BLast
        '
        Me.BLast.BackColor = System.Drawing.Color.DarkGray
        Me.BLast.Location = New System.Drawing.Point(288, 45)
        Me.BLast.Name = "BLast"
        Me.BLast.Size = New System.Drawing.Size(28, 23)
        Me.BLast.TabIndex = 440
        Me.BLast.TabStop = False
        Me.BLast.Text = ">>"
        Me.BLast.UseVisualStyleBackColor = False
        '
        'BFirst
        '
        Me.BFirst.BackColor = System.Drawing.Color.DarkGray
        Me.BFirst.Location = New System.Drawing.Point(258, 45)
        Me.BFirst.Name = "BFirst"
        Me.BFirst.Size = New System.Drawing.Size(28, 23)
        Me.BFirst.TabIndex = 439
        Me.BFirst.TabStop = False
        Me.BFirst.Text = "<<"
        Me.BFirst.UseVisualStyleBackColor = False
        '
        'BForward
        '
        Me.BForward.BackColor = System.Drawing.Color.DarkGray
        Me.BForward.Location = New System.Drawing.Point(235, 45)
        Me.BForward.Name = "BForward"
        Me.BForward.Size = New System.Drawing.Size(21, 23)
        Me.BForward.TabIndex = 438
        Me.BForward.TabStop = False
        Me.BForward.Text = ">"
        Me.BForward.UseVisualStyleBackColor = False
        '
        'BBack
        '
        Me.BBack.BackColor = System.Drawing.Color.DarkGray
        Me.BBack.Location = New System.Drawing.Point(212, 45)
        Me.BBack.Name = "BBack"
        Me.BBack.Size = New System.Drawing.Size(21, 23)
        Me.BBack.TabIndex = 437
        Me.BBack.TabStop = False
        Me.BBack.Text = "<"
        Me.BBack.UseVisualStyleBackColor = False
        '
        'BranchList
        '
        Me.BranchList.Enabled = False
        Me.BranchList.FormattingEnabled = True
        Me.BranchList.Location = New System.Drawing.Point(867, 5)
        Me.BranchList.Name = "BranchList"
        Me.BranchList.ScrollAlwaysVisible = True
        Me.BranchList.Size = New System.Drawing.Size(170, 64)
        Me.BranchList.TabIndex = 436
        Me.BranchList.ThreeDCheckBoxes = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(182, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(26, 13)
        Me.Label2.TabIndex = 197
        Me.Label2.Text = "To :"
        '
        'dateto
        '
        Me.dateto.CustomFormat = "dd/MMM/yyyy"
        Me.dateto.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dateto.Location = New System.Drawing.Point(212, 8)
        Me.dateto.Name = "dateto"
        Me.dateto.Size = New System.Drawing.Size(106, 20)
        Me.dateto.TabIndex = 195
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 13)
        Me.Label1.TabIndex = 196
        Me.Label1.Text = "Date From :"
        '
        'datefm
        '
        Me.datefm.CustomFormat = "dd/MMM/yyyy"
        Me.datefm.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.datefm.Location = New System.Drawing.Point(70, 8)
        Me.datefm.Name = "datefm"
        Me.datefm.Size = New System.Drawing.Size(107, 20)
        Me.datefm.TabIndex = 194
        '
        'itemcdfm_desc
        '
        Me.itemcdfm_desc.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.itemcdfm_desc.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.itemcdfm_desc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.itemcdfm_desc.Location = New System.Drawing.Point(10, 74)
        Me.itemcdfm_desc.MaxLength = 0
        Me.itemcdfm_desc.Name = "itemcdfm_desc"
        Me.itemcdfm_desc.ReadOnly = True
        Me.itemcdfm_desc.Size = New System.Drawing.Size(356, 22)
        Me.itemcdfm_desc.TabIndex = 11
        Me.itemcdfm_desc.TabStop = False
        '
        'h_itemcdfm
        '
        Me.h_itemcdfm.BackColor = System.Drawing.Color.DarkGray
        Me.h_itemcdfm.Location = New System.Drawing.Point(182, 46)
        Me.h_itemcdfm.Name = "h_itemcdfm"
        Me.h_itemcdfm.Size = New System.Drawing.Size(21, 23)
        Me.h_itemcdfm.TabIndex = 10
        Me.h_itemcdfm.TabStop = False
        Me.h_itemcdfm.Text = ">"
        Me.h_itemcdfm.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(7, 51)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(55, 13)
        Me.Label5.TabIndex = 191
        Me.Label5.Text = "Item Code"
        '
        'itemcdfm
        '
        Me.itemcdfm.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.itemcdfm.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.itemcdfm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.itemcdfm.Location = New System.Drawing.Point(69, 46)
        Me.itemcdfm.MaxLength = 0
        Me.itemcdfm.Name = "itemcdfm"
        Me.itemcdfm.Size = New System.Drawing.Size(111, 22)
        Me.itemcdfm.TabIndex = 9
        '
        'DataGridView1
        '
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 170)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.Size = New System.Drawing.Size(1051, 357)
        Me.DataGridView1.TabIndex = 319
        '
        'LocaNone
        '
        Me.LocaNone.BackColor = System.Drawing.Color.White
        Me.LocaNone.Location = New System.Drawing.Point(755, 72)
        Me.LocaNone.Name = "LocaNone"
        Me.LocaNone.Size = New System.Drawing.Size(91, 23)
        Me.LocaNone.TabIndex = 488
        Me.LocaNone.TabStop = False
        Me.LocaNone.Text = "Select None"
        Me.LocaNone.UseVisualStyleBackColor = False
        '
        'LocaAll
        '
        Me.LocaAll.BackColor = System.Drawing.Color.White
        Me.LocaAll.Location = New System.Drawing.Point(676, 72)
        Me.LocaAll.Name = "LocaAll"
        Me.LocaAll.Size = New System.Drawing.Size(78, 23)
        Me.LocaAll.TabIndex = 487
        Me.LocaAll.TabStop = False
        Me.LocaAll.Text = "Select ALL"
        Me.LocaAll.UseVisualStyleBackColor = False
        '
        'LocaList
        '
        Me.LocaList.Enabled = False
        Me.LocaList.FormattingEnabled = True
        Me.LocaList.Location = New System.Drawing.Point(676, 5)
        Me.LocaList.Name = "LocaList"
        Me.LocaList.ScrollAlwaysVisible = True
        Me.LocaList.Size = New System.Drawing.Size(170, 64)
        Me.LocaList.TabIndex = 486
        Me.LocaList.ThreeDCheckBoxes = True
        '
        'WMSViewLdgr
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1051, 569)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.PanelAcct)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.Panel1)
        Me.HelpButton = True
        Me.KeyPreview = True
        Me.Name = "WMSViewLdgr"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.PanelAcct.ResumeLayout(False)
        Me.PanelAcct.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents topen As System.Windows.Forms.TextBox
    Friend WithEvents ttrcr As System.Windows.Forms.TextBox
    Friend WithEvents ttrdr As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tclose As System.Windows.Forms.TextBox
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportToExcelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents cmdShowReport As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdPrnt As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdExt As System.Windows.Forms.ToolStripButton
    Friend WithEvents PanelAcct As System.Windows.Forms.Panel
    Friend WithEvents BLast As System.Windows.Forms.Button
    Friend WithEvents BFirst As System.Windows.Forms.Button
    Friend WithEvents BForward As System.Windows.Forms.Button
    Friend WithEvents BBack As System.Windows.Forms.Button
    Friend WithEvents BranchList As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dateto As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents datefm As System.Windows.Forms.DateTimePicker
    Friend WithEvents itemcdfm_desc As System.Windows.Forms.TextBox
    Friend WithEvents h_itemcdfm As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents itemcdfm As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents BranDefault As System.Windows.Forms.Button
    Friend WithEvents BranAll As System.Windows.Forms.Button
    Friend WithEvents stocktypedesc As System.Windows.Forms.ComboBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents LocaNone As System.Windows.Forms.Button
    Friend WithEvents LocaAll As System.Windows.Forms.Button
    Friend WithEvents LocaList As System.Windows.Forms.CheckedListBox
End Class
