<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class main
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(main))
        Me.closebutt = New System.Windows.Forms.Button
        Me.analisi = New System.Windows.Forms.DataGridView
        Me.Nome = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Path = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Status = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Python = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Batch = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.menuJobs = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.UnloadpyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditpyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditINPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.termbutt = New System.Windows.Forms.Button
        Me.runbutt = New System.Windows.Forms.Button
        Me.inpbutt = New System.Windows.Forms.Button
        Me.openinp = New System.Windows.Forms.OpenFileDialog
        Me.Label2 = New System.Windows.Forms.Label
        Me.user = New System.Windows.Forms.TextBox
        Me.usecomp = New System.Windows.Forms.CheckBox
        Me.selrout = New System.Windows.Forms.Button
        Me.checkt = New System.Windows.Forms.Timer(Me.components)
        Me.openuser = New System.Windows.Forms.OpenFileDialog
        Me.anmon = New System.Windows.Forms.TextBox
        Me.TimerAn = New System.Windows.Forms.Timer(Me.components)
        Me.Button1 = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.compMas = New System.Windows.Forms.CheckBox
        Me.Button7 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.screxec = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.comboc = New System.Windows.Forms.CheckBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button8 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.dbg = New System.Windows.Forms.CheckBox
        Me.routs = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.incl = New System.Windows.Forms.ComboBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.ojob = New System.Windows.Forms.CheckBox
        Me.oldjob = New System.Windows.Forms.TextBox
        Me.oldsel = New System.Windows.Forms.Button
        Me.aot = New System.Windows.Forms.CheckBox
        Me.stopautoref = New System.Windows.Forms.CheckBox
        Me.filesel = New System.Windows.Forms.ComboBox
        Me.refreshbutt = New System.Windows.Forms.Button
        Me.stamon = New System.Windows.Forms.TextBox
        Me.menuMon = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopySelectedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenInEditorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.openabr = New System.Windows.Forms.OpenFileDialog
        Me.saveABR = New System.Windows.Forms.SaveFileDialog
        Me.ncpu = New System.Windows.Forms.NumericUpDown
        Me.Label4 = New System.Windows.Forms.Label
        Me.TimerBat = New System.Windows.Forms.Timer(Me.components)
        Me.Button9 = New System.Windows.Forms.Button
        Me.errors = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.solver = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.searchbox = New System.Windows.Forms.TextBox
        Me.seek = New System.Windows.Forms.Button
        Me.verCtrl = New System.Windows.Forms.GroupBox
        Me.a691 = New System.Windows.Forms.RadioButton
        Me.a612 = New System.Windows.Forms.RadioButton
        Me.a651 = New System.Windows.Forms.RadioButton
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.overw = New System.Windows.Forms.CheckBox
        CType(Me.analisi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.menuJobs.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.menuMon.SuspendLayout()
        CType(Me.ncpu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.verCtrl.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'closebutt
        '
        Me.closebutt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.closebutt.Location = New System.Drawing.Point(1008, 496)
        Me.closebutt.Name = "closebutt"
        Me.closebutt.Size = New System.Drawing.Size(75, 23)
        Me.closebutt.TabIndex = 0
        Me.closebutt.Text = "Close"
        Me.closebutt.UseVisualStyleBackColor = True
        '
        'analisi
        '
        Me.analisi.AllowDrop = True
        Me.analisi.AllowUserToAddRows = False
        Me.analisi.AllowUserToDeleteRows = False
        Me.analisi.AllowUserToResizeRows = False
        Me.analisi.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.analisi.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.analisi.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.analisi.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Nome, Me.Path, Me.Status, Me.Python, Me.Batch})
        Me.analisi.ContextMenuStrip = Me.menuJobs
        Me.analisi.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.analisi.Location = New System.Drawing.Point(12, 272)
        Me.analisi.Name = "analisi"
        Me.analisi.RowHeadersVisible = False
        Me.analisi.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.analisi.Size = New System.Drawing.Size(483, 143)
        Me.analisi.TabIndex = 1
        '
        'Nome
        '
        Me.Nome.FillWeight = 114.1162!
        Me.Nome.HeaderText = "Name"
        Me.Nome.Name = "Nome"
        Me.Nome.ReadOnly = True
        '
        'Path
        '
        Me.Path.FillWeight = 114.1162!
        Me.Path.HeaderText = "Path"
        Me.Path.Name = "Path"
        Me.Path.ReadOnly = True
        '
        'Status
        '
        Me.Status.FillWeight = 114.1162!
        Me.Status.HeaderText = "Status"
        Me.Status.Name = "Status"
        Me.Status.ReadOnly = True
        '
        'Python
        '
        Me.Python.HeaderText = "Script"
        Me.Python.Name = "Python"
        Me.Python.ReadOnly = True
        '
        'Batch
        '
        Me.Batch.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Batch.FillWeight = 119.797!
        Me.Batch.HeaderText = "Batch"
        Me.Batch.MinimumWidth = 20
        Me.Batch.Name = "Batch"
        Me.Batch.Width = 40
        '
        'menuJobs
        '
        Me.menuJobs.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UnloadpyToolStripMenuItem, Me.EditpyToolStripMenuItem, Me.EditINPToolStripMenuItem})
        Me.menuJobs.Name = "menuJobs"
        Me.menuJobs.Size = New System.Drawing.Size(132, 70)
        '
        'UnloadpyToolStripMenuItem
        '
        Me.UnloadpyToolStripMenuItem.Name = "UnloadpyToolStripMenuItem"
        Me.UnloadpyToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.UnloadpyToolStripMenuItem.Text = "Unload .py"
        '
        'EditpyToolStripMenuItem
        '
        Me.EditpyToolStripMenuItem.Name = "EditpyToolStripMenuItem"
        Me.EditpyToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.EditpyToolStripMenuItem.Text = "Edit .py"
        '
        'EditINPToolStripMenuItem
        '
        Me.EditINPToolStripMenuItem.Name = "EditINPToolStripMenuItem"
        Me.EditINPToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.EditINPToolStripMenuItem.Text = "Edit INP"
        '
        'termbutt
        '
        Me.termbutt.Location = New System.Drawing.Point(420, 143)
        Me.termbutt.Name = "termbutt"
        Me.termbutt.Size = New System.Drawing.Size(75, 45)
        Me.termbutt.TabIndex = 2
        Me.termbutt.Text = "Terminate analysis"
        Me.termbutt.UseVisualStyleBackColor = True
        '
        'runbutt
        '
        Me.runbutt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.runbutt.Location = New System.Drawing.Point(420, 30)
        Me.runbutt.Name = "runbutt"
        Me.runbutt.Size = New System.Drawing.Size(75, 46)
        Me.runbutt.TabIndex = 4
        Me.runbutt.Text = "Run analysis"
        Me.runbutt.UseVisualStyleBackColor = True
        '
        'inpbutt
        '
        Me.inpbutt.Location = New System.Drawing.Point(11, 19)
        Me.inpbutt.Name = "inpbutt"
        Me.inpbutt.Size = New System.Drawing.Size(75, 23)
        Me.inpbutt.TabIndex = 5
        Me.inpbutt.Text = "Open INP ..."
        Me.inpbutt.UseVisualStyleBackColor = True
        '
        'openinp
        '
        Me.openinp.Filter = "File INP|*.inp"
        Me.openinp.Multiselect = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(166, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "User subroutine name (if needed):"
        '
        'user
        '
        Me.user.Location = New System.Drawing.Point(188, 46)
        Me.user.Name = "user"
        Me.user.Size = New System.Drawing.Size(120, 20)
        Me.user.TabIndex = 9
        '
        'usecomp
        '
        Me.usecomp.AutoSize = True
        Me.usecomp.Location = New System.Drawing.Point(230, 20)
        Me.usecomp.Name = "usecomp"
        Me.usecomp.Size = New System.Drawing.Size(87, 17)
        Me.usecomp.TabIndex = 10
        Me.usecomp.Text = "Use compiler"
        Me.usecomp.UseVisualStyleBackColor = True
        '
        'selrout
        '
        Me.selrout.Location = New System.Drawing.Point(314, 45)
        Me.selrout.Name = "selrout"
        Me.selrout.Size = New System.Drawing.Size(64, 21)
        Me.selrout.TabIndex = 11
        Me.selrout.Text = "Select..."
        Me.selrout.UseVisualStyleBackColor = True
        '
        'checkt
        '
        Me.checkt.Enabled = True
        Me.checkt.Interval = 500
        '
        'openuser
        '
        Me.openuser.Filter = "Routines|*.for;*.f90;*.obj"
        '
        'anmon
        '
        Me.anmon.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.anmon.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.anmon.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.anmon.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.anmon.Location = New System.Drawing.Point(12, 420)
        Me.anmon.Multiline = True
        Me.anmon.Name = "anmon"
        Me.anmon.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.anmon.Size = New System.Drawing.Size(483, 52)
        Me.anmon.TabIndex = 12
        '
        'TimerAn
        '
        Me.TimerAn.Enabled = True
        Me.TimerAn.Interval = 5000
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(11, 44)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 13
        Me.Button1.Text = "Edit INP ..."
        Me.Button1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.compMas)
        Me.GroupBox1.Controls.Add(Me.Button7)
        Me.GroupBox1.Controls.Add(Me.Button6)
        Me.GroupBox1.Controls.Add(Me.Button5)
        Me.GroupBox1.Controls.Add(Me.screxec)
        Me.GroupBox1.Controls.Add(Me.Button4)
        Me.GroupBox1.Controls.Add(Me.comboc)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.Button8)
        Me.GroupBox1.Controls.Add(Me.inpbutt)
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Location = New System.Drawing.Point(15, 9)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(392, 107)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Analyses"
        '
        'compMas
        '
        Me.compMas.AutoSize = True
        Me.compMas.Enabled = False
        Me.compMas.Location = New System.Drawing.Point(100, 73)
        Me.compMas.Name = "compMas"
        Me.compMas.Size = New System.Drawing.Size(66, 17)
        Me.compMas.TabIndex = 22
        Me.compMas.Text = "Masonry"
        Me.compMas.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(188, 19)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(75, 23)
        Me.Button7.TabIndex = 20
        Me.Button7.Text = "Save ABR"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(351, 44)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(33, 48)
        Me.Button6.TabIndex = 19
        Me.Button6.Text = "?"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(11, 69)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(75, 23)
        Me.Button5.TabIndex = 18
        Me.Button5.Text = "Open folder"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'screxec
        '
        Me.screxec.AllowDrop = True
        Me.screxec.Location = New System.Drawing.Point(270, 44)
        Me.screxec.Name = "screxec"
        Me.screxec.Size = New System.Drawing.Size(75, 48)
        Me.screxec.TabIndex = 17
        Me.screxec.Text = "Execute script"
        Me.screxec.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(188, 44)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(75, 23)
        Me.Button4.TabIndex = 16
        Me.Button4.Text = "Open ODB"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'comboc
        '
        Me.comboc.AutoSize = True
        Me.comboc.Location = New System.Drawing.Point(100, 48)
        Me.comboc.Name = "comboc"
        Me.comboc.Size = New System.Drawing.Size(75, 17)
        Me.comboc.TabIndex = 15
        Me.comboc.Text = "Composite"
        Me.comboc.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(90, 19)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(92, 23)
        Me.Button2.TabIndex = 14
        Me.Button2.Text = "Springs results"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(270, 19)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(114, 23)
        Me.Button8.TabIndex = 21
        Me.Button8.Text = "Load ABR file..."
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(176, 69)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(88, 23)
        Me.Button3.TabIndex = 16
        Me.Button3.Text = "Remove item"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.dbg)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.user)
        Me.GroupBox2.Controls.Add(Me.usecomp)
        Me.GroupBox2.Controls.Add(Me.routs)
        Me.GroupBox2.Controls.Add(Me.selrout)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Location = New System.Drawing.Point(15, 119)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(392, 72)
        Me.GroupBox2.TabIndex = 15
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Advanced"
        '
        'dbg
        '
        Me.dbg.AutoSize = True
        Me.dbg.Enabled = False
        Me.dbg.Location = New System.Drawing.Point(323, 20)
        Me.dbg.Name = "dbg"
        Me.dbg.Size = New System.Drawing.Size(58, 17)
        Me.dbg.TabIndex = 21
        Me.dbg.Text = "Debug"
        Me.dbg.UseVisualStyleBackColor = True
        '
        'routs
        '
        Me.routs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.routs.FormattingEnabled = True
        Me.routs.Location = New System.Drawing.Point(74, 18)
        Me.routs.Name = "routs"
        Me.routs.Size = New System.Drawing.Size(150, 21)
        Me.routs.TabIndex = 20
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(17, 21)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(47, 13)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "Routine:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(200, 249)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 13)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Included files:"
        '
        'incl
        '
        Me.incl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.incl.FormattingEnabled = True
        Me.incl.Location = New System.Drawing.Point(278, 245)
        Me.incl.Name = "incl"
        Me.incl.Size = New System.Drawing.Size(217, 21)
        Me.incl.TabIndex = 18
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.ojob)
        Me.GroupBox3.Controls.Add(Me.oldjob)
        Me.GroupBox3.Controls.Add(Me.oldsel)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 477)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(233, 42)
        Me.GroupBox3.TabIndex = 16
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Restart"
        '
        'ojob
        '
        Me.ojob.AutoSize = True
        Me.ojob.Location = New System.Drawing.Point(9, 16)
        Me.ojob.Name = "ojob"
        Me.ojob.Size = New System.Drawing.Size(62, 17)
        Me.ojob.TabIndex = 12
        Me.ojob.Text = "Old job:"
        Me.ojob.UseVisualStyleBackColor = True
        '
        'oldjob
        '
        Me.oldjob.Enabled = False
        Me.oldjob.Location = New System.Drawing.Point(77, 14)
        Me.oldjob.Name = "oldjob"
        Me.oldjob.Size = New System.Drawing.Size(91, 20)
        Me.oldjob.TabIndex = 9
        '
        'oldsel
        '
        Me.oldsel.Enabled = False
        Me.oldsel.Location = New System.Drawing.Point(169, 13)
        Me.oldsel.Name = "oldsel"
        Me.oldsel.Size = New System.Drawing.Size(58, 21)
        Me.oldsel.TabIndex = 11
        Me.oldsel.Text = "Select..."
        Me.oldsel.UseVisualStyleBackColor = True
        '
        'aot
        '
        Me.aot.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.aot.AutoSize = True
        Me.aot.Location = New System.Drawing.Point(777, 500)
        Me.aot.Name = "aot"
        Me.aot.Size = New System.Drawing.Size(92, 17)
        Me.aot.TabIndex = 26
        Me.aot.Text = "Always on top"
        Me.aot.UseVisualStyleBackColor = True
        '
        'stopautoref
        '
        Me.stopautoref.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.stopautoref.AutoSize = True
        Me.stopautoref.Location = New System.Drawing.Point(664, 500)
        Me.stopautoref.Name = "stopautoref"
        Me.stopautoref.Size = New System.Drawing.Size(107, 17)
        Me.stopautoref.TabIndex = 24
        Me.stopautoref.Text = "Stop auto-refresh"
        Me.stopautoref.UseVisualStyleBackColor = True
        '
        'filesel
        '
        Me.filesel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.filesel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.filesel.FormattingEnabled = True
        Me.filesel.Items.AddRange(New Object() {"LOG", "STA", "MSG", "DAT"})
        Me.filesel.Location = New System.Drawing.Point(510, 498)
        Me.filesel.Name = "filesel"
        Me.filesel.Size = New System.Drawing.Size(64, 21)
        Me.filesel.TabIndex = 23
        '
        'refreshbutt
        '
        Me.refreshbutt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.refreshbutt.Location = New System.Drawing.Point(580, 496)
        Me.refreshbutt.Name = "refreshbutt"
        Me.refreshbutt.Size = New System.Drawing.Size(75, 23)
        Me.refreshbutt.TabIndex = 22
        Me.refreshbutt.Text = "Refresh"
        Me.refreshbutt.UseVisualStyleBackColor = True
        '
        'stamon
        '
        Me.stamon.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.stamon.ContextMenuStrip = Me.menuMon
        Me.stamon.Font = New System.Drawing.Font("Lucida Console", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.stamon.Location = New System.Drawing.Point(510, 9)
        Me.stamon.MaxLength = 100000
        Me.stamon.Multiline = True
        Me.stamon.Name = "stamon"
        Me.stamon.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.stamon.Size = New System.Drawing.Size(573, 481)
        Me.stamon.TabIndex = 21
        Me.stamon.WordWrap = False
        '
        'menuMon
        '
        Me.menuMon.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyToolStripMenuItem, Me.CopySelectedToolStripMenuItem, Me.OpenInEditorToolStripMenuItem})
        Me.menuMon.Name = "menuMon"
        Me.menuMon.Size = New System.Drawing.Size(151, 70)
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.CopyToolStripMenuItem.Text = "Copy"
        '
        'CopySelectedToolStripMenuItem
        '
        Me.CopySelectedToolStripMenuItem.Name = "CopySelectedToolStripMenuItem"
        Me.CopySelectedToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.CopySelectedToolStripMenuItem.Text = "Copy selected"
        '
        'OpenInEditorToolStripMenuItem
        '
        Me.OpenInEditorToolStripMenuItem.Name = "OpenInEditorToolStripMenuItem"
        Me.OpenInEditorToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.OpenInEditorToolStripMenuItem.Text = "Open in editor"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 500
        '
        'openabr
        '
        Me.openabr.Filter = "File ABR|*.abr"
        Me.openabr.Title = "Open ABR..."
        '
        'saveABR
        '
        Me.saveABR.DefaultExt = "abr"
        Me.saveABR.Filter = "File ABR|*.abr"
        Me.saveABR.Title = "Save ABR..."
        '
        'ncpu
        '
        Me.ncpu.Location = New System.Drawing.Point(137, 246)
        Me.ncpu.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.ncpu.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ncpu.Name = "ncpu"
        Me.ncpu.Size = New System.Drawing.Size(47, 20)
        Me.ncpu.TabIndex = 29
        Me.ncpu.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ncpu.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(18, 249)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(113, 13)
        Me.Label4.TabIndex = 28
        Me.Label4.Text = "Number of processors:"
        '
        'TimerBat
        '
        Me.TimerBat.Interval = 2500
        '
        'Button9
        '
        Me.Button9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button9.Location = New System.Drawing.Point(871, 496)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(89, 23)
        Me.Button9.TabIndex = 28
        Me.Button9.Text = "Find errors"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'errors
        '
        Me.errors.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.errors.AutoSize = True
        Me.errors.Location = New System.Drawing.Point(966, 501)
        Me.errors.Name = "errors"
        Me.errors.Size = New System.Drawing.Size(13, 13)
        Me.errors.TabIndex = 29
        Me.errors.Text = "--"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(276, 17)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(69, 13)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Solver name:"
        '
        'solver
        '
        Me.solver.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.solver.Location = New System.Drawing.Point(350, 14)
        Me.solver.Name = "solver"
        Me.solver.Size = New System.Drawing.Size(101, 20)
        Me.solver.TabIndex = 13
        Me.solver.Text = "abaqus"
        Me.solver.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 17)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(44, 13)
        Me.Label6.TabIndex = 30
        Me.Label6.Text = "Search:"
        '
        'searchbox
        '
        Me.searchbox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.searchbox.Location = New System.Drawing.Point(55, 14)
        Me.searchbox.Name = "searchbox"
        Me.searchbox.Size = New System.Drawing.Size(101, 20)
        Me.searchbox.TabIndex = 31
        '
        'seek
        '
        Me.seek.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.seek.Location = New System.Drawing.Point(163, 13)
        Me.seek.Name = "seek"
        Me.seek.Size = New System.Drawing.Size(75, 23)
        Me.seek.TabIndex = 32
        Me.seek.Text = "Find"
        Me.seek.UseVisualStyleBackColor = True
        '
        'verCtrl
        '
        Me.verCtrl.Controls.Add(Me.a691)
        Me.verCtrl.Controls.Add(Me.a612)
        Me.verCtrl.Controls.Add(Me.a651)
        Me.verCtrl.Controls.Add(Me.solver)
        Me.verCtrl.Controls.Add(Me.Label5)
        Me.verCtrl.Location = New System.Drawing.Point(15, 197)
        Me.verCtrl.Name = "verCtrl"
        Me.verCtrl.Size = New System.Drawing.Size(480, 42)
        Me.verCtrl.TabIndex = 34
        Me.verCtrl.TabStop = False
        Me.verCtrl.Text = "Version"
        '
        'a691
        '
        Me.a691.AutoSize = True
        Me.a691.Checked = True
        Me.a691.Location = New System.Drawing.Point(91, 15)
        Me.a691.Name = "a691"
        Me.a691.Size = New System.Drawing.Size(66, 17)
        Me.a691.TabIndex = 2
        Me.a691.TabStop = True
        Me.a691.Text = "6.9 32bit"
        Me.a691.UseVisualStyleBackColor = True
        '
        'a612
        '
        Me.a612.AutoSize = True
        Me.a612.Location = New System.Drawing.Point(163, 15)
        Me.a612.Name = "a612"
        Me.a612.Size = New System.Drawing.Size(72, 17)
        Me.a612.TabIndex = 1
        Me.a612.Text = "6.12 64bit"
        Me.a612.UseVisualStyleBackColor = True
        '
        'a651
        '
        Me.a651.AutoSize = True
        Me.a651.Location = New System.Drawing.Point(20, 15)
        Me.a651.Name = "a651"
        Me.a651.Size = New System.Drawing.Size(66, 17)
        Me.a651.TabIndex = 0
        Me.a651.Text = "6.5 32bit"
        Me.a651.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.Controls.Add(Me.seek)
        Me.GroupBox5.Controls.Add(Me.Label6)
        Me.GroupBox5.Controls.Add(Me.searchbox)
        Me.GroupBox5.Location = New System.Drawing.Point(251, 477)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(244, 42)
        Me.GroupBox5.TabIndex = 35
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Search inside output logs:"
        '
        'overw
        '
        Me.overw.AutoSize = True
        Me.overw.Location = New System.Drawing.Point(424, 84)
        Me.overw.Name = "overw"
        Me.overw.Size = New System.Drawing.Size(71, 17)
        Me.overw.TabIndex = 36
        Me.overw.Text = "Overwrite"
        Me.overw.UseVisualStyleBackColor = True
        '
        'main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1100, 526)
        Me.Controls.Add(Me.overw)
        Me.Controls.Add(Me.ncpu)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.verCtrl)
        Me.Controls.Add(Me.errors)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.aot)
        Me.Controls.Add(Me.stopautoref)
        Me.Controls.Add(Me.filesel)
        Me.Controls.Add(Me.refreshbutt)
        Me.Controls.Add(Me.stamon)
        Me.Controls.Add(Me.incl)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.runbutt)
        Me.Controls.Add(Me.anmon)
        Me.Controls.Add(Me.termbutt)
        Me.Controls.Add(Me.analisi)
        Me.Controls.Add(Me.closebutt)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(1108, 450)
        Me.Name = "main"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ABAQUS Runner GUI"
        CType(Me.analisi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.menuJobs.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.menuMon.ResumeLayout(False)
        CType(Me.ncpu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.verCtrl.ResumeLayout(False)
        Me.verCtrl.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents closebutt As System.Windows.Forms.Button
    Friend WithEvents analisi As System.Windows.Forms.DataGridView
    Friend WithEvents termbutt As System.Windows.Forms.Button
    Friend WithEvents runbutt As System.Windows.Forms.Button
    Friend WithEvents inpbutt As System.Windows.Forms.Button
    Friend WithEvents openinp As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents user As System.Windows.Forms.TextBox
    Friend WithEvents usecomp As System.Windows.Forms.CheckBox
    Friend WithEvents selrout As System.Windows.Forms.Button
    Friend WithEvents checkt As System.Windows.Forms.Timer
    Friend WithEvents openuser As System.Windows.Forms.OpenFileDialog
    Friend WithEvents anmon As System.Windows.Forms.TextBox
    Friend WithEvents TimerAn As System.Windows.Forms.Timer
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents comboc As System.Windows.Forms.CheckBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents screxec As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents incl As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents oldjob As System.Windows.Forms.TextBox
    Friend WithEvents oldsel As System.Windows.Forms.Button
    Friend WithEvents ojob As System.Windows.Forms.CheckBox
    Friend WithEvents routs As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents aot As System.Windows.Forms.CheckBox
    Friend WithEvents stopautoref As System.Windows.Forms.CheckBox
    Friend WithEvents filesel As System.Windows.Forms.ComboBox
    Friend WithEvents refreshbutt As System.Windows.Forms.Button
    Friend WithEvents stamon As System.Windows.Forms.TextBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents openabr As System.Windows.Forms.OpenFileDialog
    Friend WithEvents saveABR As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ncpu As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TimerBat As System.Windows.Forms.Timer
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents errors As System.Windows.Forms.Label
    Friend WithEvents menuJobs As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents UnloadpyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditpyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuMon As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopySelectedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents solver As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents searchbox As System.Windows.Forms.TextBox
    Friend WithEvents seek As System.Windows.Forms.Button
    Friend WithEvents OpenInEditorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents verCtrl As System.Windows.Forms.GroupBox
    Friend WithEvents a612 As System.Windows.Forms.RadioButton
    Friend WithEvents a651 As System.Windows.Forms.RadioButton
    Friend WithEvents a691 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents dbg As System.Windows.Forms.CheckBox
    Friend WithEvents Nome As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Path As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Status As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Python As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Batch As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents overw As System.Windows.Forms.CheckBox
    Friend WithEvents EditINPToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents compMas As System.Windows.Forms.CheckBox

End Class
