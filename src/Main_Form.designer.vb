Partial Class Main_Form
  Inherits System.Windows.Forms.Form

  'Form overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      If Not (components Is Nothing) Then
        components.Dispose()
      End If
    End If
    MyBase.Dispose(disposing)
  End Sub

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  Private lbl_jtag_chain As System.Windows.Forms.Label
  Private chklst_jtag_chain As System.Windows.Forms.CheckedListBox
  Private lbl_update_from_file As System.Windows.Forms.Label
  Private cmd_update_from_file As System.Windows.Forms.Button
  Private lbl_test_point_keepouts As System.Windows.Forms.Label
  Private cmd_test_point_keepouts As System.Windows.Forms.Button
  Private rb_both As System.Windows.Forms.RadioButton
  Private pb_status As System.Windows.Forms.ProgressBar
  Private lbl_status As System.Windows.Forms.Label
  Private rb_top As System.Windows.Forms.RadioButton
  Private rb_bottom As System.Windows.Forms.RadioButton
  Private grp_select_side As System.Windows.Forms.GroupBox
  Private cmd_test As System.Windows.Forms.Button
  Private cmd_go As System.Windows.Forms.Button
  Private lbl_min_vias As System.Windows.Forms.Label
  Private txt_min_vias As System.Windows.Forms.TextBox
  Private lbl_show_only As System.Windows.Forms.Label
  Private chklst_show_only As System.Windows.Forms.CheckedListBox
  Private chk_check_all As System.Windows.Forms.CheckBox
  Public dlg_open As System.Windows.Forms.OpenFileDialog
  Private cmd_quit As System.Windows.Forms.Button
  Public dlg_save As System.Windows.Forms.SaveFileDialog
  Private imageList1 As System.Windows.Forms.ImageList
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main_Form))
    Me.dlg_open = New System.Windows.Forms.OpenFileDialog()
    Me.imageList1 = New System.Windows.Forms.ImageList(Me.components)
    Me.dlg_save = New System.Windows.Forms.SaveFileDialog()
    Me.cmd_quit = New System.Windows.Forms.Button()
    Me.chk_check_all = New System.Windows.Forms.CheckBox()
    Me.chklst_show_only = New System.Windows.Forms.CheckedListBox()
    Me.lbl_show_only = New System.Windows.Forms.Label()
    Me.cmd_go = New System.Windows.Forms.Button()
    Me.txt_min_vias = New System.Windows.Forms.TextBox()
    Me.lbl_min_vias = New System.Windows.Forms.Label()
    Me.cmd_test = New System.Windows.Forms.Button()
    Me.grp_select_side = New System.Windows.Forms.GroupBox()
    Me.rb_both = New System.Windows.Forms.RadioButton()
    Me.rb_bottom = New System.Windows.Forms.RadioButton()
    Me.rb_top = New System.Windows.Forms.RadioButton()
    Me.lbl_status = New System.Windows.Forms.Label()
    Me.pb_status = New System.Windows.Forms.ProgressBar()
    Me.cmd_test_point_keepouts = New System.Windows.Forms.Button()
    Me.lbl_test_point_keepouts = New System.Windows.Forms.Label()
    Me.cmd_update_from_file = New System.Windows.Forms.Button()
    Me.lbl_update_from_file = New System.Windows.Forms.Label()
    Me.chklst_jtag_chain = New System.Windows.Forms.CheckedListBox()
    Me.lbl_jtag_chain = New System.Windows.Forms.Label()
    Me.grp_select_side.SuspendLayout
    Me.SuspendLayout
    '
    'dlg_open
    '
    Me.dlg_open.Multiselect = true
    '
    'imageList1
    '
    Me.imageList1.ImageStream = CType(resources.GetObject("imageList1.ImageStream"),System.Windows.Forms.ImageListStreamer)
    Me.imageList1.TransparentColor = System.Drawing.Color.Transparent
    Me.imageList1.Images.SetKeyName(0, "Button Next.ico")
    Me.imageList1.Images.SetKeyName(1, "Button Previous.ico")
    Me.imageList1.Images.SetKeyName(2, "Button Refresh.ico")
    '
    'cmd_quit
    '
    Me.cmd_quit.BackColor = System.Drawing.Color.DarkRed
    Me.cmd_quit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point,CType(0,Byte))
    Me.cmd_quit.ForeColor = System.Drawing.Color.White
    Me.cmd_quit.Location = New System.Drawing.Point(95, 253)
    Me.cmd_quit.Name = "cmd_quit"
    Me.cmd_quit.Size = New System.Drawing.Size(73, 24)
    Me.cmd_quit.TabIndex = 14
    Me.cmd_quit.Text = "E X I T"
    Me.cmd_quit.UseVisualStyleBackColor = false
    AddHandler Me.cmd_quit.Click, AddressOf Me.Cmd_quitClick
    '
    'chk_check_all
    '
    Me.chk_check_all.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point,CType(0,Byte))
    Me.chk_check_all.Location = New System.Drawing.Point(211, 254)
    Me.chk_check_all.Name = "chk_check_all"
    Me.chk_check_all.Size = New System.Drawing.Size(118, 18)
    Me.chk_check_all.TabIndex = 35
    Me.chk_check_all.Text = "Toggle Select All"
    Me.chk_check_all.UseVisualStyleBackColor = true
    AddHandler Me.chk_check_all.CheckedChanged, AddressOf Me.Chk_check_allCheckedChanged
    '
    'chklst_show_only
    '
    Me.chklst_show_only.AllowDrop = true
    Me.chklst_show_only.CheckOnClick = true
    Me.chklst_show_only.FormattingEnabled = true
    Me.chklst_show_only.Location = New System.Drawing.Point(195, 64)
    Me.chklst_show_only.Name = "chklst_show_only"
    Me.chklst_show_only.Size = New System.Drawing.Size(158, 184)
    Me.chklst_show_only.Sorted = true
    Me.chklst_show_only.TabIndex = 34
    AddHandler Me.chklst_show_only.SelectedIndexChanged, AddressOf Me.Chklst_show_onlySelectedIndexChanged
    '
    'lbl_show_only
    '
    Me.lbl_show_only.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point,CType(0,Byte))
    Me.lbl_show_only.ForeColor = System.Drawing.Color.Black
    Me.lbl_show_only.Location = New System.Drawing.Point(195, 9)
    Me.lbl_show_only.Name = "lbl_show_only"
    Me.lbl_show_only.Size = New System.Drawing.Size(158, 51)
    Me.lbl_show_only.TabIndex = 33
    Me.lbl_show_only.Text = "initial text"
    '
    'cmd_go
    '
    Me.cmd_go.Location = New System.Drawing.Point(10, 254)
    Me.cmd_go.Name = "cmd_go"
    Me.cmd_go.Size = New System.Drawing.Size(79, 21)
    Me.cmd_go.TabIndex = 36
    Me.cmd_go.Text = "GO"
    Me.cmd_go.UseVisualStyleBackColor = True
    AddHandler Me.cmd_go.Click, AddressOf Me.Cmd_goClick
    '
    'txt_min_vias
    '
    Me.txt_min_vias.Location = New System.Drawing.Point(12, 63)
    Me.txt_min_vias.Name = "txt_min_vias"
    Me.txt_min_vias.Size = New System.Drawing.Size(47, 20)
    Me.txt_min_vias.TabIndex = 37
    Me.txt_min_vias.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'lbl_min_vias
    '
    Me.lbl_min_vias.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point,CType(0,Byte))
    Me.lbl_min_vias.ForeColor = System.Drawing.Color.Black
    Me.lbl_min_vias.Location = New System.Drawing.Point(12, 30)
    Me.lbl_min_vias.Name = "lbl_min_vias"
    Me.lbl_min_vias.Size = New System.Drawing.Size(148, 30)
    Me.lbl_min_vias.TabIndex = 38
    Me.lbl_min_vias.Text = "Min Vias on a net so that it doesn't need a Test Point:"
    '
    'cmd_test
    '
    Me.cmd_test.Location = New System.Drawing.Point(12, 222)
    Me.cmd_test.Name = "cmd_test"
    Me.cmd_test.Size = New System.Drawing.Size(56, 23)
    Me.cmd_test.TabIndex = 39
    Me.cmd_test.Text = "test"
    Me.cmd_test.UseVisualStyleBackColor = True
    Me.cmd_test.Visible = false
    AddHandler Me.cmd_test.Click, AddressOf Me.Cmd_testClick
    '
    'grp_select_side
    '
    Me.grp_select_side.Controls.Add(Me.rb_both)
    Me.grp_select_side.Controls.Add(Me.rb_bottom)
    Me.grp_select_side.Controls.Add(Me.rb_top)
    Me.grp_select_side.Location = New System.Drawing.Point(12, 102)
    Me.grp_select_side.Name = "grp_select_side"
    Me.grp_select_side.Size = New System.Drawing.Size(158, 80)
    Me.grp_select_side.TabIndex = 40
    Me.grp_select_side.TabStop = false
    Me.grp_select_side.Text = "Test Point Side"
    '
    'rb_both
    '
    Me.rb_both.Location = New System.Drawing.Point(14, 56)
    Me.rb_both.Name = "rb_both"
    Me.rb_both.Size = New System.Drawing.Size(60, 16)
    Me.rb_both.TabIndex = 2
    Me.rb_both.TabStop = true
    Me.rb_both.Text = "Both"
    Me.rb_both.UseVisualStyleBackColor = true
    AddHandler Me.rb_both.CheckedChanged, AddressOf Me.Rb_bothCheckedChanged
    '
    'rb_bottom
    '
    Me.rb_bottom.Location = New System.Drawing.Point(14, 34)
    Me.rb_bottom.Name = "rb_bottom"
    Me.rb_bottom.Size = New System.Drawing.Size(60, 16)
    Me.rb_bottom.TabIndex = 1
    Me.rb_bottom.TabStop = true
    Me.rb_bottom.Text = "Bottom"
    Me.rb_bottom.UseVisualStyleBackColor = true
    AddHandler Me.rb_bottom.CheckedChanged, AddressOf Me.Rb_bottomCheckedChanged
    '
    'rb_top
    '
    Me.rb_top.Location = New System.Drawing.Point(14, 16)
    Me.rb_top.Name = "rb_top"
    Me.rb_top.Size = New System.Drawing.Size(60, 16)
    Me.rb_top.TabIndex = 0
    Me.rb_top.TabStop = true
    Me.rb_top.Text = "Top"
    Me.rb_top.UseVisualStyleBackColor = true
    AddHandler Me.rb_top.CheckedChanged, AddressOf Me.Rb_topCheckedChanged
    '
    'lbl_status
    '
    Me.lbl_status.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point,CType(0,Byte))
    Me.lbl_status.Location = New System.Drawing.Point(6, 278)
    Me.lbl_status.Name = "lbl_status"
    Me.lbl_status.Size = New System.Drawing.Size(514, 18)
    Me.lbl_status.TabIndex = 41
    Me.lbl_status.Text = " Status:"
    '
    'pb_status
    '
    Me.pb_status.Location = New System.Drawing.Point(6, 300)
    Me.pb_status.Name = "pb_status"
    Me.pb_status.Size = New System.Drawing.Size(514, 14)
    Me.pb_status.TabIndex = 42
    '
    'cmd_test_point_keepouts
    '
    Me.cmd_test_point_keepouts.Location = New System.Drawing.Point(12, 193)
    Me.cmd_test_point_keepouts.Name = "cmd_test_point_keepouts"
    Me.cmd_test_point_keepouts.Size = New System.Drawing.Size(24, 23)
    Me.cmd_test_point_keepouts.TabIndex = 43
    Me.cmd_test_point_keepouts.UseVisualStyleBackColor = True
    Me.cmd_test_point_keepouts.Visible = false
    AddHandler Me.cmd_test_point_keepouts.Click, AddressOf Me.Cmd_test_point_keepoutsClick
    '
    'lbl_test_point_keepouts
    '
    Me.lbl_test_point_keepouts.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point,CType(0,Byte))
    Me.lbl_test_point_keepouts.Location = New System.Drawing.Point(41, 196)
    Me.lbl_test_point_keepouts.Name = "lbl_test_point_keepouts"
    Me.lbl_test_point_keepouts.Size = New System.Drawing.Size(148, 18)
    Me.lbl_test_point_keepouts.TabIndex = 41
    Me.lbl_test_point_keepouts.Text = "Draw Test Point Keepouts"
    Me.lbl_test_point_keepouts.Visible = false
    '
    'cmd_update_from_file
    '
    Me.cmd_update_from_file.Location = New System.Drawing.Point(12, 207)
    Me.cmd_update_from_file.Name = "cmd_update_from_file"
    Me.cmd_update_from_file.Size = New System.Drawing.Size(24, 23)
    Me.cmd_update_from_file.TabIndex = 45
    Me.cmd_update_from_file.UseVisualStyleBackColor = True
    AddHandler Me.cmd_update_from_file.Click, AddressOf Me.Cmd_update_from_fileClick
    '
    'lbl_update_from_file
    '
    Me.lbl_update_from_file.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point,CType(0,Byte))
    Me.lbl_update_from_file.Location = New System.Drawing.Point(41, 210)
    Me.lbl_update_from_file.Name = "lbl_update_from_file"
    Me.lbl_update_from_file.Size = New System.Drawing.Size(148, 18)
    Me.lbl_update_from_file.TabIndex = 44
    Me.lbl_update_from_file.Text = "Update From File"
    '
    'chklst_jtag_chain
    '
    Me.chklst_jtag_chain.AllowDrop = true
    Me.chklst_jtag_chain.CheckOnClick = true
    Me.chklst_jtag_chain.FormattingEnabled = true
    Me.chklst_jtag_chain.Location = New System.Drawing.Point(360, 65)
    Me.chklst_jtag_chain.Name = "chklst_jtag_chain"
    Me.chklst_jtag_chain.Size = New System.Drawing.Size(158, 184)
    Me.chklst_jtag_chain.Sorted = true
    Me.chklst_jtag_chain.TabIndex = 47
    '
    'lbl_jtag_chain
    '
    Me.lbl_jtag_chain.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point,CType(0,Byte))
    Me.lbl_jtag_chain.ForeColor = System.Drawing.Color.Black
    Me.lbl_jtag_chain.Location = New System.Drawing.Point(360, 10)
    Me.lbl_jtag_chain.Name = "lbl_jtag_chain"
    Me.lbl_jtag_chain.Size = New System.Drawing.Size(158, 51)
    Me.lbl_jtag_chain.TabIndex = 46
    Me.lbl_jtag_chain.Text = "initial text"
    '
    'Main_Form
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.ClientSize = New System.Drawing.Size(525, 321)
    Me.Controls.Add(Me.chklst_jtag_chain)
    Me.Controls.Add(Me.lbl_jtag_chain)
    Me.Controls.Add(Me.cmd_update_from_file)
    Me.Controls.Add(Me.lbl_update_from_file)
    Me.Controls.Add(Me.cmd_test_point_keepouts)
    Me.Controls.Add(Me.pb_status)
    Me.Controls.Add(Me.lbl_test_point_keepouts)
    Me.Controls.Add(Me.lbl_status)
    Me.Controls.Add(Me.grp_select_side)
    Me.Controls.Add(Me.cmd_test)
    Me.Controls.Add(Me.lbl_min_vias)
    Me.Controls.Add(Me.txt_min_vias)
    Me.Controls.Add(Me.cmd_go)
    Me.Controls.Add(Me.chk_check_all)
    Me.Controls.Add(Me.chklst_show_only)
    Me.Controls.Add(Me.lbl_show_only)
    Me.Controls.Add(Me.cmd_quit)
    Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
    Me.KeyPreview = true
    Me.Name = "Main_Form"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Test Point Helper"
    AddHandler Load, AddressOf Me.Main_FormLoad
    Me.grp_select_side.ResumeLayout(false)
    Me.ResumeLayout(false)
    Me.PerformLayout
  End Sub
End Class
