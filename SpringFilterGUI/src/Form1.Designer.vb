<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.listb = New System.Windows.Forms.ListBox()
        Me.zgc1 = New ZedGraph.ZedGraphControl()
        Me.resizebutt = New System.Windows.Forms.Button()
        Me.exportIMG = New System.Windows.Forms.Button()
        Me.saveimage = New System.Windows.Forms.SaveFileDialog()
        Me.comboc = New System.Windows.Forms.CheckBox()
        Me.extrSV = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.maxX = New System.Windows.Forms.Label()
        Me.maxY = New System.Windows.Forms.Label()
        Me.findbutt = New System.Windows.Forms.Button()
        Me.sprnum = New System.Windows.Forms.TextBox()
        Me.allmaxY = New System.Windows.Forms.Label()
        Me.allmaxX = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.timesel = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.xval = New System.Windows.Forms.TextBox()
        Me.yval = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.timeMax = New System.Windows.Forms.Label()
        Me.totmolle = New System.Windows.Forms.Label()
        Me.sprDmax = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.sprFmax = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.b64 = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.numVars = New System.Windows.Forms.TextBox()
        Me.comboM = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'listb
        '
        Me.listb.AllowDrop = True
        Me.listb.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.listb.FormattingEnabled = True
        Me.listb.Location = New System.Drawing.Point(7, 5)
        Me.listb.Name = "listb"
        Me.listb.Size = New System.Drawing.Size(151, 251)
        Me.listb.TabIndex = 1
        '
        'zgc1
        '
        Me.zgc1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.zgc1.Location = New System.Drawing.Point(166, 5)
        Me.zgc1.Name = "zgc1"
        Me.zgc1.ScrollGrace = 0.0R
        Me.zgc1.ScrollMaxX = 0.0R
        Me.zgc1.ScrollMaxY = 0.0R
        Me.zgc1.ScrollMaxY2 = 0.0R
        Me.zgc1.ScrollMinX = 0.0R
        Me.zgc1.ScrollMinY = 0.0R
        Me.zgc1.ScrollMinY2 = 0.0R
        Me.zgc1.Size = New System.Drawing.Size(616, 463)
        Me.zgc1.TabIndex = 2
        '
        'resizebutt
        '
        Me.resizebutt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.resizebutt.Location = New System.Drawing.Point(84, 456)
        Me.resizebutt.Name = "resizebutt"
        Me.resizebutt.Size = New System.Drawing.Size(71, 25)
        Me.resizebutt.TabIndex = 3
        Me.resizebutt.Text = "Resize plot"
        Me.resizebutt.UseVisualStyleBackColor = True
        '
        'exportIMG
        '
        Me.exportIMG.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.exportIMG.Location = New System.Drawing.Point(84, 413)
        Me.exportIMG.Name = "exportIMG"
        Me.exportIMG.Size = New System.Drawing.Size(71, 40)
        Me.exportIMG.TabIndex = 4
        Me.exportIMG.Text = "Export image"
        Me.exportIMG.UseVisualStyleBackColor = True
        '
        'saveimage
        '
        Me.saveimage.DefaultExt = "bmp"
        Me.saveimage.Filter = "Bitmap Image|*.bmp"
        '
        'comboc
        '
        Me.comboc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.comboc.AutoSize = True
        Me.comboc.Location = New System.Drawing.Point(7, 483)
        Me.comboc.Name = "comboc"
        Me.comboc.Size = New System.Drawing.Size(59, 17)
        Me.comboc.TabIndex = 5
        Me.comboc.Text = "Combo"
        Me.comboc.UseVisualStyleBackColor = True
        '
        'extrSV
        '
        Me.extrSV.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.extrSV.Location = New System.Drawing.Point(7, 413)
        Me.extrSV.Name = "extrSV"
        Me.extrSV.Size = New System.Drawing.Size(71, 40)
        Me.extrSV.TabIndex = 6
        Me.extrSV.Text = "Extract series"
        Me.extrSV.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(166, 474)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Maximum X:"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(364, 474)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Maximum Y:"
        '
        'maxX
        '
        Me.maxX.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.maxX.AutoSize = True
        Me.maxX.Location = New System.Drawing.Point(236, 474)
        Me.maxX.Name = "maxX"
        Me.maxX.Size = New System.Drawing.Size(10, 13)
        Me.maxX.TabIndex = 9
        Me.maxX.Text = "-"
        '
        'maxY
        '
        Me.maxY.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.maxY.AutoSize = True
        Me.maxY.Location = New System.Drawing.Point(434, 474)
        Me.maxY.Name = "maxY"
        Me.maxY.Size = New System.Drawing.Size(10, 13)
        Me.maxY.TabIndex = 10
        Me.maxY.Text = "-"
        '
        'findbutt
        '
        Me.findbutt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.findbutt.Location = New System.Drawing.Point(101, 356)
        Me.findbutt.Name = "findbutt"
        Me.findbutt.Size = New System.Drawing.Size(51, 21)
        Me.findbutt.TabIndex = 11
        Me.findbutt.Text = "Find"
        Me.findbutt.UseVisualStyleBackColor = True
        '
        'sprnum
        '
        Me.sprnum.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.sprnum.Location = New System.Drawing.Point(4, 356)
        Me.sprnum.Name = "sprnum"
        Me.sprnum.Size = New System.Drawing.Size(91, 20)
        Me.sprnum.TabIndex = 12
        Me.sprnum.Text = "0"
        Me.sprnum.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'allmaxY
        '
        Me.allmaxY.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.allmaxY.AutoSize = True
        Me.allmaxY.Location = New System.Drawing.Point(524, 489)
        Me.allmaxY.Name = "allmaxY"
        Me.allmaxY.Size = New System.Drawing.Size(10, 13)
        Me.allmaxY.TabIndex = 16
        Me.allmaxY.Text = "-"
        '
        'allmaxX
        '
        Me.allmaxX.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.allmaxX.AutoSize = True
        Me.allmaxX.Location = New System.Drawing.Point(236, 489)
        Me.allmaxX.Name = "allmaxX"
        Me.allmaxX.Size = New System.Drawing.Size(10, 13)
        Me.allmaxX.TabIndex = 15
        Me.allmaxX.Text = "-"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(454, 489)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(61, 13)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "ALL max Y:"
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(166, 489)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(61, 13)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "ALL max X:"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(4, 339)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 13)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Find spring:"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(4, 266)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 13)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "Find time:"
        '
        'timesel
        '
        Me.timesel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.timesel.Location = New System.Drawing.Point(4, 285)
        Me.timesel.Name = "timesel"
        Me.timesel.Size = New System.Drawing.Size(64, 20)
        Me.timesel.TabIndex = 19
        Me.timesel.Text = "0"
        Me.timesel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(81, 285)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(33, 21)
        Me.Button1.TabIndex = 18
        Me.Button1.Text = "Go"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button2.Location = New System.Drawing.Point(120, 285)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(37, 21)
        Me.Button2.TabIndex = 21
        Me.Button2.Text = "Del"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'xval
        '
        Me.xval.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.xval.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.xval.Location = New System.Drawing.Point(20, 311)
        Me.xval.Name = "xval"
        Me.xval.Size = New System.Drawing.Size(55, 20)
        Me.xval.TabIndex = 22
        Me.xval.Text = "0"
        Me.xval.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'yval
        '
        Me.yval.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.yval.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.yval.Location = New System.Drawing.Point(100, 311)
        Me.yval.Name = "yval"
        Me.yval.Size = New System.Drawing.Size(56, 20)
        Me.yval.TabIndex = 23
        Me.yval.Text = "0"
        Me.yval.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(4, 314)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(14, 13)
        Me.Label7.TabIndex = 24
        Me.Label7.Text = "X"
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(85, 314)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(14, 13)
        Me.Label8.TabIndex = 25
        Me.Label8.Text = "Y"
        '
        'timeMax
        '
        Me.timeMax.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.timeMax.AutoSize = True
        Me.timeMax.Location = New System.Drawing.Point(97, 266)
        Me.timeMax.Name = "timeMax"
        Me.timeMax.Size = New System.Drawing.Size(10, 13)
        Me.timeMax.TabIndex = 26
        Me.timeMax.Text = "-"
        '
        'totmolle
        '
        Me.totmolle.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.totmolle.AutoSize = True
        Me.totmolle.Location = New System.Drawing.Point(97, 339)
        Me.totmolle.Name = "totmolle"
        Me.totmolle.Size = New System.Drawing.Size(10, 13)
        Me.totmolle.TabIndex = 27
        Me.totmolle.Text = "-"
        '
        'sprDmax
        '
        Me.sprDmax.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.sprDmax.AutoSize = True
        Me.sprDmax.Location = New System.Drawing.Point(395, 489)
        Me.sprDmax.Name = "sprDmax"
        Me.sprDmax.Size = New System.Drawing.Size(10, 13)
        Me.sprDmax.TabIndex = 29
        Me.sprDmax.Text = "-"
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(325, 489)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(46, 13)
        Me.Label10.TabIndex = 28
        Me.Label10.Text = "in spring"
        '
        'sprFmax
        '
        Me.sprFmax.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.sprFmax.AutoSize = True
        Me.sprFmax.Location = New System.Drawing.Point(678, 489)
        Me.sprFmax.Name = "sprFmax"
        Me.sprFmax.Size = New System.Drawing.Size(10, 13)
        Me.sprFmax.TabIndex = 31
        Me.sprFmax.Text = "-"
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(608, 489)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(46, 13)
        Me.Label11.TabIndex = 30
        Me.Label11.Text = "in spring"
        '
        'b64
        '
        Me.b64.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.b64.AutoSize = True
        Me.b64.Location = New System.Drawing.Point(7, 462)
        Me.b64.Name = "b64"
        Me.b64.Size = New System.Drawing.Size(49, 17)
        Me.b64.TabIndex = 32
        Me.b64.Text = "64bit"
        Me.b64.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(1, 390)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(70, 13)
        Me.Label9.TabIndex = 33
        Me.Label9.Text = "Num. of vars:"
        '
        'numVars
        '
        Me.numVars.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.numVars.Location = New System.Drawing.Point(84, 387)
        Me.numVars.Name = "numVars"
        Me.numVars.Size = New System.Drawing.Size(64, 20)
        Me.numVars.TabIndex = 34
        Me.numVars.Text = "99"
        Me.numVars.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'comboM
        '
        Me.comboM.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.comboM.AutoSize = True
        Me.comboM.Location = New System.Drawing.Point(84, 483)
        Me.comboM.Name = "comboM"
        Me.comboM.Size = New System.Drawing.Size(68, 17)
        Me.comboM.TabIndex = 35
        Me.comboM.Text = "ComboM"
        Me.comboM.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(783, 504)
        Me.Controls.Add(Me.comboM)
        Me.Controls.Add(Me.numVars)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.b64)
        Me.Controls.Add(Me.sprFmax)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.sprDmax)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.totmolle)
        Me.Controls.Add(Me.timeMax)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.yval)
        Me.Controls.Add(Me.xval)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.timesel)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.allmaxY)
        Me.Controls.Add(Me.allmaxX)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.sprnum)
        Me.Controls.Add(Me.findbutt)
        Me.Controls.Add(Me.maxY)
        Me.Controls.Add(Me.maxX)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.extrSV)
        Me.Controls.Add(Me.comboc)
        Me.Controls.Add(Me.exportIMG)
        Me.Controls.Add(Me.resizebutt)
        Me.Controls.Add(Me.zgc1)
        Me.Controls.Add(Me.listb)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SpringFilter GUI"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents listb As System.Windows.Forms.ListBox
    Friend WithEvents zgc1 As ZedGraph.ZedGraphControl
    Friend WithEvents resizebutt As System.Windows.Forms.Button
    Friend WithEvents exportIMG As System.Windows.Forms.Button
    Friend WithEvents saveimage As System.Windows.Forms.SaveFileDialog
    Friend WithEvents comboc As System.Windows.Forms.CheckBox
    Friend WithEvents extrSV As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents maxX As System.Windows.Forms.Label
    Friend WithEvents maxY As System.Windows.Forms.Label
    Friend WithEvents findbutt As System.Windows.Forms.Button
    Friend WithEvents sprnum As System.Windows.Forms.TextBox
    Friend WithEvents allmaxY As System.Windows.Forms.Label
    Friend WithEvents allmaxX As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents timesel As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents xval As System.Windows.Forms.TextBox
    Friend WithEvents yval As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents timeMax As System.Windows.Forms.Label
    Friend WithEvents totmolle As System.Windows.Forms.Label
    Friend WithEvents sprDmax As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents sprFmax As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents b64 As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents numVars As System.Windows.Forms.TextBox
    Friend WithEvents comboM As System.Windows.Forms.CheckBox

End Class
