Namespace TelsaLia
Partial Class Styring
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private WithEvents label5 As Label
    Private WithEvents wANUSER As DataGridViewTextBoxColumn
    Private WithEvents wANNAFN As DataGridViewTextBoxColumn
    Private WithEvents wANTEGUND As DataGridViewTextBoxColumn
    Private WithEvents wANLEYFI As DataGridViewTextBoxColumn
    Private WithEvents wRRN1 As DataGridViewTextBoxColumn
    Private WithEvents txtWLeit As TextBox
    Private WithEvents label4 As Label
    Private WithEvents cboLEYFI As ComboBox
    Private WithEvents txtwUSER As TextBox
    Private WithEvents txtwNAFN As TextBox
    Private WithEvents TxtwTEGUND As TextBox
    Private WithEvents dataGridLEYFI As DataGridView
    Private WithEvents timer1 As Timer
    Private WithEvents label3 As Label
    Private WithEvents btnAdd As Button
    Private WithEvents MnuLEYFI As ContextMenuStrip
    Private WithEvents toolStripMnuBreyta As ToolStripMenuItem
    Private WithEvents toolStripMnuNy As ToolStripMenuItem
    Private WithEvents toolStripMnuEyda As ToolStripMenuItem
    Private WithEvents toolTip1 As ToolTip
    Private WithEvents label6 As Label
    Private WithEvents btnChange As Button
    Private WithEvents label1 As Label
    Private WithEvents LblUSER As Label
    Private WithEvents btnDelete As Button
    Private WithEvents label2 As Label
    Private WithEvents groupbox1 As GroupBox
    Private WithEvents btnExit As Button
    Private WithEvents Msg As Label

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Styring))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.components = New System.ComponentModel.Container()
        Me.timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.label3 = New System.Windows.Forms.Label()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.dataGridLEYFI = New System.Windows.Forms.DataGridView()
        Me.wANUSER = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.wANNAFN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.wANTEGUND = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.wANLEYFI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.wRRN1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MnuLEYFI = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.toolStripMnuBreyta = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripMnuNy = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripMnuEyda = New System.Windows.Forms.ToolStripMenuItem()
        Me.label6 = New System.Windows.Forms.Label()
        Me.btnChange = New System.Windows.Forms.Button()
        Me.txtwUSER = New System.Windows.Forms.TextBox()
        Me.txtwNAFN = New System.Windows.Forms.TextBox()
        Me.label1 = New System.Windows.Forms.Label()
        Me.LblUSER = New System.Windows.Forms.Label()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.TxtwTEGUND = New System.Windows.Forms.TextBox()
        Me.toolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtWLeit = New System.Windows.Forms.TextBox()
        Me.cboLEYFI = New System.Windows.Forms.ComboBox()
        Me.label2 = New System.Windows.Forms.Label()
        Me.groupbox1 = New System.Windows.Forms.GroupBox()
        Me.label4 = New System.Windows.Forms.Label()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.Msg = New System.Windows.Forms.Label()
        Me.label5 = New System.Windows.Forms.Label()
        CType(Me.dataGridLEYFI, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MnuLEYFI.SuspendLayout()
        Me.groupbox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'timer1
        '
        '
        'label3
        '
        Me.label3.AutoSize = True
        Me.label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.label3.Location = New System.Drawing.Point(347, 16)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(52, 13)
        Me.label3.TabIndex = 17
        Me.label3.Text = "Leyfisteg."
        Me.label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnAdd
        '
        Me.btnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdd.Image = CType(resources.GetObject("btnAdd.Image"), System.Drawing.Image)
        Me.btnAdd.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnAdd.Location = New System.Drawing.Point(489, 31)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(74, 25)
        Me.btnAdd.TabIndex = 6
        Me.btnAdd.Text = "Stofna"
        Me.btnAdd.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAdd.Visible = False
        '
        'dataGridLEYFI
        '
        Me.dataGridLEYFI.AllowUserToResizeColumns = False
        Me.dataGridLEYFI.AllowUserToResizeRows = False
        Me.dataGridLEYFI.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dataGridLEYFI.BackgroundColor = System.Drawing.SystemColors.ButtonFace
        Me.dataGridLEYFI.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dataGridLEYFI.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.wANUSER, Me.wANNAFN, Me.wANTEGUND, Me.wANLEYFI, Me.wRRN1})
        Me.dataGridLEYFI.ContextMenuStrip = Me.MnuLEYFI
        Me.dataGridLEYFI.Location = New System.Drawing.Point(19, 63)
        Me.dataGridLEYFI.Margin = New System.Windows.Forms.Padding(2)
        Me.dataGridLEYFI.Name = "dataGridLEYFI"
        Me.dataGridLEYFI.ReadOnly = True
        Me.dataGridLEYFI.RowHeadersVisible = False
        Me.dataGridLEYFI.RowTemplate.Height = 24
        Me.dataGridLEYFI.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dataGridLEYFI.Size = New System.Drawing.Size(589, 278)
        Me.dataGridLEYFI.TabIndex = 27
        Me.toolTip1.SetToolTip(Me.dataGridLEYFI, "Hægri smella til að fá upp valmynd")
        '
        'wANUSER
        '
        Me.wANUSER.DataPropertyName = "mANUSER"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.wANUSER.DefaultCellStyle = DataGridViewCellStyle1
        Me.wANUSER.HeaderText = "Notandanafn"
        Me.wANUSER.MaxInputLength = 30
        Me.wANUSER.Name = "wANUSER"
        Me.wANUSER.ReadOnly = True
        Me.wANUSER.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.wANUSER.Width = 250
        '
        'wANNAFN
        '
        Me.wANNAFN.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.wANNAFN.DataPropertyName = "mANNAFN"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.wANNAFN.DefaultCellStyle = DataGridViewCellStyle2
        Me.wANNAFN.HeaderText = "Nafn notanda"
        Me.wANNAFN.MaxInputLength = 31
        Me.wANNAFN.Name = "wANNAFN"
        Me.wANNAFN.ReadOnly = True
        Me.wANNAFN.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'wANTEGUND
        '
        Me.wANTEGUND.DataPropertyName = "mANTEGUND"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.wANTEGUND.DefaultCellStyle = DataGridViewCellStyle3
        Me.wANTEGUND.FillWeight = 50.0!
        Me.wANTEGUND.HeaderText = "Leyfistegund"
        Me.wANTEGUND.MaxInputLength = 10
        Me.wANTEGUND.Name = "wANTEGUND"
        Me.wANTEGUND.ReadOnly = True
        '
        'wANLEYFI
        '
        Me.wANLEYFI.DataPropertyName = "mANLEYFI"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.wANLEYFI.DefaultCellStyle = DataGridViewCellStyle4
        Me.wANLEYFI.HeaderText = "Leyfi J/N"
        Me.wANLEYFI.MaxInputLength = 1
        Me.wANLEYFI.Name = "wANLEYFI"
        Me.wANLEYFI.ReadOnly = True
        Me.wANLEYFI.Width = 50
        '
        'wRRN1
        '
        Me.wRRN1.DataPropertyName = "mRRN1"
        Me.wRRN1.HeaderText = "RRN1"
        Me.wRRN1.Name = "wRRN1"
        Me.wRRN1.ReadOnly = True
        Me.wRRN1.Visible = False
        '
        'MnuLEYFI
        '
        Me.MnuLEYFI.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolStripMnuBreyta, Me.toolStripMnuNy, Me.toolStripMnuEyda})
        Me.MnuLEYFI.Name = "MnuLEYFI"
        Me.MnuLEYFI.Size = New System.Drawing.Size(144, 70)
        Me.MnuLEYFI.Text = "Viðhald"
        '
        'toolStripMnuBreyta
        '
        Me.toolStripMnuBreyta.Name = "toolStripMnuBreyta"
        Me.toolStripMnuBreyta.Size = New System.Drawing.Size(143, 22)
        Me.toolStripMnuBreyta.Text = "Breyta færslu"
        '
        'toolStripMnuNy
        '
        Me.toolStripMnuNy.Name = "toolStripMnuNy"
        Me.toolStripMnuNy.Size = New System.Drawing.Size(143, 22)
        Me.toolStripMnuNy.Text = "Ný færsla"
        '
        'toolStripMnuEyda
        '
        Me.toolStripMnuEyda.Name = "toolStripMnuEyda"
        Me.toolStripMnuEyda.Size = New System.Drawing.Size(143, 22)
        Me.toolStripMnuEyda.Text = "Eyða færslu"
        '
        'label6
        '
        Me.label6.AutoSize = True
        Me.label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label6.Location = New System.Drawing.Point(16, 32)
        Me.label6.Name = "label6"
        Me.label6.Size = New System.Drawing.Size(102, 13)
        Me.label6.TabIndex = 26
        Me.label6.Text = "&Staðsetja á notanda"
        '
        'btnChange
        '
        Me.btnChange.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnChange.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnChange.Image = CType(resources.GetObject("btnChange.Image"), System.Drawing.Image)
        Me.btnChange.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnChange.Location = New System.Drawing.Point(489, 30)
        Me.btnChange.Name = "btnChange"
        Me.btnChange.Size = New System.Drawing.Size(74, 27)
        Me.btnChange.TabIndex = 8
        Me.btnChange.Text = "&Breyta"
        Me.btnChange.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnChange.Visible = False
        '
        'txtwUSER
        '
        Me.txtwUSER.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtwUSER.Location = New System.Drawing.Point(6, 31)
        Me.txtwUSER.MaxLength = 30
        Me.txtwUSER.Name = "txtwUSER"
        Me.txtwUSER.Size = New System.Drawing.Size(163, 20)
        Me.txtwUSER.TabIndex = 2
        Me.toolTip1.SetToolTip(Me.txtwUSER, "Notandanafnið er hér")
        '
        'txtwNAFN
        '
        Me.txtwNAFN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtwNAFN.Location = New System.Drawing.Point(175, 30)
        Me.txtwNAFN.MaxLength = 31
        Me.txtwNAFN.Name = "txtwNAFN"
        Me.txtwNAFN.Size = New System.Drawing.Size(166, 20)
        Me.txtwNAFN.TabIndex = 3
        Me.toolTip1.SetToolTip(Me.txtwNAFN, "Nafn notandans")
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label1.ForeColor = System.Drawing.SystemColors.GrayText
        Me.label1.Location = New System.Drawing.Point(176, 16)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(69, 13)
        Me.label1.TabIndex = 15
        Me.label1.Text = "Notandanafn"
        Me.label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LblUSER
        '
        Me.LblUSER.AutoSize = True
        Me.LblUSER.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblUSER.ForeColor = System.Drawing.SystemColors.GrayText
        Me.LblUSER.Location = New System.Drawing.Point(6, 16)
        Me.LblUSER.Name = "LblUSER"
        Me.LblUSER.Size = New System.Drawing.Size(44, 13)
        Me.LblUSER.TabIndex = 8
        Me.LblUSER.Text = "Notandi"
        Me.LblUSER.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelete.Image = CType(resources.GetObject("btnDelete.Image"), System.Drawing.Image)
        Me.btnDelete.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnDelete.Location = New System.Drawing.Point(489, 32)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(74, 20)
        Me.btnDelete.TabIndex = 7
        Me.btnDelete.Text = "Eyða"
        Me.btnDelete.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnDelete.Visible = False
        '
        'TxtwTEGUND
        '
        Me.TxtwTEGUND.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtwTEGUND.Location = New System.Drawing.Point(347, 31)
        Me.TxtwTEGUND.MaxLength = 10
        Me.TxtwTEGUND.Name = "TxtwTEGUND"
        Me.TxtwTEGUND.Size = New System.Drawing.Size(80, 20)
        Me.TxtwTEGUND.TabIndex = 4
        Me.toolTip1.SetToolTip(Me.TxtwTEGUND, "Tegund leyfis")
        '
        'txtWLeit
        '
        Me.txtWLeit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWLeit.Location = New System.Drawing.Point(121, 29)
        Me.txtWLeit.MaxLength = 4
        Me.txtWLeit.Name = "txtWLeit"
        Me.txtWLeit.Size = New System.Drawing.Size(163, 20)
        Me.txtWLeit.TabIndex = 25
        Me.toolTip1.SetToolTip(Me.txtWLeit, "Sláðu inn sveitarfélagsnúmer til að staðsetja í skránni")
        '
        'cboLEYFI
        '
        Me.cboLEYFI.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cboLEYFI.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLEYFI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboLEYFI.FormattingEnabled = True
        Me.cboLEYFI.Location = New System.Drawing.Point(436, 33)
        Me.cboLEYFI.Name = "cboLEYFI"
        Me.cboLEYFI.Size = New System.Drawing.Size(42, 21)
        Me.cboLEYFI.Sorted = True
        Me.cboLEYFI.TabIndex = 5
        Me.toolTip1.SetToolTip(Me.cboLEYFI, "Hefur notandi leyfi J/N")
        '
        'label2
        '
        Me.label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.label2.AutoSize = True
        Me.label2.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label2.ForeColor = System.Drawing.Color.MidnightBlue
        Me.label2.Location = New System.Drawing.Point(345, 9)
        Me.label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(273, 22)
        Me.label2.TabIndex = 30
        Me.label2.Text = "Þjóðarsýn - Aðgangsstýring "
        '
        'groupbox1
        '
        Me.groupbox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.groupbox1.Controls.Add(Me.txtwUSER)
        Me.groupbox1.Controls.Add(Me.TxtwTEGUND)
        Me.groupbox1.Controls.Add(Me.txtwNAFN)
        Me.groupbox1.Controls.Add(Me.label4)
        Me.groupbox1.Controls.Add(Me.cboLEYFI)
        Me.groupbox1.Controls.Add(Me.label3)
        Me.groupbox1.Controls.Add(Me.btnAdd)
        Me.groupbox1.Controls.Add(Me.btnChange)
        Me.groupbox1.Controls.Add(Me.label1)
        Me.groupbox1.Controls.Add(Me.LblUSER)
        Me.groupbox1.Controls.Add(Me.btnDelete)
        Me.groupbox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.groupbox1.Location = New System.Drawing.Point(19, 346)
        Me.groupbox1.Name = "groupbox1"
        Me.groupbox1.Size = New System.Drawing.Size(589, 68)
        Me.groupbox1.TabIndex = 29
        Me.groupbox1.TabStop = False
        Me.groupbox1.Text = "Ákveðin leyfisfærsla"
        Me.groupbox1.Visible = False
        '
        'label4
        '
        Me.label4.AutoSize = True
        Me.label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.label4.Location = New System.Drawing.Point(433, 16)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(29, 13)
        Me.label4.TabIndex = 19
        Me.label4.Text = "Leyfi"
        Me.label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnExit
        '
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExit.Image = CType(resources.GetObject("btnExit.Image"), System.Drawing.Image)
        Me.btnExit.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnExit.Location = New System.Drawing.Point(508, 420)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(74, 25)
        Me.btnExit.TabIndex = 10
        Me.btnExit.Text = "&Hætta"
        Me.btnExit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Msg
        '
        Me.Msg.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Msg.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Msg.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Msg.Location = New System.Drawing.Point(19, 417)
        Me.Msg.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Msg.Name = "Msg"
        Me.Msg.Size = New System.Drawing.Size(401, 15)
        Me.Msg.TabIndex = 31
        Me.Msg.Text = "Hægri smella á valda línu = Valmynd"
        Me.Msg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'label5
        '
        Me.label5.AutoSize = True
        Me.label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label5.Location = New System.Drawing.Point(514, 32)
        Me.label5.Name = "label5"
        Me.label5.Size = New System.Drawing.Size(83, 13)
        Me.label5.TabIndex = 32
        Me.label5.Text = "Útgáfa jan 2025"
        '
        'Styring
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(629, 455)
        Me.Controls.Add(Me.label5)
        Me.Controls.Add(Me.dataGridLEYFI)
        Me.Controls.Add(Me.label6)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.groupbox1)
        Me.Controls.Add(Me.txtWLeit)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.Msg)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(636, 460)
        Me.Name = "Styring"
        Me.Text = "Aðgangsstýringar í Þjóðarsýn - EINGÖNGU FYRIR TÖLVUDEILD !"
        CType(Me.dataGridLEYFI, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MnuLEYFI.ResumeLayout(False)
        Me.groupbox1.ResumeLayout(False)
        Me.groupbox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
