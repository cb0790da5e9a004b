Imports system.Net
Imports system.DirectoryServices
Imports System.DirectoryServices.Protocols

Partial Public Class dlg_filterfac_edit
    Inherits System.Windows.Forms.Form

    'Windows Form-Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        '
        'lbl_bit_4096
        '
        Me.lbl_bit_4096.Size = New System.Drawing.Size(31, 13)
        Me.lbl_bit_4096.TabIndex = 20
        Me.lbl_bit_4096.Text = "4096"
        '
        'lbl_bit_pts1
        '
        Me.lbl_bit_pts1.AutoSize = True
        Me.lbl_bit_pts1.Location = New System.Drawing.Point(255, 33)
        Me.lbl_bit_pts1.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbl_bit_pts1.Name = "lbl_bit_pts1"
        Me.lbl_bit_pts1.Size = New System.Drawing.Size(16, 13)
        Me.lbl_bit_pts1.TabIndex = 25
        Me.lbl_bit_pts1.Text = "..."
        '
        'lbl_bit_32
        '
        Me.lbl_bit_32.AutoSize = True
        Me.lbl_bit_32.Location = New System.Drawing.Point(301, 33)
        Me.lbl_bit_32.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbl_bit_32.Name = "lbl_bit_32"
        Me.lbl_bit_32.Size = New System.Drawing.Size(19, 13)
        Me.lbl_bit_32.TabIndex = 27
        Me.lbl_bit_32.Text = "32"
        '
        'chk_int_03
        '
        Me.chk_int_03.AutoSize = True
        Me.chk_int_03.Location = New System.Drawing.Point(354, 12)
        Me.chk_int_03.Name = "chk_int_03"
        Me.chk_int_03.Size = New System.Drawing.Size(15, 14)
        Me.chk_int_03.TabIndex = 13
        Me.chk_int_03.UseVisualStyleBackColor = True
        '
        'chk_int_11
        '
        Me.chk_int_11.AutoSize = True
        Me.chk_int_11.Location = New System.Drawing.Point(154, 12)
        Me.chk_int_11.Name = "chk_int_11"
        Me.chk_int_11.Size = New System.Drawing.Size(15, 14)
        Me.chk_int_11.TabIndex = 5
        Me.chk_int_11.UseVisualStyleBackColor = True
        '
        'lbl_bitpos_01
        '
        Me.lbl_bitpos_01.AutoSize = True
        Me.lbl_bitpos_01.Location = New System.Drawing.Point(431, 49)
        Me.lbl_bitpos_01.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbl_bitpos_01.Name = "lbl_bitpos_01"
        Me.lbl_bitpos_01.Size = New System.Drawing.Size(13, 13)
        Me.lbl_bitpos_01.TabIndex = 38
        Me.lbl_bitpos_01.Text = "1"
        '
        'chk_int_12
        '
        Me.chk_int_12.AutoSize = True
        Me.chk_int_12.Location = New System.Drawing.Point(129, 12)
        Me.chk_int_12.Name = "chk_int_12"
        Me.chk_int_12.Size = New System.Drawing.Size(15, 14)
        Me.chk_int_12.TabIndex = 4
        Me.chk_int_12.UseVisualStyleBackColor = True
        '
        'chk_int_05
        '
        Me.chk_int_05.AutoSize = True
        Me.chk_int_05.Location = New System.Drawing.Point(304, 12)
        Me.chk_int_05.Name = "chk_int_05"
        Me.chk_int_05.Size = New System.Drawing.Size(15, 14)
        Me.chk_int_05.TabIndex = 11
        Me.chk_int_05.UseVisualStyleBackColor = True
        '
        'lbl_bit_16
        '
        Me.lbl_bit_16.AutoSize = True
        Me.lbl_bit_16.Location = New System.Drawing.Point(326, 33)
        Me.lbl_bit_16.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbl_bit_16.Name = "lbl_bit_16"
        Me.lbl_bit_16.Size = New System.Drawing.Size(19, 13)
        Me.lbl_bit_16.TabIndex = 28
        Me.lbl_bit_16.Text = "16"
        '
        'lbl_bit_08
        '
        Me.lbl_bit_08.AutoSize = True
        Me.lbl_bit_08.Location = New System.Drawing.Point(351, 33)
        Me.lbl_bit_08.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbl_bit_08.Name = "lbl_bit_08"
        Me.lbl_bit_08.Size = New System.Drawing.Size(19, 13)
        Me.lbl_bit_08.TabIndex = 29
        Me.lbl_bit_08.Text = "08"
        '
        'lbl_bitpos_16
        '
        Me.lbl_bitpos_16.AutoSize = True
        Me.lbl_bitpos_16.Location = New System.Drawing.Point(52, 49)
        Me.lbl_bitpos_16.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbl_bitpos_16.Name = "lbl_bitpos_16"
        Me.lbl_bitpos_16.Size = New System.Drawing.Size(19, 13)
        Me.lbl_bitpos_16.TabIndex = 34
        Me.lbl_bitpos_16.Text = "16"
        '
        'chk_int_02
        '
        Me.chk_int_02.AutoSize = True
        Me.chk_int_02.Location = New System.Drawing.Point(379, 12)
        Me.chk_int_02.Name = "chk_int_02"
        Me.chk_int_02.Size = New System.Drawing.Size(15, 14)
        Me.chk_int_02.TabIndex = 14
        Me.chk_int_02.UseVisualStyleBackColor = True
        '
        'lbl_bit_pts3
        '
        Me.lbl_bit_pts3.AutoSize = True
        Me.lbl_bit_pts3.Location = New System.Drawing.Point(159, 33)
        Me.lbl_bit_pts3.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbl_bit_pts3.Name = "lbl_bit_pts3"
        Me.lbl_bit_pts3.Size = New System.Drawing.Size(16, 13)
        Me.lbl_bit_pts3.TabIndex = 21
        Me.lbl_bit_pts3.Text = "..."
        '
        'lbl_bit_32768
        '
        Me.lbl_bit_32768.AutoSize = True
        Me.lbl_bit_32768.Location = New System.Drawing.Point(51, 33)
        Me.lbl_bit_32768.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbl_bit_32768.Name = "lbl_bit_32768"
        Me.lbl_bit_32768.Size = New System.Drawing.Size(37, 13)
        Me.lbl_bit_32768.TabIndex = 18
        Me.lbl_bit_32768.Text = "32768"
        '
        'chk_int_10
        '
        Me.chk_int_10.AutoSize = True
        Me.chk_int_10.Location = New System.Drawing.Point(179, 12)
        Me.chk_int_10.Name = "chk_int_10"
        Me.chk_int_10.Size = New System.Drawing.Size(15, 14)
        Me.chk_int_10.TabIndex = 6
        Me.chk_int_10.UseVisualStyleBackColor = True
        '
        'chk_int_06
        '
        Me.chk_int_06.AutoSize = True
        Me.chk_int_06.Location = New System.Drawing.Point(279, 12)
        Me.chk_int_06.Name = "chk_int_06"
        Me.chk_int_06.Size = New System.Drawing.Size(15, 14)
        Me.chk_int_06.TabIndex = 10
        Me.chk_int_06.UseVisualStyleBackColor = True
        '
        'lbl_bit_value
        '
        Me.lbl_bit_value.AutoSize = True
        Me.lbl_bit_value.Location = New System.Drawing.Point(13, 33)
        Me.lbl_bit_value.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbl_bit_value.Name = "lbl_bit_value"
        Me.lbl_bit_value.Size = New System.Drawing.Size(37, 13)
        Me.lbl_bit_value.TabIndex = 17
        Me.lbl_bit_value.Text = "Value:"
        '
        'lbl_bit_01
        '
        Me.lbl_bit_01.AutoSize = True
        Me.lbl_bit_01.Location = New System.Drawing.Point(426, 33)
        Me.lbl_bit_01.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbl_bit_01.Name = "lbl_bit_01"
        Me.lbl_bit_01.Size = New System.Drawing.Size(19, 13)
        Me.lbl_bit_01.TabIndex = 32
        Me.lbl_bit_01.Text = "01"
        '
        'lbl_bit_pts2
        '
        Me.lbl_bit_pts2.AutoSize = True
        Me.lbl_bit_pts2.Location = New System.Drawing.Point(209, 33)
        Me.lbl_bit_pts2.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbl_bit_pts2.Name = "lbl_bit_pts2"
        Me.lbl_bit_pts2.Size = New System.Drawing.Size(16, 13)
        Me.lbl_bit_pts2.TabIndex = 23
        Me.lbl_bit_pts2.Text = "..."
        '
        'chk_int_01
        '
        Me.chk_int_01.AutoSize = True
        Me.chk_int_01.Location = New System.Drawing.Point(404, 12)
        Me.chk_int_01.Name = "chk_int_01"
        Me.chk_int_01.Size = New System.Drawing.Size(15, 14)
        Me.chk_int_01.TabIndex = 15
        Me.chk_int_01.UseVisualStyleBackColor = True
        '
        'chk_int_13
        '
        Me.chk_int_13.AutoSize = True
        Me.chk_int_13.Location = New System.Drawing.Point(104, 12)
        Me.chk_int_13.Name = "chk_int_13"
        Me.chk_int_13.Size = New System.Drawing.Size(15, 14)
        Me.chk_int_13.TabIndex = 3
        Me.chk_int_13.UseVisualStyleBackColor = True
        '
        'lbl_bit_pts4
        '
        Me.lbl_bit_pts4.AutoSize = True
        Me.lbl_bit_pts4.Location = New System.Drawing.Point(101, 33)
        Me.lbl_bit_pts4.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbl_bit_pts4.Name = "lbl_bit_pts4"
        Me.lbl_bit_pts4.Size = New System.Drawing.Size(16, 13)
        Me.lbl_bit_pts4.TabIndex = 19
        Me.lbl_bit_pts4.Text = "..."
        '
        'lbl_bit_04
        '
        Me.lbl_bit_04.AutoSize = True
        Me.lbl_bit_04.Location = New System.Drawing.Point(376, 33)
        Me.lbl_bit_04.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbl_bit_04.Name = "lbl_bit_04"
        Me.lbl_bit_04.Size = New System.Drawing.Size(19, 13)
        Me.lbl_bit_04.TabIndex = 30
        Me.lbl_bit_04.Text = "04"
        '
        'chk_int_07
        '
        Me.chk_int_07.AutoSize = True
        Me.chk_int_07.Location = New System.Drawing.Point(254, 12)
        Me.chk_int_07.Name = "chk_int_07"
        Me.chk_int_07.Size = New System.Drawing.Size(15, 14)
        Me.chk_int_07.TabIndex = 9
        Me.chk_int_07.UseVisualStyleBackColor = True
        '
        'lbl_bit_pos
        '
        Me.lbl_bit_pos.AutoSize = True
        Me.lbl_bit_pos.Location = New System.Drawing.Point(3, 49)
        Me.lbl_bit_pos.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbl_bit_pos.Name = "lbl_bit_pos"
        Me.lbl_bit_pos.Size = New System.Drawing.Size(47, 13)
        Me.lbl_bit_pos.TabIndex = 33
        Me.lbl_bit_pos.Text = "Position:"
        '
        'lbl_bitpos_12
        '
        Me.lbl_bitpos_12.AutoSize = True
        Me.lbl_bitpos_12.Location = New System.Drawing.Point(151, 49)
        Me.lbl_bitpos_12.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbl_bitpos_12.Name = "lbl_bitpos_12"
        Me.lbl_bitpos_12.Size = New System.Drawing.Size(19, 13)
        Me.lbl_bitpos_12.TabIndex = 35
        Me.lbl_bitpos_12.Text = "12"
        '
        'chk_int_08
        '
        Me.chk_int_08.AutoSize = True
        Me.chk_int_08.Location = New System.Drawing.Point(229, 12)
        Me.chk_int_08.Name = "chk_int_08"
        Me.chk_int_08.Size = New System.Drawing.Size(15, 14)
        Me.chk_int_08.TabIndex = 8
        Me.chk_int_08.UseVisualStyleBackColor = True
        '
        'chk_int_09
        '
        Me.chk_int_09.AutoSize = True
        Me.chk_int_09.Location = New System.Drawing.Point(204, 12)
        Me.chk_int_09.Name = "chk_int_09"
        Me.chk_int_09.Size = New System.Drawing.Size(15, 14)
        Me.chk_int_09.TabIndex = 7
        Me.chk_int_09.UseVisualStyleBackColor = True
        '
        'lbl_bit_02
        '
        Me.lbl_bit_02.AutoSize = True
        Me.lbl_bit_02.Location = New System.Drawing.Point(401, 33)
        Me.lbl_bit_02.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbl_bit_02.Name = "lbl_bit_02"
        Me.lbl_bit_02.Size = New System.Drawing.Size(19, 13)
        Me.lbl_bit_02.TabIndex = 31
        Me.lbl_bit_02.Text = "02"
        '
        'chk_int_00
        '
        Me.chk_int_00.AutoSize = True
        Me.chk_int_00.Location = New System.Drawing.Point(429, 12)
        Me.chk_int_00.Name = "chk_int_00"
        Me.chk_int_00.Size = New System.Drawing.Size(15, 14)
        Me.chk_int_00.TabIndex = 16
        Me.chk_int_00.UseVisualStyleBackColor = True
        '
        'chk_int_14
        '
        Me.chk_int_14.AutoSize = True
        Me.chk_int_14.Location = New System.Drawing.Point(79, 12)
        Me.chk_int_14.Name = "chk_int_14"
        Me.chk_int_14.Size = New System.Drawing.Size(15, 14)
        Me.chk_int_14.TabIndex = 2
        Me.chk_int_14.UseVisualStyleBackColor = True
        '
        'chk_int_bitwise
        '
        Me.chk_int_bitwise.AutoSize = True
        Me.chk_int_bitwise.Location = New System.Drawing.Point(269, 38)
        Me.chk_int_bitwise.Name = "chk_int_bitwise"
        Me.chk_int_bitwise.Size = New System.Drawing.Size(62, 17)
        Me.chk_int_bitwise.TabIndex = 3
        Me.chk_int_bitwise.Text = "Bitwise:"
        Me.chk_int_bitwise.UseVisualStyleBackColor = True
        '
        'rdb_int_or
        '
        Me.rdb_int_or.AutoSize = True
        Me.rdb_int_or.Location = New System.Drawing.Point(384, 37)
        Me.rdb_int_or.Name = "rdb_int_or"
        Me.rdb_int_or.Size = New System.Drawing.Size(63, 17)
        Me.rdb_int_or.TabIndex = 5
        Me.rdb_int_or.Text = "Any Bits"
        Me.rdb_int_or.UseVisualStyleBackColor = True
        Me.rdb_int_or.Visible = False
        '
        'txt_editint_bin
        '
        Me.txt_editint_bin.Location = New System.Drawing.Point(55, 36)
        Me.txt_editint_bin.Name = "txt_editint_bin"
        Me.txt_editint_bin.Size = New System.Drawing.Size(202, 20)
        Me.txt_editint_bin.TabIndex = 2
        '
        'txt_editint_hex
        '
        Me.txt_editint_hex.Location = New System.Drawing.Point(299, 5)
        Me.txt_editint_hex.Name = "txt_editint_hex"
        Me.txt_editint_hex.Size = New System.Drawing.Size(145, 20)
        Me.txt_editint_hex.TabIndex = 1
        '
        'editDate
        '
        Me.editDate.Controls.Add(Me.cmb_datetime)
        Me.editDate.Controls.Add(Me.btn_datetime_now)
        Me.editDate.Controls.Add(Me.pnl_date)
        Me.editDate.Controls.Add(Me.lbl_date_header2)
        Me.editDate.Controls.Add(Me.utc_time)
        Me.editDate.Controls.Add(Me.lbl_date_header1)
        Me.editDate.Controls.Add(Me.utc_date)
        Me.editDate.Location = New System.Drawing.Point(869, 67)
        Me.editDate.Name = "editDate"
        Me.editDate.Size = New System.Drawing.Size(289, 102)
        Me.editDate.TabIndex = 4
        Me.editDate.Visible = False
        '
        'cmb_datetime
        '
        Me.cmb_datetime.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmb_datetime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_datetime.DropDownWidth = 130
        Me.cmb_datetime.FormattingEnabled = True
        Me.cmb_datetime.Items.AddRange(New Object() {"Yesterday midnight", "Today midnight", "--------------------", "1 hour before", "1 day before", "1 week before", "1 month before", "3 months before", "6 months before", "1 year before", "--------------------", "1 hour ahead", "1 day ahead", "1 week ahead", "1 month ahead", "3 months ahead", "6 months ahead", "1 year ahead"})
        Me.cmb_datetime.Location = New System.Drawing.Point(177, 16)
        Me.cmb_datetime.Name = "cmb_datetime"
        Me.cmb_datetime.Size = New System.Drawing.Size(96, 21)
        Me.cmb_datetime.TabIndex = 21
        '
        'btn_datetime_now
        '
        Me.btn_datetime_now.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_datetime_now.Location = New System.Drawing.Point(73, 15)
        Me.btn_datetime_now.Name = "btn_datetime_now"
        Me.btn_datetime_now.Size = New System.Drawing.Size(96, 23)
        Me.btn_datetime_now.TabIndex = 20
        Me.btn_datetime_now.Text = "Set to ""Now"""
        Me.btn_datetime_now.UseVisualStyleBackColor = True
        '
        'pnl_date
        '
        Me.pnl_date.Controls.Add(Me.lbl_date)
        Me.pnl_date.Location = New System.Drawing.Point(70, 36)
        Me.pnl_date.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_date.Name = "pnl_date"
        Me.pnl_date.Size = New System.Drawing.Size(212, 59)
        Me.pnl_date.TabIndex = 19
        '
        'lbl_date
        '
        Me.lbl_date.Location = New System.Drawing.Point(10, 11)
        Me.lbl_date.Name = "lbl_date"
        Me.lbl_date.Size = New System.Drawing.Size(183, 29)
        Me.lbl_date.TabIndex = 0
        Me.lbl_date.Text = "The current time interval value is out of range and cannot be shown here."
        '
        'bit_blink_timer
        '
        Me.bit_blink_timer.Interval = 333
        '
        'editBool
        '
        Me.editBool.Controls.Add(Me.rdb_false)
        Me.editBool.Controls.Add(Me.rdb_true)
        Me.editBool.Location = New System.Drawing.Point(27, 159)
        Me.editBool.Name = "editBool"
        Me.editBool.Size = New System.Drawing.Size(285, 32)
        Me.editBool.TabIndex = 13
        Me.editBool.Visible = False
        '
        'rdb_false
        '
        Me.rdb_false.AutoSize = True
        Me.rdb_false.Location = New System.Drawing.Point(176, 4)
        Me.rdb_false.Name = "rdb_false"
        Me.rdb_false.Size = New System.Drawing.Size(58, 17)
        Me.rdb_false.TabIndex = 1
        Me.rdb_false.Text = "FALSE"
        Me.rdb_false.UseVisualStyleBackColor = True
        '
        'rdb_true
        '
        Me.rdb_true.AutoSize = True
        Me.rdb_true.Location = New System.Drawing.Point(112, 4)
        Me.rdb_true.Name = "rdb_true"
        Me.rdb_true.Size = New System.Drawing.Size(55, 17)
        Me.rdb_true.TabIndex = 0
        Me.rdb_true.Text = "TRUE"
        Me.rdb_true.UseVisualStyleBackColor = True
        '
        'editLong
        '
        Me.editLong.Controls.Add(Me.lbl_editLong_hex)
        Me.editLong.Controls.Add(Me.txt_editLong_hex)
        Me.editLong.Controls.Add(Me.txt_editLong_low)
        Me.editLong.Controls.Add(Me.lbl_editLong_dec)
        Me.editLong.Controls.Add(Me.lbl_editLong_low)
        Me.editLong.Controls.Add(Me.lbl_editLong_high)
        Me.editLong.Controls.Add(Me.txt_editLong_high)
        Me.editLong.Controls.Add(Me.txt_editLong_dec)
        Me.editLong.Location = New System.Drawing.Point(445, 9)
        Me.editLong.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.editLong.Name = "editLong"
        Me.editLong.Size = New System.Drawing.Size(342, 91)
        Me.editLong.TabIndex = 18
        Me.editLong.Visible = False
        '
        'lbl_editLong_hex
        '
        Me.lbl_editLong_hex.AutoSize = True
        Me.lbl_editLong_hex.Location = New System.Drawing.Point(12, 39)
        Me.lbl_editLong_hex.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbl_editLong_hex.Name = "lbl_editLong_hex"
        Me.lbl_editLong_hex.Size = New System.Drawing.Size(58, 13)
        Me.lbl_editLong_hex.TabIndex = 4
        Me.lbl_editLong_hex.Text = "Hex value:"
        '
        'txt_editLong_hex
        '
        Me.txt_editLong_hex.Location = New System.Drawing.Point(76, 36)
        Me.txt_editLong_hex.Name = "txt_editLong_hex"
        Me.txt_editLong_hex.Size = New System.Drawing.Size(257, 20)
        Me.txt_editLong_hex.TabIndex = 1
        '
        'txt_editLong_low
        '
        Me.txt_editLong_low.Location = New System.Drawing.Point(245, 62)
        Me.txt_editLong_low.Name = "txt_editLong_low"
        Me.txt_editLong_low.Size = New System.Drawing.Size(88, 20)
        Me.txt_editLong_low.TabIndex = 3
        '
        'lbl_editLong_dec
        '
        Me.lbl_editLong_dec.AutoSize = True
        Me.lbl_editLong_dec.Location = New System.Drawing.Point(11, 13)
        Me.lbl_editLong_dec.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbl_editLong_dec.Name = "lbl_editLong_dec"
        Me.lbl_editLong_dec.Size = New System.Drawing.Size(59, 13)
        Me.lbl_editLong_dec.TabIndex = 0
        Me.lbl_editLong_dec.Text = "Dec value:"
        '
        'lbl_editLong_low
        '
        Me.lbl_editLong_low.AutoSize = True
        Me.lbl_editLong_low.Location = New System.Drawing.Point(170, 65)
        Me.lbl_editLong_low.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbl_editLong_low.Name = "lbl_editLong_low"
        Me.lbl_editLong_low.Size = New System.Drawing.Size(71, 13)
        Me.lbl_editLong_low.TabIndex = 6
        Me.lbl_editLong_low.Text = "Low part hex:"
        '
        'lbl_editLong_high
        '
        Me.lbl_editLong_high.AutoSize = True
        Me.lbl_editLong_high.Location = New System.Drawing.Point(3, 65)
        Me.lbl_editLong_high.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbl_editLong_high.Name = "lbl_editLong_high"
        Me.lbl_editLong_high.Size = New System.Drawing.Size(73, 13)
        Me.lbl_editLong_high.TabIndex = 5
        Me.lbl_editLong_high.Text = "High part hex:"
        '
        'txt_editLong_high
        '
        Me.txt_editLong_high.Location = New System.Drawing.Point(76, 62)
        Me.txt_editLong_high.Name = "txt_editLong_high"
        Me.txt_editLong_high.Size = New System.Drawing.Size(88, 20)
        Me.txt_editLong_high.TabIndex = 2
        '
        'txt_editLong_dec
        '
        Me.txt_editLong_dec.Location = New System.Drawing.Point(76, 10)
        Me.txt_editLong_dec.Name = "txt_editLong_dec"
        Me.txt_editLong_dec.Size = New System.Drawing.Size(257, 20)
        Me.txt_editLong_dec.TabIndex = 0
        '
        'editNovEmail
        '
        Me.editNovEmail.Controls.Add(Me.cmb_novemail_tag)
        Me.editNovEmail.Controls.Add(Me.lbl_novemail_str)
        Me.editNovEmail.Controls.Add(Me.lbl_novemail_tag)
        Me.editNovEmail.Controls.Add(Me.txt_novemail_adr)
        Me.editNovEmail.Location = New System.Drawing.Point(80, 602)
        Me.editNovEmail.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.editNovEmail.Name = "editNovEmail"
        Me.editNovEmail.Size = New System.Drawing.Size(342, 59)
        Me.editNovEmail.TabIndex = 1
        Me.editNovEmail.Visible = False
        '
        'cmb_novemail_tag
        '
        Me.cmb_novemail_tag.FormattingEnabled = True
        Me.cmb_novemail_tag.Items.AddRange(New Object() {"1 - SMF70 (MHS)", "2 - SMF71 (MHS)", "3 - SMTP", "4 - X400", "5 - SNADS", "6 - PROFS"})
        Me.cmb_novemail_tag.Location = New System.Drawing.Point(53, 5)
        Me.cmb_novemail_tag.Name = "cmb_novemail_tag"
        Me.cmb_novemail_tag.Size = New System.Drawing.Size(168, 21)
        Me.cmb_novemail_tag.TabIndex = 0
        '
        'lbl_novemail_str
        '
        Me.lbl_novemail_str.AutoSize = True
        Me.lbl_novemail_str.Location = New System.Drawing.Point(4, 35)
        Me.lbl_novemail_str.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbl_novemail_str.Name = "lbl_novemail_str"
        Me.lbl_novemail_str.Size = New System.Drawing.Size(48, 13)
        Me.lbl_novemail_str.TabIndex = 3
        Me.lbl_novemail_str.Text = "Address:"
        '
        'lbl_novemail_tag
        '
        Me.lbl_novemail_tag.AutoSize = True
        Me.lbl_novemail_tag.Location = New System.Drawing.Point(18, 8)
        Me.lbl_novemail_tag.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbl_novemail_tag.Name = "lbl_novemail_tag"
        Me.lbl_novemail_tag.Size = New System.Drawing.Size(34, 13)
        Me.lbl_novemail_tag.TabIndex = 2
        Me.lbl_novemail_tag.Text = "Type:"
        '
        'txt_novemail_adr
        '
        Me.txt_novemail_adr.Location = New System.Drawing.Point(53, 32)
        Me.txt_novemail_adr.Name = "txt_novemail_adr"
        Me.txt_novemail_adr.Size = New System.Drawing.Size(282, 20)
        Me.txt_novemail_adr.TabIndex = 1
        '
        'lbl_novpath_name
        '
        Me.lbl_novpath_name.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_novpath_name.AutoSize = True
        Me.lbl_novpath_name.Location = New System.Drawing.Point(6, 6)
        Me.lbl_novpath_name.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lbl_novpath_name.Name = "lbl_novpath_name"
        Me.lbl_novpath_name.Size = New System.Drawing.Size(61, 13)
        Me.lbl_novpath_name.TabIndex = 4
        Me.lbl_novpath_name.Text = "Volume Obj"
        '
        'lbl_novpath_tag
        '
        Me.lbl_novpath_tag.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_novpath_tag.AutoSize = True
        Me.lbl_novpath_tag.Location = New System.Drawing.Point(3, 92)
        Me.lbl_novpath_tag.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lbl_novpath_tag.Name = "lbl_novpath_tag"
        Me.lbl_novpath_tag.Size = New System.Drawing.Size(64, 13)
        Me.lbl_novpath_tag.TabIndex = 5
        Me.lbl_novpath_tag.Text = "Namespace"
        '
        'txt_novpath_name
        '
        Me.txt_novpath_name.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_novpath_name.Location = New System.Drawing.Point(73, 3)
        Me.txt_novpath_name.Multiline = True
        Me.txt_novpath_name.Name = "txt_novpath_name"
        Me.txt_novpath_name.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_novpath_name.Size = New System.Drawing.Size(277, 51)
        Me.txt_novpath_name.TabIndex = 0
        '
        'lbl_novpath_str
        '
        Me.lbl_novpath_str.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_novpath_str.AutoSize = True
        Me.lbl_novpath_str.Location = New System.Drawing.Point(38, 118)
        Me.lbl_novpath_str.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lbl_novpath_str.Name = "lbl_novpath_str"
        Me.lbl_novpath_str.Size = New System.Drawing.Size(29, 13)
        Me.lbl_novpath_str.TabIndex = 6
        Me.lbl_novpath_str.Text = "Path"
        '
        'txt_novpath_str
        '
        Me.txt_novpath_str.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_novpath_str.Location = New System.Drawing.Point(73, 115)
        Me.txt_novpath_str.Multiline = True
        Me.txt_novpath_str.Name = "txt_novpath_str"
        Me.txt_novpath_str.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_novpath_str.Size = New System.Drawing.Size(277, 51)
        Me.txt_novpath_str.TabIndex = 3
        '
        'editNovPath
        '
        Me.editNovPath.ColumnCount = 2
        Me.editNovPath.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.editNovPath.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.editNovPath.Controls.Add(Me.cmb_novpath_tag, 1, 2)
        Me.editNovPath.Controls.Add(Me.btn_novpath_browse, 1, 1)
        Me.editNovPath.Controls.Add(Me.txt_novpath_str, 1, 3)
        Me.editNovPath.Controls.Add(Me.lbl_novpath_name, 0, 0)
        Me.editNovPath.Controls.Add(Me.lbl_novpath_str, 0, 3)
        Me.editNovPath.Controls.Add(Me.lbl_novpath_tag, 0, 2)
        Me.editNovPath.Controls.Add(Me.txt_novpath_name, 1, 0)
        Me.editNovPath.Location = New System.Drawing.Point(29, 543)
        Me.editNovPath.Name = "editNovPath"
        Me.editNovPath.RowCount = 4
        Me.editNovPath.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.editNovPath.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 29.0!))
        Me.editNovPath.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.editNovPath.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.editNovPath.Size = New System.Drawing.Size(353, 169)
        Me.editNovPath.TabIndex = 2
        Me.editNovPath.Visible = False
        '
        'cmb_novpath_tag
        '
        Me.cmb_novpath_tag.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmb_novpath_tag.FormattingEnabled = True
        Me.cmb_novpath_tag.Items.AddRange(New Object() {"0 - DOS name space", "1 - Macintosh name space", "2 - Unix or NFS name space", "3 - FTAM name space", "4 - OS/2, Win95 or WinNT name space"})
        Me.cmb_novpath_tag.Location = New System.Drawing.Point(73, 89)
        Me.cmb_novpath_tag.Name = "cmb_novpath_tag"
        Me.cmb_novpath_tag.Size = New System.Drawing.Size(277, 21)
        Me.cmb_novpath_tag.TabIndex = 2
        '
        'btn_novpath_browse
        '
        Me.btn_novpath_browse.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_novpath_browse.Location = New System.Drawing.Point(275, 60)
        Me.btn_novpath_browse.Name = "btn_novpath_browse"
        Me.btn_novpath_browse.Size = New System.Drawing.Size(75, 23)
        Me.btn_novpath_browse.TabIndex = 1
        Me.btn_novpath_browse.Text = "Browse"
        Me.btn_novpath_browse.UseVisualStyleBackColor = True
        '
        'editNovTypedName
        '
        Me.editNovTypedName.ColumnCount = 2
        Me.editNovTypedName.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 48.0!))
        Me.editNovTypedName.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.editNovTypedName.Controls.Add(Me.txt_novtypedname_interval, 1, 3)
        Me.editNovTypedName.Controls.Add(Me.txt_novtypedname_level, 1, 2)
        Me.editNovTypedName.Controls.Add(Me.btn_novtypedname_browse, 1, 1)
        Me.editNovTypedName.Controls.Add(Me.lbl_novtypedname_obj, 0, 0)
        Me.editNovTypedName.Controls.Add(Me.lbl_novtypedname_interval, 0, 3)
        Me.editNovTypedName.Controls.Add(Me.lbl_novtypedname_level, 0, 2)
        Me.editNovTypedName.Controls.Add(Me.txt_novtypedname_obj, 1, 0)
        Me.editNovTypedName.Location = New System.Drawing.Point(48, 566)
        Me.editNovTypedName.Name = "editNovTypedName"
        Me.editNovTypedName.RowCount = 4
        Me.editNovTypedName.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.editNovTypedName.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 29.0!))
        Me.editNovTypedName.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.editNovTypedName.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.editNovTypedName.Size = New System.Drawing.Size(285, 119)
        Me.editNovTypedName.TabIndex = 14
        Me.editNovTypedName.Visible = False
        '
        'txt_novtypedname_interval
        '
        Me.txt_novtypedname_interval.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_novtypedname_interval.Location = New System.Drawing.Point(51, 96)
        Me.txt_novtypedname_interval.Name = "txt_novtypedname_interval"
        Me.txt_novtypedname_interval.Size = New System.Drawing.Size(231, 20)
        Me.txt_novtypedname_interval.TabIndex = 3
        '
        'txt_novtypedname_level
        '
        Me.txt_novtypedname_level.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_novtypedname_level.Location = New System.Drawing.Point(51, 70)
        Me.txt_novtypedname_level.Name = "txt_novtypedname_level"
        Me.txt_novtypedname_level.Size = New System.Drawing.Size(231, 20)
        Me.txt_novtypedname_level.TabIndex = 2
        '
        'btn_novtypedname_browse
        '
        Me.btn_novtypedname_browse.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_novtypedname_browse.Location = New System.Drawing.Point(207, 41)
        Me.btn_novtypedname_browse.Name = "btn_novtypedname_browse"
        Me.btn_novtypedname_browse.Size = New System.Drawing.Size(75, 23)
        Me.btn_novtypedname_browse.TabIndex = 1
        Me.btn_novtypedname_browse.Text = "Browse"
        Me.btn_novtypedname_browse.UseVisualStyleBackColor = True
        '
        'lbl_novtypedname_obj
        '
        Me.lbl_novtypedname_obj.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_novtypedname_obj.AutoSize = True
        Me.lbl_novtypedname_obj.Location = New System.Drawing.Point(7, 6)
        Me.lbl_novtypedname_obj.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lbl_novtypedname_obj.Name = "lbl_novtypedname_obj"
        Me.lbl_novtypedname_obj.Size = New System.Drawing.Size(38, 13)
        Me.lbl_novtypedname_obj.TabIndex = 4
        Me.lbl_novtypedname_obj.Text = "Object"
        '
        'lbl_novtypedname_interval
        '
        Me.lbl_novtypedname_interval.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lbl_novtypedname_interval.AutoSize = True
        Me.lbl_novtypedname_interval.Location = New System.Drawing.Point(3, 99)
        Me.lbl_novtypedname_interval.Margin = New System.Windows.Forms.Padding(3)
        Me.lbl_novtypedname_interval.Name = "lbl_novtypedname_interval"
        Me.lbl_novtypedname_interval.Size = New System.Drawing.Size(42, 13)
        Me.lbl_novtypedname_interval.TabIndex = 6
        Me.lbl_novtypedname_interval.Text = "Interval"
        '
        'lbl_novtypedname_level
        '
        Me.lbl_novtypedname_level.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lbl_novtypedname_level.AutoSize = True
        Me.lbl_novtypedname_level.Location = New System.Drawing.Point(12, 75)
        Me.lbl_novtypedname_level.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbl_novtypedname_level.Name = "lbl_novtypedname_level"
        Me.lbl_novtypedname_level.Size = New System.Drawing.Size(33, 13)
        Me.lbl_novtypedname_level.TabIndex = 5
        Me.lbl_novtypedname_level.Text = "Level"
        '
        'txt_novtypedname_obj
        '
        Me.txt_novtypedname_obj.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_novtypedname_obj.Location = New System.Drawing.Point(51, 3)
        Me.txt_novtypedname_obj.Multiline = True
        Me.txt_novtypedname_obj.Name = "txt_novtypedname_obj"
        Me.txt_novtypedname_obj.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txt_novtypedname_obj.Size = New System.Drawing.Size(231, 32)
        Me.txt_novtypedname_obj.TabIndex = 0
        '
        'editNovBacklink
        '
        Me.editNovBacklink.ColumnCount = 2
        Me.editNovBacklink.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 64.0!))
        Me.editNovBacklink.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.editNovBacklink.Controls.Add(Me.btn_editnovbacklink_browse, 1, 2)
        Me.editNovBacklink.Controls.Add(Me.lbl_editnovbacklink_obj, 0, 1)
        Me.editNovBacklink.Controls.Add(Me.txt_editnovbacklink_obj, 1, 1)
        Me.editNovBacklink.Controls.Add(Me.lbl_editnovbacklink_remote, 0, 0)
        Me.editNovBacklink.Controls.Add(Me.txt_editnovbacklink_remote, 1, 0)
        Me.editNovBacklink.Location = New System.Drawing.Point(97, 622)
        Me.editNovBacklink.Name = "editNovBacklink"
        Me.editNovBacklink.RowCount = 3
        Me.editNovBacklink.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.editNovBacklink.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.editNovBacklink.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 29.0!))
        Me.editNovBacklink.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.editNovBacklink.Size = New System.Drawing.Size(285, 83)
        Me.editNovBacklink.TabIndex = 7
        Me.editNovBacklink.Visible = False
        '
        'btn_editnovbacklink_browse
        '
        Me.btn_editnovbacklink_browse.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_editnovbacklink_browse.Location = New System.Drawing.Point(207, 57)
        Me.btn_editnovbacklink_browse.Name = "btn_editnovbacklink_browse"
        Me.btn_editnovbacklink_browse.Size = New System.Drawing.Size(75, 23)
        Me.btn_editnovbacklink_browse.TabIndex = 2
        Me.btn_editnovbacklink_browse.Text = "Browse"
        Me.btn_editnovbacklink_browse.UseVisualStyleBackColor = True
        '
        'lbl_editnovbacklink_obj
        '
        Me.lbl_editnovbacklink_obj.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_editnovbacklink_obj.AutoSize = True
        Me.lbl_editnovbacklink_obj.Location = New System.Drawing.Point(23, 32)
        Me.lbl_editnovbacklink_obj.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lbl_editnovbacklink_obj.Name = "lbl_editnovbacklink_obj"
        Me.lbl_editnovbacklink_obj.Size = New System.Drawing.Size(38, 13)
        Me.lbl_editnovbacklink_obj.TabIndex = 4
        Me.lbl_editnovbacklink_obj.Text = "Object"
        '
        'txt_editnovbacklink_obj
        '
        Me.txt_editnovbacklink_obj.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_editnovbacklink_obj.Location = New System.Drawing.Point(67, 29)
        Me.txt_editnovbacklink_obj.Multiline = True
        Me.txt_editnovbacklink_obj.Name = "txt_editnovbacklink_obj"
        Me.txt_editnovbacklink_obj.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_editnovbacklink_obj.Size = New System.Drawing.Size(215, 22)
        Me.txt_editnovbacklink_obj.TabIndex = 1
        '
        'lbl_editnovbacklink_remote
        '
        Me.lbl_editnovbacklink_remote.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_editnovbacklink_remote.AutoSize = True
        Me.lbl_editnovbacklink_remote.Location = New System.Drawing.Point(3, 6)
        Me.lbl_editnovbacklink_remote.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lbl_editnovbacklink_remote.Name = "lbl_editnovbacklink_remote"
        Me.lbl_editnovbacklink_remote.Size = New System.Drawing.Size(58, 13)
        Me.lbl_editnovbacklink_remote.TabIndex = 3
        Me.lbl_editnovbacklink_remote.Text = "Remote ID"
        '
        'txt_editnovbacklink_remote
        '
        Me.txt_editnovbacklink_remote.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_editnovbacklink_remote.Location = New System.Drawing.Point(67, 3)
        Me.txt_editnovbacklink_remote.Name = "txt_editnovbacklink_remote"
        Me.txt_editnovbacklink_remote.Size = New System.Drawing.Size(215, 20)
        Me.txt_editnovbacklink_remote.TabIndex = 0
        '
        'editNovTimeStamp
        '
        Me.editNovTimeStamp.ColumnCount = 2
        Me.editNovTimeStamp.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 76.0!))
        Me.editNovTimeStamp.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.editNovTimeStamp.Controls.Add(Me.txt_novtimestamp_eventid, 1, 3)
        Me.editNovTimeStamp.Controls.Add(Me.txt_novtimestamp_repnum, 1, 2)
        Me.editNovTimeStamp.Controls.Add(Me.lbl_novtimestmap_1, 0, 0)
        Me.editNovTimeStamp.Controls.Add(Me.lbl_novtimestmap_3, 0, 3)
        Me.editNovTimeStamp.Controls.Add(Me.lbl_novtimestmap_2, 0, 2)
        Me.editNovTimeStamp.Controls.Add(Me.datetime_novtimestmap_date, 1, 0)
        Me.editNovTimeStamp.Controls.Add(Me.datetime_novtimestamp_time, 1, 1)
        Me.editNovTimeStamp.Location = New System.Drawing.Point(63, 583)
        Me.editNovTimeStamp.Name = "editNovTimeStamp"
        Me.editNovTimeStamp.RowCount = 4
        Me.editNovTimeStamp.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.editNovTimeStamp.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.editNovTimeStamp.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.editNovTimeStamp.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.editNovTimeStamp.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.editNovTimeStamp.Size = New System.Drawing.Size(285, 112)
        Me.editNovTimeStamp.TabIndex = 15
        Me.editNovTimeStamp.Visible = False
        '
        'txt_novtimestamp_eventid
        '
        Me.txt_novtimestamp_eventid.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txt_novtimestamp_eventid.Location = New System.Drawing.Point(79, 89)
        Me.txt_novtimestamp_eventid.Name = "txt_novtimestamp_eventid"
        Me.txt_novtimestamp_eventid.Size = New System.Drawing.Size(203, 20)
        Me.txt_novtimestamp_eventid.TabIndex = 3
        '
        'txt_novtimestamp_repnum
        '
        Me.txt_novtimestamp_repnum.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txt_novtimestamp_repnum.Location = New System.Drawing.Point(79, 63)
        Me.txt_novtimestamp_repnum.Name = "txt_novtimestamp_repnum"
        Me.txt_novtimestamp_repnum.Size = New System.Drawing.Size(203, 20)
        Me.txt_novtimestamp_repnum.TabIndex = 2
        '
        'lbl_novtimestmap_1
        '
        Me.lbl_novtimestmap_1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lbl_novtimestmap_1.AutoSize = True
        Me.lbl_novtimestmap_1.Location = New System.Drawing.Point(43, 10)
        Me.lbl_novtimestmap_1.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbl_novtimestmap_1.Name = "lbl_novtimestmap_1"
        Me.lbl_novtimestmap_1.Size = New System.Drawing.Size(30, 13)
        Me.lbl_novtimestmap_1.TabIndex = 4
        Me.lbl_novtimestmap_1.Text = "Time"
        '
        'lbl_novtimestmap_3
        '
        Me.lbl_novtimestmap_3.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lbl_novtimestmap_3.AutoSize = True
        Me.lbl_novtimestmap_3.Location = New System.Drawing.Point(27, 92)
        Me.lbl_novtimestmap_3.Margin = New System.Windows.Forms.Padding(3)
        Me.lbl_novtimestmap_3.Name = "lbl_novtimestmap_3"
        Me.lbl_novtimestmap_3.Size = New System.Drawing.Size(46, 13)
        Me.lbl_novtimestmap_3.TabIndex = 6
        Me.lbl_novtimestmap_3.Text = "EventID"
        '
        'lbl_novtimestmap_2
        '
        Me.lbl_novtimestmap_2.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lbl_novtimestmap_2.AutoSize = True
        Me.lbl_novtimestmap_2.Location = New System.Drawing.Point(5, 68)
        Me.lbl_novtimestmap_2.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbl_novtimestmap_2.Name = "lbl_novtimestmap_2"
        Me.lbl_novtimestmap_2.Size = New System.Drawing.Size(68, 13)
        Me.lbl_novtimestmap_2.TabIndex = 5
        Me.lbl_novtimestmap_2.Text = "Replica Num"
        '
        'datetime_novtimestmap_date
        '
        Me.datetime_novtimestmap_date.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.datetime_novtimestmap_date.Location = New System.Drawing.Point(79, 5)
        Me.datetime_novtimestmap_date.Name = "datetime_novtimestmap_date"
        Me.datetime_novtimestmap_date.Size = New System.Drawing.Size(200, 20)
        Me.datetime_novtimestmap_date.TabIndex = 0
        Me.datetime_novtimestmap_date.Value = New Date(1970, 1, 1, 0, 0, 0, 0)
        '
        'datetime_novtimestamp_time
        '
        Me.datetime_novtimestamp_time.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.datetime_novtimestamp_time.Location = New System.Drawing.Point(79, 33)
        Me.datetime_novtimestamp_time.Name = "datetime_novtimestamp_time"
        Me.datetime_novtimestamp_time.ShowUpDown = True
        Me.datetime_novtimestamp_time.Size = New System.Drawing.Size(200, 20)
        Me.datetime_novtimestamp_time.TabIndex = 1
        '
        'editNovObjectACL
        '
        Me.editNovObjectACL.ColumnCount = 2
        Me.editNovObjectACL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 62.0!))
        Me.editNovObjectACL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.editNovObjectACL.Controls.Add(Me.pnl_nov_acl_attr, 1, 2)
        Me.editNovObjectACL.Controls.Add(Me.pnl_nov_acl_btn, 1, 1)
        Me.editNovObjectACL.Controls.Add(Me.lbl_nov_acl_trustee, 0, 0)
        Me.editNovObjectACL.Controls.Add(Me.txt_nov_acl_trustee, 1, 0)
        Me.editNovObjectACL.Controls.Add(Me.lbl_nov_acl_scope, 0, 4)
        Me.editNovObjectACL.Controls.Add(Me.lbl_nov_acl_attr, 0, 2)
        Me.editNovObjectACL.Controls.Add(Me.lbl_nov_acl_priv, 0, 3)
        Me.editNovObjectACL.Controls.Add(Me.chk_nov_acl_scope, 1, 4)
        Me.editNovObjectACL.Location = New System.Drawing.Point(11, 519)
        Me.editNovObjectACL.Name = "editNovObjectACL"
        Me.editNovObjectACL.RowCount = 5
        Me.editNovObjectACL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.editNovObjectACL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 36.0!))
        Me.editNovObjectACL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.editNovObjectACL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.editNovObjectACL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.editNovObjectACL.Size = New System.Drawing.Size(314, 224)
        Me.editNovObjectACL.TabIndex = 12
        Me.editNovObjectACL.Visible = False
        '
        'pnl_nov_acl_attr
        '
        Me.pnl_nov_acl_attr.ColumnCount = 2
        Me.pnl_nov_acl_attr.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_nov_acl_attr.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.pnl_nov_acl_attr.Controls.Add(Me.btn_nov_acl_select, 1, 0)
        Me.pnl_nov_acl_attr.Controls.Add(Me.txt_nov_acl_attr, 0, 0)
        Me.pnl_nov_acl_attr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_nov_acl_attr.Location = New System.Drawing.Point(62, 118)
        Me.pnl_nov_acl_attr.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_nov_acl_attr.Name = "pnl_nov_acl_attr"
        Me.pnl_nov_acl_attr.RowCount = 1
        Me.pnl_nov_acl_attr.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_nov_acl_attr.Size = New System.Drawing.Size(252, 30)
        Me.pnl_nov_acl_attr.TabIndex = 2
        '
        'btn_nov_acl_select
        '
        Me.btn_nov_acl_select.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_nov_acl_select.Location = New System.Drawing.Point(174, 4)
        Me.btn_nov_acl_select.Name = "btn_nov_acl_select"
        Me.btn_nov_acl_select.Size = New System.Drawing.Size(75, 23)
        Me.btn_nov_acl_select.TabIndex = 1
        Me.btn_nov_acl_select.Text = "Select"
        Me.btn_nov_acl_select.UseVisualStyleBackColor = True
        '
        'txt_nov_acl_attr
        '
        Me.txt_nov_acl_attr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_nov_acl_attr.Location = New System.Drawing.Point(3, 5)
        Me.txt_nov_acl_attr.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.txt_nov_acl_attr.Name = "txt_nov_acl_attr"
        Me.txt_nov_acl_attr.Size = New System.Drawing.Size(165, 20)
        Me.txt_nov_acl_attr.TabIndex = 0
        '
        'pnl_nov_acl_btn
        '
        Me.pnl_nov_acl_btn.Controls.Add(Me.pnl_nov_acl_trust)
        Me.pnl_nov_acl_btn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_nov_acl_btn.Location = New System.Drawing.Point(62, 82)
        Me.pnl_nov_acl_btn.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_nov_acl_btn.Name = "pnl_nov_acl_btn"
        Me.pnl_nov_acl_btn.Size = New System.Drawing.Size(252, 36)
        Me.pnl_nov_acl_btn.TabIndex = 1
        '
        'pnl_nov_acl_trust
        '
        Me.pnl_nov_acl_trust.ColumnCount = 2
        Me.pnl_nov_acl_trust.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_nov_acl_trust.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.pnl_nov_acl_trust.Controls.Add(Me.btn_nov_acl_br, 1, 0)
        Me.pnl_nov_acl_trust.Controls.Add(Me.cmb_nov_acl_wk, 0, 0)
        Me.pnl_nov_acl_trust.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_nov_acl_trust.Location = New System.Drawing.Point(0, 0)
        Me.pnl_nov_acl_trust.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_nov_acl_trust.Name = "pnl_nov_acl_trust"
        Me.pnl_nov_acl_trust.RowCount = 1
        Me.pnl_nov_acl_trust.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnl_nov_acl_trust.Size = New System.Drawing.Size(252, 36)
        Me.pnl_nov_acl_trust.TabIndex = 0
        '
        'btn_nov_acl_br
        '
        Me.btn_nov_acl_br.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_nov_acl_br.Location = New System.Drawing.Point(174, 3)
        Me.btn_nov_acl_br.Name = "btn_nov_acl_br"
        Me.btn_nov_acl_br.Size = New System.Drawing.Size(75, 23)
        Me.btn_nov_acl_br.TabIndex = 1
        Me.btn_nov_acl_br.Text = "Browse"
        Me.btn_nov_acl_br.UseVisualStyleBackColor = True
        '
        'cmb_nov_acl_wk
        '
        Me.cmb_nov_acl_wk.Dock = System.Windows.Forms.DockStyle.Fill
    End Sub
End Class
