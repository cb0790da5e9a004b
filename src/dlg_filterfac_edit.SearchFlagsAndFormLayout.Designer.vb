Partial Class dlg_filterfac_edit
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlg_filterfac_edit))
        '
        'chk_searchFlags_confidential
        '
        Me.chk_searchFlags_confidential.TabIndex = 71
        Me.chk_searchFlags_confidential.Text = "Attribute is confidential, access needs additional permissions"
        Me.chk_searchFlags_confidential.UseVisualStyleBackColor = True
        '
        'chk_searchFlags_noaudit
        '
        Me.chk_searchFlags_noaudit.AutoSize = True
        Me.chk_searchFlags_noaudit.Location = New System.Drawing.Point(9, 185)
        Me.chk_searchFlags_noaudit.Name = "chk_searchFlags_noaudit"
        Me.chk_searchFlags_noaudit.Size = New System.Drawing.Size(195, 17)
        Me.chk_searchFlags_noaudit.TabIndex = 53
        Me.chk_searchFlags_noaudit.Text = "Attribute changes are never audited"
        Me.chk_searchFlags_noaudit.UseVisualStyleBackColor = True
        '
        'chk_searchFlags_anr
        '
        Me.chk_searchFlags_anr.AutoSize = True
        Me.chk_searchFlags_anr.Location = New System.Drawing.Point(10, 48)
        Me.chk_searchFlags_anr.Name = "chk_searchFlags_anr"
        Me.chk_searchFlags_anr.Size = New System.Drawing.Size(306, 17)
        Me.chk_searchFlags_anr.TabIndex = 61
        Me.chk_searchFlags_anr.Text = "Attribute is part of the ambigous name resuolution (ANR) set"
        Me.chk_searchFlags_anr.UseVisualStyleBackColor = True
        '
        'chk_searchFlags_vlv
        '
        Me.chk_searchFlags_vlv.AutoSize = True
        Me.chk_searchFlags_vlv.Location = New System.Drawing.Point(10, 139)
        Me.chk_searchFlags_vlv.Name = "chk_searchFlags_vlv"
        Me.chk_searchFlags_vlv.Size = New System.Drawing.Size(335, 17)
        Me.chk_searchFlags_vlv.TabIndex = 49
        Me.chk_searchFlags_vlv.Text = "Attribute is indexed for virtual list views searches (VLV) in subtrees"
        Me.chk_searchFlags_vlv.UseVisualStyleBackColor = True
        '
        'chk_searchFlags_tuple
        '
        Me.chk_searchFlags_tuple.AutoSize = True
        Me.chk_searchFlags_tuple.Location = New System.Drawing.Point(10, 116)
        Me.chk_searchFlags_tuple.Name = "chk_searchFlags_tuple"
        Me.chk_searchFlags_tuple.Size = New System.Drawing.Size(315, 17)
        Me.chk_searchFlags_tuple.TabIndex = 47
        Me.chk_searchFlags_tuple.Text = "Attribute is used for a tuple index (good for wildcard searches)"
        Me.chk_searchFlags_tuple.UseVisualStyleBackColor = True
        '
        'chk_searchFlags_preserve
        '
        Me.chk_searchFlags_preserve.AutoSize = True
        Me.chk_searchFlags_preserve.Location = New System.Drawing.Point(10, 70)
        Me.chk_searchFlags_preserve.Name = "chk_searchFlags_preserve"
        Me.chk_searchFlags_preserve.Size = New System.Drawing.Size(180, 17)
        Me.chk_searchFlags_preserve.TabIndex = 55
        Me.chk_searchFlags_preserve.Text = "Attribute is preserved on deletion"
        Me.chk_searchFlags_preserve.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(29, 31)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(0, 13)
        Me.Label20.TabIndex = 43
        '
        'rdb_searchFlags_or
        '
        Me.rdb_searchFlags_or.AutoSize = True
        Me.rdb_searchFlags_or.Location = New System.Drawing.Point(215, 241)
        Me.rdb_searchFlags_or.Name = "rdb_searchFlags_or"
        Me.rdb_searchFlags_or.Size = New System.Drawing.Size(130, 17)
        Me.rdb_searchFlags_or.TabIndex = 42
        Me.rdb_searchFlags_or.TabStop = True
        Me.rdb_searchFlags_or.Text = "Any of these bits is set"
        Me.rdb_searchFlags_or.UseVisualStyleBackColor = True
        '
        'chk_searchFlags_idxcont
        '
        Me.chk_searchFlags_idxcont.AutoSize = True
        Me.chk_searchFlags_idxcont.Location = New System.Drawing.Point(10, 26)
        Me.chk_searchFlags_idxcont.Name = "chk_searchFlags_idxcont"
        Me.chk_searchFlags_idxcont.Size = New System.Drawing.Size(204, 17)
        Me.chk_searchFlags_idxcont.TabIndex = 59
        Me.chk_searchFlags_idxcont.Text = "Attribute is indexed for each container"
        Me.chk_searchFlags_idxcont.UseVisualStyleBackColor = True
        '
        'rdb_searchFlags_and
        '
        Me.rdb_searchFlags_and.AutoSize = True
        Me.rdb_searchFlags_and.Location = New System.Drawing.Point(94, 241)
        Me.rdb_searchFlags_and.Name = "rdb_searchFlags_and"
        Me.rdb_searchFlags_and.Size = New System.Drawing.Size(119, 17)
        Me.rdb_searchFlags_and.TabIndex = 41
        Me.rdb_searchFlags_and.TabStop = True
        Me.rdb_searchFlags_and.Text = "All these bits are set"
        Me.rdb_searchFlags_and.UseVisualStyleBackColor = True
        '
        'rdb_searchFlags_value
        '
        Me.rdb_searchFlags_value.AutoSize = True
        Me.rdb_searchFlags_value.Location = New System.Drawing.Point(10, 241)
        Me.rdb_searchFlags_value.Name = "rdb_searchFlags_value"
        Me.rdb_searchFlags_value.Size = New System.Drawing.Size(82, 17)
        Me.rdb_searchFlags_value.TabIndex = 40
        Me.rdb_searchFlags_value.TabStop = True
        Me.rdb_searchFlags_value.Text = "Exact Value"
        Me.rdb_searchFlags_value.UseVisualStyleBackColor = True
        '
        'sep_searchFlags
        '
        Me.sep_searchFlags.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.sep_searchFlags.Location = New System.Drawing.Point(10, 232)
        Me.sep_searchFlags.Name = "sep_searchFlags"
        Me.sep_searchFlags.Size = New System.Drawing.Size(330, 3)
        Me.sep_searchFlags.TabIndex = 39
        Me.sep_searchFlags.TabStop = False
        '
        'chk_searchFlags_copy
        '
        Me.chk_searchFlags_copy.AutoSize = True
        Me.chk_searchFlags_copy.Location = New System.Drawing.Point(10, 93)
        Me.chk_searchFlags_copy.Name = "chk_searchFlags_copy"
        Me.chk_searchFlags_copy.Size = New System.Drawing.Size(216, 17)
        Me.chk_searchFlags_copy.TabIndex = 1
        Me.chk_searchFlags_copy.Text = "Attribute is copied when copying objects"
        Me.chk_searchFlags_copy.UseVisualStyleBackColor = True
        '
        'chk_searchFlags_idx
        '
        Me.chk_searchFlags_idx.AutoSize = True
        Me.chk_searchFlags_idx.Location = New System.Drawing.Point(10, 4)
        Me.chk_searchFlags_idx.Name = "chk_searchFlags_idx"
        Me.chk_searchFlags_idx.Size = New System.Drawing.Size(115, 17)
        Me.chk_searchFlags_idx.TabIndex = 57
        Me.chk_searchFlags_idx.Text = "Attribute is indexed"
        Me.chk_searchFlags_idx.UseVisualStyleBackColor = True
        '
        'editObjectClass
        '
        Me.editObjectClass.Controls.Add(Me.cmb_objclass)
        Me.editObjectClass.Controls.Add(Me.lbl_editobjclass_1)
        Me.editObjectClass.Location = New System.Drawing.Point(929, 113)
        Me.editObjectClass.Name = "editObjectClass"
        Me.editObjectClass.Size = New System.Drawing.Size(370, 42)
        Me.editObjectClass.TabIndex = 49
        Me.editObjectClass.Visible = False
        '
        'cmb_objclass
        '
        Me.cmb_objclass.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmb_objclass.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cmb_objclass.DropDownWidth = 130
        Me.cmb_objclass.FormattingEnabled = True
        Me.cmb_objclass.Location = New System.Drawing.Point(78, 10)
        Me.cmb_objclass.Name = "cmb_objclass"
        Me.cmb_objclass.Size = New System.Drawing.Size(284, 21)
        Me.cmb_objclass.TabIndex = 22
        '
        'lbl_editobjclass_1
        '
        Me.lbl_editobjclass_1.AutoSize = True
        Me.lbl_editobjclass_1.Location = New System.Drawing.Point(1, 13)
        Me.lbl_editobjclass_1.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbl_editobjclass_1.Name = "lbl_editobjclass_1"
        Me.lbl_editobjclass_1.Size = New System.Drawing.Size(72, 13)
        Me.lbl_editobjclass_1.TabIndex = 0
        Me.lbl_editobjclass_1.Text = "Object Class: "
        '
        'dlg_filterfac_edit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1444, 800)
        Me.Controls.Add(Me.editObjectClass)
        Me.Controls.Add(Me.editADsearchFlags)
        Me.Controls.Add(Me.pnl_po)
        Me.Controls.Add(Me.editHex)
        Me.Controls.Add(Me.editMSDateInterval)
        Me.Controls.Add(Me.editADsamAccountType)
        Me.Controls.Add(Me.editADgroupType)
        Me.Controls.Add(Me.editBool)
        Me.Controls.Add(Me.editMSDNWith)
        Me.Controls.Add(Me.editADuserAccountControl)
        Me.Controls.Add(Me.editDate)
        Me.Controls.Add(Me.editMSIntervalInterval)
        Me.Controls.Add(Me.editDN)
        Me.Controls.Add(Me.pnl_top_insert)
        Me.Controls.Add(Me.editNovBacklink)
        Me.Controls.Add(Me.editNovEmail)
        Me.Controls.Add(Me.editNovTimeStamp)
        Me.Controls.Add(Me.editNovTypedName)
        Me.Controls.Add(Me.editNovPath)
        Me.Controls.Add(Me.editSID)
        Me.Controls.Add(Me.pnl_top_edit)
        Me.Controls.Add(Me.btn_op)
        Me.Controls.Add(Me.pnl_pa)
        Me.Controls.Add(Me.editNovObjectACL)
        Me.Controls.Add(Me.editInt)
        Me.Controls.Add(Me.pnl_main)
        Me.Controls.Add(Me.editLong)
        Me.Controls.Add(Me.editADsystemFlags)
        Me.Controls.Add(Me.editGUID)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.mnu_bit
        Me.Name = "dlg_filterfac_edit"
        Me.RightToLeftLayout = True
        Me.ShowInTaskbar = False
        Me.Text = "LDAP Filter Editor"
        Me.pnl_main.ResumeLayout(False)
        Me.pnl_main.PerformLayout()
        Me.pnl_filter_settings.ResumeLayout(False)
        Me.pnl_filter_settings.PerformLayout()
        Me.pnl_bottom.ResumeLayout(False)
        Me.pnl_top_insert.ResumeLayout(False)
        Me.pnl_top_insert.PerformLayout()
        Me.editInt.ResumeLayout(False)
        Me.editInt.PerformLayout()
        Me.pnl_editInt_bits.ResumeLayout(False)
        Me.pnl_editInt_bits.PerformLayout()
        Me.mnu_bit.ResumeLayout(False)
        Me.mnu_bit.PerformLayout()
        Me.editDate.ResumeLayout(False)
        Me.editDate.PerformLayout()
        Me.pnl_date.ResumeLayout(False)
        Me.editBool.ResumeLayout(False)
        Me.editBool.PerformLayout()
        Me.editLong.ResumeLayout(False)
        Me.editLong.PerformLayout()
        Me.editNovEmail.ResumeLayout(False)
        Me.editNovEmail.PerformLayout()
        Me.editNovPath.ResumeLayout(False)
        Me.editNovPath.PerformLayout()
        Me.editNovTypedName.ResumeLayout(False)
        Me.editNovTypedName.PerformLayout()
        Me.editNovBacklink.ResumeLayout(False)
        Me.editNovBacklink.PerformLayout()
        Me.editNovTimeStamp.ResumeLayout(False)
        Me.editNovTimeStamp.PerformLayout()
        Me.editNovObjectACL.ResumeLayout(False)
        Me.editNovObjectACL.PerformLayout()
        Me.pnl_nov_acl_attr.ResumeLayout(False)
        Me.pnl_nov_acl_attr.PerformLayout()
        Me.pnl_nov_acl_btn.ResumeLayout(False)
        Me.pnl_nov_acl_trust.ResumeLayout(False)
        Me.pnl_po.ResumeLayout(False)
        Me.pnl_po.PerformLayout()
        Me.pnl_pa.ResumeLayout(False)
        Me.pnl_pa.PerformLayout()
        Me.editDN.ResumeLayout(False)
        Me.ctx_operator.ResumeLayout(False)
        Me.editMSDNWith.ResumeLayout(False)
        Me.editMSDNWith.PerformLayout()
        Me.editMSDateInterval.ResumeLayout(False)
        Me.editMSDateInterval.PerformLayout()
        Me.pnl_MSDateInterval.ResumeLayout(False)
        Me.editGUID.ResumeLayout(False)
        Me.editGUID.PerformLayout()
        Me.editMSIntervalInterval.ResumeLayout(False)
        Me.editMSIntervalInterval.PerformLayout()
        Me.pnl_top_edit.ResumeLayout(False)
        Me.pnl_top_edit.PerformLayout()
        Me.editSID.ResumeLayout(False)
        Me.editSID.PerformLayout()
        Me.editADuserAccountControl.ResumeLayout(False)
        Me.editADuserAccountControl.PerformLayout()
        Me.editADgroupType.ResumeLayout(False)
        Me.editADgroupType.PerformLayout()
        Me.grp_groupType_type.ResumeLayout(False)
        Me.grp_groupType_type.PerformLayout()
        Me.grp_groupType_scope.ResumeLayout(False)
        Me.grp_groupType_scope.PerformLayout()
        Me.editADsamAccountType.ResumeLayout(False)
        Me.editADsamAccountType.PerformLayout()
        Me.editADsystemFlags.ResumeLayout(False)
        Me.editADsystemFlags.PerformLayout()
        Me.editADsearchFlags.ResumeLayout(False)
        Me.editADsearchFlags.PerformLayout()
        Me.editObjectClass.ResumeLayout(False)
        Me.editObjectClass.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
