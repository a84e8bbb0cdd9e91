<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Global.System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Naming", "CA1726")> _
Partial Class HMViewRecD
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HMViewRecD))
        Me.ToolStrip = New System.Windows.Forms.ToolStrip
        Me.cmdShowReport = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.cmdPrvw = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.cmdExt = New System.Windows.Forms.ToolStripButton
        Me.PanelAcct = New System.Windows.Forms.Panel
        Me.h_mrno = New System.Windows.Forms.Button
        Me.mrno = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.staffshiftclr = New System.Windows.Forms.Button
        Me.Label23 = New System.Windows.Forms.Label
        Me.staffshift = New System.Windows.Forms.ComboBox
        Me.DrNameClr = New System.Windows.Forms.Button
        Me.drname = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtdateto = New System.Windows.Forms.Label
        Me.dateto = New System.Windows.Forms.DateTimePicker
        Me.txtdatefm = New System.Windows.Forms.Label
        Me.datefm = New System.Windows.Forms.DateTimePicker
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label5 = New System.Windows.Forms.Label
        Me.tcoll = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.tdues = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.tbalance = New System.Windows.Forms.TextBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip.SuspendLayout()
        Me.PanelAcct.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip
        '
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmdShowReport, Me.ToolStripSeparator10, Me.cmdPrvw, Me.ToolStripSeparator1, Me.cmdExt})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(1682, 48)
        Me.ToolStrip.TabIndex = 198
        Me.ToolStrip.TabStop = True
        Me.ToolStrip.Text = "ToolStrip"
        '
        'cmdShowReport
        '
        Me.cmdShowReport.Image = CType(resources.GetObject("cmdShowReport.Image"), System.Drawing.Image)
        Me.cmdShowReport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdShowReport.Name = "cmdShowReport"
        Me.cmdShowReport.Size = New System.Drawing.Size(60, 45)
        Me.cmdShowReport.Text = "&Show"
        Me.cmdShowReport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 48)
        '
        'cmdPrvw
        '
        Me.cmdPrvw.Image = CType(resources.GetObject("cmdPrvw.Image"), System.Drawing.Image)
        Me.cmdPrvw.ImageTransparentColor = System.Drawing.Color.Black
        Me.cmdPrvw.Name = "cmdPrvw"
        Me.cmdPrvw.Size = New System.Drawing.Size(76, 45)
        Me.cmdPrvw.Tag = "F01-07"
        Me.cmdPrvw.Text = "Pre&view"
        Me.cmdPrvw.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 48)
        '
        'cmdExt
        '
        Me.cmdExt.Image = CType(resources.GetObject("cmdExt.Image"), System.Drawing.Image)
        Me.cmdExt.ImageTransparentColor = System.Drawing.Color.Black
        Me.cmdExt.Name = "cmdExt"
        Me.cmdExt.Size = New System.Drawing.Size(59, 45)
        Me.cmdExt.Tag = "F01-03"
        Me.cmdExt.Text = "&Close"
        Me.cmdExt.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'PanelAcct
        '
        Me.PanelAcct.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.PanelAcct.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelAcct.Controls.Add(Me.h_mrno)
        Me.PanelAcct.Controls.Add(Me.mrno)
        Me.PanelAcct.Controls.Add(Me.Label21)
        Me.PanelAcct.Controls.Add(Me.staffshiftclr)
        Me.PanelAcct.Controls.Add(Me.Label23)
        Me.PanelAcct.Controls.Add(Me.staffshift)
        Me.PanelAcct.Controls.Add(Me.DrNameClr)
        Me.PanelAcct.Controls.Add(Me.drname)
        Me.PanelAcct.Controls.Add(Me.Label4)
        Me.PanelAcct.Controls.Add(Me.txtdateto)
        Me.PanelAcct.Controls.Add(Me.dateto)
        Me.PanelAcct.Controls.Add(Me.txtdatefm)
        Me.PanelAcct.Controls.Add(Me.datefm)
        Me.PanelAcct.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelAcct.Location = New System.Drawing.Point(0, 48)
        Me.PanelAcct.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.PanelAcct.Name = "PanelAcct"
        Me.PanelAcct.Size = New System.Drawing.Size(1682, 104)
        Me.PanelAcct.TabIndex = 199
        '
        'h_mrno
        '
        Me.h_mrno.BackColor = System.Drawing.Color.DarkGray
        Me.h_mrno.Location = New System.Drawing.Point(1377, 51)
        Me.h_mrno.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.h_mrno.Name = "h_mrno"
        Me.h_mrno.Size = New System.Drawing.Size(32, 38)
        Me.h_mrno.TabIndex = 578
        Me.h_mrno.TabStop = False
        Me.h_mrno.Text = ">"
        Me.h_mrno.UseVisualStyleBackColor = False
        '
        'mrno
        '
        Me.mrno.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.mrno.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.mrno.BackColor = System.Drawing.Color.White
        Me.mrno.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mrno.Location = New System.Drawing.Point(1224, 52)
        Me.mrno.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.mrno.MaxLength = 15
        Me.mrno.Name = "mrno"
        Me.mrno.Size = New System.Drawing.Size(151, 29)
        Me.mrno.TabIndex = 577
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Maroon
        Me.Label21.Location = New System.Drawing.Point(1254, 22)
        Me.Label21.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(70, 20)
        Me.Label21.TabIndex = 579
        Me.Label21.Text = "M/R No."
        '
        'staffshiftclr
        '
        Me.staffshiftclr.BackColor = System.Drawing.Color.White
        Me.staffshiftclr.ForeColor = System.Drawing.Color.Navy
        Me.staffshiftclr.Location = New System.Drawing.Point(816, 18)
        Me.staffshiftclr.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.staffshiftclr.Name = "staffshiftclr"
        Me.staffshiftclr.Size = New System.Drawing.Size(76, 35)
        Me.staffshiftclr.TabIndex = 570
        Me.staffshiftclr.TabStop = False
        Me.staffshiftclr.Text = "Clear"
        Me.staffshiftclr.UseVisualStyleBackColor = False
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(620, 59)
        Me.Label23.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(94, 20)
        Me.Label23.TabIndex = 569
        Me.Label23.Text = "Staff Shift"
        '
        'staffshift
        '
        Me.staffshift.FormattingEnabled = True
        Me.staffshift.Items.AddRange(New Object() {"MORNING", "AFTERNOON", "EVENING"})
        Me.staffshift.Location = New System.Drawing.Point(723, 52)
        Me.staffshift.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.staffshift.Name = "staffshift"
        Me.staffshift.Size = New System.Drawing.Size(167, 28)
        Me.staffshift.TabIndex = 568
        '
        'DrNameClr
        '
        Me.DrNameClr.BackColor = System.Drawing.Color.White
        Me.DrNameClr.ForeColor = System.Drawing.Color.Navy
        Me.DrNameClr.Location = New System.Drawing.Point(540, 14)
        Me.DrNameClr.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.DrNameClr.Name = "DrNameClr"
        Me.DrNameClr.Size = New System.Drawing.Size(76, 35)
        Me.DrNameClr.TabIndex = 332
        Me.DrNameClr.TabStop = False
        Me.DrNameClr.Text = "Clear"
        Me.DrNameClr.UseVisualStyleBackColor = False
        '
        'drname
        '
        Me.drname.BackColor = System.Drawing.Color.White
        Me.drname.FormattingEnabled = True
        Me.drname.Location = New System.Drawing.Point(332, 49)
        Me.drname.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.drname.Name = "drname"
        Me.drname.Size = New System.Drawing.Size(282, 28)
        Me.drname.TabIndex = 330
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Maroon
        Me.Label4.Location = New System.Drawing.Point(336, 22)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(78, 20)
        Me.Label4.TabIndex = 331
        Me.Label4.Text = "Doctor :"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtdateto
        '
        Me.txtdateto.AutoSize = True
        Me.txtdateto.Location = New System.Drawing.Point(114, 58)
        Me.txtdateto.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.txtdateto.Name = "txtdateto"
        Me.txtdateto.Size = New System.Drawing.Size(35, 20)
        Me.txtdateto.TabIndex = 197
        Me.txtdateto.Text = "To :"
        '
        'dateto
        '
        Me.dateto.CustomFormat = "dd/MMM/yyyy"
        Me.dateto.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dateto.Location = New System.Drawing.Point(162, 51)
        Me.dateto.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.dateto.Name = "dateto"
        Me.dateto.Size = New System.Drawing.Size(158, 26)
        Me.dateto.TabIndex = 195
        '
        'txtdatefm
        '
        Me.txtdatefm.AutoSize = True
        Me.txtdatefm.Location = New System.Drawing.Point(12, 18)
        Me.txtdatefm.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.txtdatefm.Name = "txtdatefm"
        Me.txtdatefm.Size = New System.Drawing.Size(141, 20)
        Me.txtdatefm.TabIndex = 196
        Me.txtdatefm.Text = "Date Range, From"
        '
        'datefm
        '
        Me.datefm.CustomFormat = "dd/MMM/yyyy"
        Me.datefm.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.datefm.Location = New System.Drawing.Point(162, 11)
        Me.datefm.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.datefm.Name = "datefm"
        Me.datefm.Size = New System.Drawing.Size(158, 26)
        Me.datefm.TabIndex = 194
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.tcoll)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.tdues)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.tbalance)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 778)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1682, 63)
        Me.Panel1.TabIndex = 307
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(555, 21)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(153, 20)
        Me.Label5.TabIndex = 313
        Me.Label5.Text = "Total Collection :"
        '
        'tcoll
        '
        Me.tcoll.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.tcoll.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.tcoll.BackColor = System.Drawing.Color.White
        Me.tcoll.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcoll.Location = New System.Drawing.Point(720, 14)
        Me.tcoll.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.tcoll.MaxLength = 0
        Me.tcoll.Name = "tcoll"
        Me.tcoll.ReadOnly = True
        Me.tcoll.Size = New System.Drawing.Size(165, 30)
        Me.tcoll.TabIndex = 312
        Me.tcoll.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(198, 21)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(113, 20)
        Me.Label3.TabIndex = 311
        Me.Label3.Text = "Total Dues :"
        '
        'tdues
        '
        Me.tdues.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.tdues.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.tdues.BackColor = System.Drawing.Color.White
        Me.tdues.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tdues.Location = New System.Drawing.Point(323, 14)
        Me.tdues.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.tdues.MaxLength = 0
        Me.tdues.Name = "tdues"
        Me.tdues.ReadOnly = True
        Me.tdues.Size = New System.Drawing.Size(165, 30)
        Me.tdues.TabIndex = 310
        Me.tdues.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(1012, 19)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(139, 20)
        Me.Label6.TabIndex = 309
        Me.Label6.Text = "Balance Dues :"
        '
        'tbalance
        '
        Me.tbalance.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.tbalance.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.tbalance.BackColor = System.Drawing.Color.White
        Me.tbalance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbalance.Location = New System.Drawing.Point(1162, 11)
        Me.tbalance.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.tbalance.MaxLength = 0
        Me.tbalance.Name = "tbalance"
        Me.tbalance.ReadOnly = True
        Me.tbalance.Size = New System.Drawing.Size(165, 30)
        Me.tbalance.TabIndex = 308
        Me.tbalance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.DataGridView1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 152)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1682, 626)
        Me.Panel2.TabIndex = 308
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.Size = New System.Drawing.Size(1678, 622)
        Me.DataGridView1.TabIndex = 289
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(127, 34)
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(126, 30)
        Me.CopyToolStripMenuItem.Text = "Copy"
        '
        'HMViewRecD
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1682, 841)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PanelAcct)
        Me.Controls.Add(Me.ToolStrip)
        Me.HelpButton = True
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "HMViewRecD"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.PanelAcct.ResumeLayout(False)
        Me.PanelAcct.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents cmdShowReport As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdExt As System.Windows.Forms.ToolStripButton
    Friend WithEvents PanelAcct As System.Windows.Forms.Panel
    Friend WithEvents txtdateto As System.Windows.Forms.Label
    Friend WithEvents dateto As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtdatefm As System.Windows.Forms.Label
    Friend WithEvents datefm As System.Windows.Forms.DateTimePicker
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents cmdPrvw As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DrNameClr As System.Windows.Forms.Button
    Friend WithEvents drname As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents staffshiftclr As System.Windows.Forms.Button
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents staffshift As System.Windows.Forms.ComboBox
    Friend WithEvents h_mrno As System.Windows.Forms.Button
    Friend WithEvents mrno As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tcoll As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tdues As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents tbalance As System.Windows.Forms.TextBox
End Class
