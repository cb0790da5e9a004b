Partial Class dlg_filterfac_edit
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Me.chk_userAccountControl_pwdnotrquired.Location = New System.Drawing.Point(11, 134)
        Me.chk_userAccountControl_pwdnotrquired.Name = "chk_userAccountControl_pwdnotrquired"
        Me.chk_userAccountControl_pwdnotrquired.Size = New System.Drawing.Size(131, 17)
        Me.chk_userAccountControl_pwdnotrquired.TabIndex = 5
        Me.chk_userAccountControl_pwdnotrquired.Text = "Password not required"
        Me.chk_userAccountControl_pwdnotrquired.UseVisualStyleBackColor = True
        '
        'chk_userAccountControl_lockout
        '
        Me.chk_userAccountControl_lockout.AutoSize = True
        Me.chk_userAccountControl_lockout.Location = New System.Drawing.Point(190, 3)
        Me.chk_userAccountControl_lockout.Name = "chk_userAccountControl_lockout"
        Me.chk_userAccountControl_lockout.Size = New System.Drawing.Size(111, 17)
        Me.chk_userAccountControl_lockout.TabIndex = 4
        Me.chk_userAccountControl_lockout.Text = "Account is locked"
        Me.chk_userAccountControl_lockout.UseVisualStyleBackColor = True
        '
        'chk_userAccountControl_homedir
        '
        Me.chk_userAccountControl_homedir.AutoSize = True
        Me.chk_userAccountControl_homedir.Location = New System.Drawing.Point(190, 291)
        Me.chk_userAccountControl_homedir.Name = "chk_userAccountControl_homedir"
        Me.chk_userAccountControl_homedir.Size = New System.Drawing.Size(108, 17)
        Me.chk_userAccountControl_homedir.TabIndex = 3
        Me.chk_userAccountControl_homedir.Text = "HomeDir required"
        Me.chk_userAccountControl_homedir.UseVisualStyleBackColor = True
        '
        'chk_userAccountControl_normal
        '
        Me.chk_userAccountControl_normal.AutoSize = True
        Me.chk_userAccountControl_normal.Location = New System.Drawing.Point(11, 36)
        Me.chk_userAccountControl_normal.Name = "chk_userAccountControl_normal"
        Me.chk_userAccountControl_normal.Size = New System.Drawing.Size(101, 17)
        Me.chk_userAccountControl_normal.TabIndex = 2
        Me.chk_userAccountControl_normal.Text = "Normal account"
        Me.chk_userAccountControl_normal.UseVisualStyleBackColor = True
        '
        'chk_userAccountControl_disabled
        '
        Me.chk_userAccountControl_disabled.AutoSize = True
        Me.chk_userAccountControl_disabled.Location = New System.Drawing.Point(11, 4)
        Me.chk_userAccountControl_disabled.Name = "chk_userAccountControl_disabled"
        Me.chk_userAccountControl_disabled.Size = New System.Drawing.Size(118, 17)
        Me.chk_userAccountControl_disabled.TabIndex = 1
        Me.chk_userAccountControl_disabled.Text = "Account is disabled"
        Me.chk_userAccountControl_disabled.UseVisualStyleBackColor = True
        '
        'chk_userAccountControl_script
        '
        Me.chk_userAccountControl_script.AutoSize = True
        Me.chk_userAccountControl_script.Location = New System.Drawing.Point(11, 291)
        Me.chk_userAccountControl_script.Name = "chk_userAccountControl_script"
        Me.chk_userAccountControl_script.Size = New System.Drawing.Size(141, 17)
        Me.chk_userAccountControl_script.TabIndex = 0
        Me.chk_userAccountControl_script.Text = "Logon script is executed"
        Me.chk_userAccountControl_script.UseVisualStyleBackColor = True
        '
        'editADgroupType
        '
        Me.editADgroupType.Controls.Add(Me.rdb_groupType_or)
        Me.editADgroupType.Controls.Add(Me.chk_groupType_system)
        Me.editADgroupType.Controls.Add(Me.rdb_groupType_and)
        Me.editADgroupType.Controls.Add(Me.grp_groupType_type)
        Me.editADgroupType.Controls.Add(Me.rdb_groupType_value)
        Me.editADgroupType.Controls.Add(Me.grp_groupType_scope)
        Me.editADgroupType.Controls.Add(Me.sep_groupType)
        Me.editADgroupType.Location = New System.Drawing.Point(519, 237)
        Me.editADgroupType.Margin = New System.Windows.Forms.Padding(0)
        Me.editADgroupType.Name = "editADgroupType"
        Me.editADgroupType.Size = New System.Drawing.Size(444, 180)
        Me.editADgroupType.TabIndex = 44
        Me.editADgroupType.Visible = False
        '
        'rdb_groupType_or
        '
        Me.rdb_groupType_or.AutoSize = True
        Me.rdb_groupType_or.Location = New System.Drawing.Point(275, 158)
        Me.rdb_groupType_or.Name = "rdb_groupType_or"
        Me.rdb_groupType_or.Size = New System.Drawing.Size(130, 17)
        Me.rdb_groupType_or.TabIndex = 47
        Me.rdb_groupType_or.TabStop = True
        Me.rdb_groupType_or.Text = "Any of these bits is set"
        Me.rdb_groupType_or.UseVisualStyleBackColor = True
        '
        'chk_groupType_system
        '
        Me.chk_groupType_system.AutoSize = True
        Me.chk_groupType_system.Location = New System.Drawing.Point(270, 118)
        Me.chk_groupType_system.Name = "chk_groupType_system"
        Me.chk_groupType_system.Size = New System.Drawing.Size(165, 17)
        Me.chk_groupType_system.TabIndex = 47
        Me.chk_groupType_system.Text = "Group was created by system"
        Me.chk_groupType_system.UseVisualStyleBackColor = True
        '
        'rdb_groupType_and
        '
        Me.rdb_groupType_and.AutoSize = True
        Me.rdb_groupType_and.Location = New System.Drawing.Point(146, 158)
        Me.rdb_groupType_and.Name = "rdb_groupType_and"
        Me.rdb_groupType_and.Size = New System.Drawing.Size(119, 17)
        Me.rdb_groupType_and.TabIndex = 46
        Me.rdb_groupType_and.TabStop = True
        Me.rdb_groupType_and.Text = "All these bits are set"
        Me.rdb_groupType_and.UseVisualStyleBackColor = True
        '
        'grp_groupType_type
        '
        Me.grp_groupType_type.Controls.Add(Me.lbl_groupType_distribution)
        Me.grp_groupType_type.Controls.Add(Me.chk_groupType_security)
        Me.grp_groupType_type.Location = New System.Drawing.Point(270, 3)
        Me.grp_groupType_type.Name = "grp_groupType_type"
        Me.grp_groupType_type.Size = New System.Drawing.Size(165, 100)
        Me.grp_groupType_type.TabIndex = 46
        Me.grp_groupType_type.TabStop = False
        Me.grp_groupType_type.Text = "Group scope"
        '
        'lbl_groupType_distribution
        '
        Me.lbl_groupType_distribution.Location = New System.Drawing.Point(13, 46)
        Me.lbl_groupType_distribution.Name = "lbl_groupType_distribution"
        Me.lbl_groupType_distribution.Size = New System.Drawing.Size(133, 39)
        Me.lbl_groupType_distribution.TabIndex = 44
        Me.lbl_groupType_distribution.Text = "To search for distribution groups, exclude the Security groups."
        '
        'chk_groupType_security
        '
        Me.chk_groupType_security.AutoSize = True
        Me.chk_groupType_security.Location = New System.Drawing.Point(16, 21)
        Me.chk_groupType_security.Name = "chk_groupType_security"
        Me.chk_groupType_security.Size = New System.Drawing.Size(64, 17)
        Me.chk_groupType_security.TabIndex = 43
        Me.chk_groupType_security.Text = "Security"
        Me.chk_groupType_security.UseVisualStyleBackColor = True
        '
        'rdb_groupType_value
        '
        Me.rdb_groupType_value.AutoSize = True
        Me.rdb_groupType_value.Location = New System.Drawing.Point(58, 158)
        Me.rdb_groupType_value.Name = "rdb_groupType_value"
        Me.rdb_groupType_value.Size = New System.Drawing.Size(82, 17)
        Me.rdb_groupType_value.TabIndex = 45
        Me.rdb_groupType_value.TabStop = True
        Me.rdb_groupType_value.Text = "Exact Value"
        Me.rdb_groupType_value.UseVisualStyleBackColor = True
        '
        'grp_groupType_scope
        '
        Me.grp_groupType_scope.Controls.Add(Me.chk_groupType_auth_query)
        Me.grp_groupType_scope.Controls.Add(Me.chk_groupType_auth_basic)
        Me.grp_groupType_scope.Controls.Add(Me.chk_groupType_domlocal)
        Me.grp_groupType_scope.Controls.Add(Me.chk_groupType_global)
        Me.grp_groupType_scope.Controls.Add(Me.chk_groupType_universal)
        Me.grp_groupType_scope.Location = New System.Drawing.Point(8, 3)
        Me.grp_groupType_scope.Name = "grp_groupType_scope"
        Me.grp_groupType_scope.Size = New System.Drawing.Size(250, 137)
        Me.grp_groupType_scope.TabIndex = 45
        Me.grp_groupType_scope.TabStop = False
        Me.grp_groupType_scope.Text = "Group scope"
        '
        'chk_groupType_auth_query
        '
        Me.chk_groupType_auth_query.AutoSize = True
        Me.chk_groupType_auth_query.Location = New System.Drawing.Point(15, 114)
        Me.chk_groupType_auth_query.Name = "chk_groupType_auth_query"
        Me.chk_groupType_auth_query.Size = New System.Drawing.Size(230, 17)
        Me.chk_groupType_auth_query.TabIndex = 44
        Me.chk_groupType_auth_query.Text = "Query App group for Authorization Manager"
        Me.chk_groupType_auth_query.UseVisualStyleBackColor = True
        '
        'chk_groupType_auth_basic
        '
        Me.chk_groupType_auth_basic.AutoSize = True
        Me.chk_groupType_auth_basic.Location = New System.Drawing.Point(15, 91)
        Me.chk_groupType_auth_basic.Name = "chk_groupType_auth_basic"
        Me.chk_groupType_auth_basic.Size = New System.Drawing.Size(228, 17)
        Me.chk_groupType_auth_basic.TabIndex = 43
        Me.chk_groupType_auth_basic.Text = "Basic App group for Authorization Manager"
        Me.chk_groupType_auth_basic.UseVisualStyleBackColor = True
        '
        'chk_groupType_domlocal
        '
        Me.chk_groupType_domlocal.AutoSize = True
        Me.chk_groupType_domlocal.Location = New System.Drawing.Point(15, 22)
        Me.chk_groupType_domlocal.Name = "chk_groupType_domlocal"
        Me.chk_groupType_domlocal.Size = New System.Drawing.Size(87, 17)
        Me.chk_groupType_domlocal.TabIndex = 40
        Me.chk_groupType_domlocal.Text = "Domain local"
        Me.chk_groupType_domlocal.UseVisualStyleBackColor = True
        '
        'chk_groupType_global
        '
        Me.chk_groupType_global.AutoSize = True
        Me.chk_groupType_global.Location = New System.Drawing.Point(15, 45)
        Me.chk_groupType_global.Name = "chk_groupType_global"
        Me.chk_groupType_global.Size = New System.Drawing.Size(56, 17)
        Me.chk_groupType_global.TabIndex = 41
        Me.chk_groupType_global.Text = "Global"
        Me.chk_groupType_global.UseVisualStyleBackColor = True
        '
        'chk_groupType_universal
        '
        Me.chk_groupType_universal.AutoSize = True
        Me.chk_groupType_universal.Location = New System.Drawing.Point(15, 68)
        Me.chk_groupType_universal.Name = "chk_groupType_universal"
        Me.chk_groupType_universal.Size = New System.Drawing.Size(70, 17)
        Me.chk_groupType_universal.TabIndex = 42
        Me.chk_groupType_universal.Text = "Universal"
        Me.chk_groupType_universal.UseVisualStyleBackColor = True
        '
        'sep_groupType
        '
        Me.sep_groupType.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.sep_groupType.Location = New System.Drawing.Point(9, 149)
        Me.sep_groupType.Name = "sep_groupType"
        Me.sep_groupType.Size = New System.Drawing.Size(428, 3)
        Me.sep_groupType.TabIndex = 44
        Me.sep_groupType.TabStop = False
        '
        'editADsamAccountType
        '
        Me.editADsamAccountType.Controls.Add(Me.rdb_samAccountType_appquery)
        Me.editADsamAccountType.Controls.Add(Me.rdb_samAccountType_aliasnonecure)
        Me.editADsamAccountType.Controls.Add(Me.rdb_samAccountType_alias)
        Me.editADsamAccountType.Controls.Add(Me.rdb_samAccountType_appbasic)
        Me.editADsamAccountType.Controls.Add(Me.rdb_samAccountType_trust)
        Me.editADsamAccountType.Controls.Add(Me.rdb_samAccountType_machine)
        Me.editADsamAccountType.Controls.Add(Me.rdb_samAccountType_groupnonsecure)
        Me.editADsamAccountType.Controls.Add(Me.rdb_samAccountType_user)
        Me.editADsamAccountType.Controls.Add(Me.rdb_samAccountType_group)
        Me.editADsamAccountType.Location = New System.Drawing.Point(556, 271)
        Me.editADsamAccountType.Margin = New System.Windows.Forms.Padding(0)
        Me.editADsamAccountType.Name = "editADsamAccountType"
        Me.editADsamAccountType.Size = New System.Drawing.Size(244, 219)
        Me.editADsamAccountType.TabIndex = 45
        Me.editADsamAccountType.Visible = False
        '
        'rdb_samAccountType_appquery
        '
        Me.rdb_samAccountType_appquery.AutoSize = True
        Me.rdb_samAccountType_appquery.Location = New System.Drawing.Point(7, 190)
        Me.rdb_samAccountType_appquery.Name = "rdb_samAccountType_appquery"
        Me.rdb_samAccountType_appquery.Size = New System.Drawing.Size(229, 17)
        Me.rdb_samAccountType_appquery.TabIndex = 44
        Me.rdb_samAccountType_appquery.TabStop = True
        Me.rdb_samAccountType_appquery.Text = "Query App group for Authorization Manager"
        Me.rdb_samAccountType_appquery.UseVisualStyleBackColor = True
        '
        'rdb_samAccountType_aliasnonecure
        '
        Me.rdb_samAccountType_aliasnonecure.AutoSize = True
        Me.rdb_samAccountType_aliasnonecure.Location = New System.Drawing.Point(7, 144)
        Me.rdb_samAccountType_aliasnonecure.Name = "rdb_samAccountType_aliasnonecure"
        Me.rdb_samAccountType_aliasnonecure.Size = New System.Drawing.Size(140, 17)
        Me.rdb_samAccountType_aliasnonecure.TabIndex = 45
        Me.rdb_samAccountType_aliasnonecure.TabStop = True
        Me.rdb_samAccountType_aliasnonecure.Text = "Non-security alias object"
        Me.rdb_samAccountType_aliasnonecure.UseVisualStyleBackColor = True
        '
        'rdb_samAccountType_alias
        '
        Me.rdb_samAccountType_alias.AutoSize = True
        Me.rdb_samAccountType_alias.Location = New System.Drawing.Point(7, 121)
        Me.rdb_samAccountType_alias.Name = "rdb_samAccountType_alias"
        Me.rdb_samAccountType_alias.Size = New System.Drawing.Size(79, 17)
        Me.rdb_samAccountType_alias.TabIndex = 46
        Me.rdb_samAccountType_alias.TabStop = True
        Me.rdb_samAccountType_alias.Text = "Alias object"
        Me.rdb_samAccountType_alias.UseVisualStyleBackColor = True
        '
        'rdb_samAccountType_appbasic
        '
        Me.rdb_samAccountType_appbasic.AutoSize = True
        Me.rdb_samAccountType_appbasic.Location = New System.Drawing.Point(7, 167)
        Me.rdb_samAccountType_appbasic.Name = "rdb_samAccountType_appbasic"
        Me.rdb_samAccountType_appbasic.Size = New System.Drawing.Size(227, 17)
        Me.rdb_samAccountType_appbasic.TabIndex = 43
        Me.rdb_samAccountType_appbasic.TabStop = True
        Me.rdb_samAccountType_appbasic.Text = "Basic App group for Authorization Manager"
        Me.rdb_samAccountType_appbasic.UseVisualStyleBackColor = True
        '
        'rdb_samAccountType_trust
        '
        Me.rdb_samAccountType_trust.AutoSize = True
        Me.rdb_samAccountType_trust.Location = New System.Drawing.Point(7, 52)
        Me.rdb_samAccountType_trust.Name = "rdb_samAccountType_trust"
        Me.rdb_samAccountType_trust.Size = New System.Drawing.Size(91, 17)
        Me.rdb_samAccountType_trust.TabIndex = 48
        Me.rdb_samAccountType_trust.TabStop = True
        Me.rdb_samAccountType_trust.Text = "Trust account"
        Me.rdb_samAccountType_trust.UseVisualStyleBackColor = True
        '
        'rdb_samAccountType_machine
        '
        Me.rdb_samAccountType_machine.AutoSize = True
        Me.rdb_samAccountType_machine.Location = New System.Drawing.Point(7, 29)
        Me.rdb_samAccountType_machine.Name = "rdb_samAccountType_machine"
        Me.rdb_samAccountType_machine.Size = New System.Drawing.Size(108, 17)
        Me.rdb_samAccountType_machine.TabIndex = 47
        Me.rdb_samAccountType_machine.TabStop = True
        Me.rdb_samAccountType_machine.Text = "Machine account"
        Me.rdb_samAccountType_machine.UseVisualStyleBackColor = True
        '
        'rdb_samAccountType_groupnonsecure
        '
        Me.rdb_samAccountType_groupnonsecure.AutoSize = True
        Me.rdb_samAccountType_groupnonsecure.Location = New System.Drawing.Point(7, 98)
        Me.rdb_samAccountType_groupnonsecure.Name = "rdb_samAccountType_groupnonsecure"
        Me.rdb_samAccountType_groupnonsecure.Size = New System.Drawing.Size(146, 17)
        Me.rdb_samAccountType_groupnonsecure.TabIndex = 40
        Me.rdb_samAccountType_groupnonsecure.TabStop = True
        Me.rdb_samAccountType_groupnonsecure.Text = "Non-security group object"
        Me.rdb_samAccountType_groupnonsecure.UseVisualStyleBackColor = True
        '
        'rdb_samAccountType_user
        '
        Me.rdb_samAccountType_user.AutoSize = True
        Me.rdb_samAccountType_user.Location = New System.Drawing.Point(7, 6)
        Me.rdb_samAccountType_user.Name = "rdb_samAccountType_user"
        Me.rdb_samAccountType_user.Size = New System.Drawing.Size(89, 17)
        Me.rdb_samAccountType_user.TabIndex = 42
        Me.rdb_samAccountType_user.TabStop = True
        Me.rdb_samAccountType_user.Text = "User account"
        Me.rdb_samAccountType_user.UseVisualStyleBackColor = True
        '
        'rdb_samAccountType_group
        '
        Me.rdb_samAccountType_group.AutoSize = True
        Me.rdb_samAccountType_group.Location = New System.Drawing.Point(7, 75)
        Me.rdb_samAccountType_group.Name = "rdb_samAccountType_group"
        Me.rdb_samAccountType_group.Size = New System.Drawing.Size(86, 17)
        Me.rdb_samAccountType_group.TabIndex = 41
        Me.rdb_samAccountType_group.TabStop = True
        Me.rdb_samAccountType_group.Text = "Group object"
        Me.rdb_samAccountType_group.UseVisualStyleBackColor = True
        '
        'editADsystemFlags
        '
        Me.editADsystemFlags.Controls.Add(Me.lbl_systemflags_rdn)
        Me.editADsystemFlags.Controls.Add(Me.lbl_systemflags_operational)
        Me.editADsystemFlags.Controls.Add(Me.lbl_systemflags_constructed2)
        Me.editADsystemFlags.Controls.Add(Me.chk_systemflags_rdn)
        Me.editADsystemFlags.Controls.Add(Me.chk_systemflags_operational)
        Me.editADsystemFlags.Controls.Add(Me.lbl_systemflags_constructed3)
        Me.editADsystemFlags.Controls.Add(Me.lbl_systemflags_cfgrename)
        Me.editADsystemFlags.Controls.Add(Me.chk_systemflags_cfgrename)
        Me.editADsystemFlags.Controls.Add(Me.lbl_systemflags_cfgmove)
        Me.editADsystemFlags.Controls.Add(Me.chk_systemflags_cfgmove)
        Me.editADsystemFlags.Controls.Add(Me.lbl_systemflags_cfgmoverest)
        Me.editADsystemFlags.Controls.Add(Me.chk_systemflags_cfgmoverest)
        Me.editADsystemFlags.Controls.Add(Me.lbl_systemflags_nodelete)
        Me.editADsystemFlags.Controls.Add(Me.lbl_systemflags_base)
        Me.editADsystemFlags.Controls.Add(Me.chk_systemflags_base)
        Me.editADsystemFlags.Controls.Add(Me.lbl_systemflags_noreplicate2)
        Me.editADsystemFlags.Controls.Add(Me.lbl_systemflags_gc2)
        Me.editADsystemFlags.Controls.Add(Me.chk_systemflags_nodelete)
        Me.editADsystemFlags.Controls.Add(Me.lbl_systemflags_constructed1)
        Me.editADsystemFlags.Controls.Add(Me.chk_systemflags_constructed)
        Me.editADsystemFlags.Controls.Add(Me.lbl_systemflags_gc1)
        Me.editADsystemFlags.Controls.Add(Me.lbl_systemflags_immediatedelete)
        Me.editADsystemFlags.Controls.Add(Me.chk_systemflags_gc)
        Me.editADsystemFlags.Controls.Add(Me.lbl_systemflags_norename)
        Me.editADsystemFlags.Controls.Add(Me.lbl_systemflags_noreplicate1)
        Me.editADsystemFlags.Controls.Add(Me.chk_systemflags_immediatedelete)
        Me.editADsystemFlags.Controls.Add(Me.lbl_systemflags_noreplicate3)
        Me.editADsystemFlags.Controls.Add(Me.lbl_systemflags_gc3)
        Me.editADsystemFlags.Controls.Add(Me.Label1)
        Me.editADsystemFlags.Controls.Add(Me.rdb_systemFlags_or)
        Me.editADsystemFlags.Controls.Add(Me.chk_systemflags_norename)
        Me.editADsystemFlags.Controls.Add(Me.rdb_systemFlags_and)
        Me.editADsystemFlags.Controls.Add(Me.rdb_systemFlags_value)
        Me.editADsystemFlags.Controls.Add(Me.sep_systemflags)
        Me.editADsystemFlags.Controls.Add(Me.chk_systemflags_noreplicate)
        Me.editADsystemFlags.Controls.Add(Me.chk_systemflags_nomove)
        Me.editADsystemFlags.Controls.Add(Me.lbl_systemflags_nomove)
        Me.editADsystemFlags.Location = New System.Drawing.Point(451, 192)
        Me.editADsystemFlags.Margin = New System.Windows.Forms.Padding(0)
        Me.editADsystemFlags.Name = "editADsystemFlags"
        Me.editADsystemFlags.Size = New System.Drawing.Size(440, 390)
        Me.editADsystemFlags.TabIndex = 46
        Me.editADsystemFlags.Visible = False
        '
        'lbl_systemflags_rdn
        '
        Me.lbl_systemflags_rdn.AutoSize = True
        Me.lbl_systemflags_rdn.Location = New System.Drawing.Point(81, 257)
        Me.lbl_systemflags_rdn.Name = "lbl_systemflags_rdn"
        Me.lbl_systemflags_rdn.Size = New System.Drawing.Size(149, 13)
        Me.lbl_systemflags_rdn.TabIndex = 70
        Me.lbl_systemflags_rdn.Text = "Attribute can be used as RDN"
        '
        'lbl_systemflags_operational
        '
        Me.lbl_systemflags_operational.AutoSize = True
        Me.lbl_systemflags_operational.Location = New System.Drawing.Point(82, 213)
        Me.lbl_systemflags_operational.Name = "lbl_systemflags_operational"
        Me.lbl_systemflags_operational.Size = New System.Drawing.Size(111, 13)
        Me.lbl_systemflags_operational.TabIndex = 72
        Me.lbl_systemflags_operational.Text = "Attribute is operational"
        '
        'lbl_systemflags_constructed2
        '
        Me.lbl_systemflags_constructed2.AutoSize = True
        Me.lbl_systemflags_constructed2.Location = New System.Drawing.Point(28, 195)
        Me.lbl_systemflags_constructed2.Name = "lbl_systemflags_constructed2"
        Me.lbl_systemflags_constructed2.Size = New System.Drawing.Size(40, 13)
        Me.lbl_systemflags_constructed2.TabIndex = 72
        Me.lbl_systemflags_constructed2.Text = "Config:"
        '
        'chk_systemflags_rdn
        '
        Me.chk_systemflags_rdn.AutoSize = True
        Me.chk_systemflags_rdn.Location = New System.Drawing.Point(10, 256)
        Me.chk_systemflags_rdn.Name = "chk_systemflags_rdn"
        Me.chk_systemflags_rdn.Size = New System.Drawing.Size(68, 17)
        Me.chk_systemflags_rdn.TabIndex = 69
        Me.chk_systemflags_rdn.Text = "Schema:"
        Me.chk_systemflags_rdn.UseVisualStyleBackColor = True
        '
        'chk_systemflags_operational
        '
        Me.chk_systemflags_operational.AutoSize = True
        Me.chk_systemflags_operational.Location = New System.Drawing.Point(10, 212)
        Me.chk_systemflags_operational.Name = "chk_systemflags_operational"
        Me.chk_systemflags_operational.Size = New System.Drawing.Size(68, 17)
        Me.chk_systemflags_operational.TabIndex = 71
        Me.chk_systemflags_operational.Text = "Schema:"
        Me.chk_systemflags_operational.UseVisualStyleBackColor = True
        '
        'lbl_systemflags_constructed3
        '
        Me.lbl_systemflags_constructed3.AutoSize = True
        Me.lbl_systemflags_constructed3.Location = New System.Drawing.Point(81, 195)
        Me.lbl_systemflags_constructed3.Name = "lbl_systemflags_constructed3"
        Me.lbl_systemflags_constructed3.Size = New System.Drawing.Size(349, 13)
        Me.lbl_systemflags_constructed3.TabIndex = 71
        Me.lbl_systemflags_constructed3.Text = "For crossRef objects, this means that the naming context is not in the GC"
        '
        'lbl_systemflags_cfgrename
        '
        Me.lbl_systemflags_cfgrename.AutoSize = True
        Me.lbl_systemflags_cfgrename.Location = New System.Drawing.Point(82, 337)
        Me.lbl_systemflags_cfgrename.Name = "lbl_systemflags_cfgrename"
        Me.lbl_systemflags_cfgrename.Size = New System.Drawing.Size(118, 13)
        Me.lbl_systemflags_cfgrename.TabIndex = 68
        Me.lbl_systemflags_cfgrename.Text = "Object can be renamed"
        '
        'chk_systemflags_cfgrename
        '
        Me.chk_systemflags_cfgrename.AutoSize = True
        Me.chk_systemflags_cfgrename.Location = New System.Drawing.Point(10, 336)
        Me.chk_systemflags_cfgrename.Name = "chk_systemflags_cfgrename"
        Me.chk_systemflags_cfgrename.Size = New System.Drawing.Size(59, 17)
        Me.chk_systemflags_cfgrename.TabIndex = 67
        Me.chk_systemflags_cfgrename.Text = "Config:"
        Me.chk_systemflags_cfgrename.UseVisualStyleBackColor = True
        '
        'lbl_systemflags_cfgmove
        '
        Me.lbl_systemflags_cfgmove.AutoSize = True
        Me.lbl_systemflags_cfgmove.Location = New System.Drawing.Point(82, 315)
        Me.lbl_systemflags_cfgmove.Name = "lbl_systemflags_cfgmove"
        Me.lbl_systemflags_cfgmove.Size = New System.Drawing.Size(109, 13)
        Me.lbl_systemflags_cfgmove.TabIndex = 66
        Me.lbl_systemflags_cfgmove.Text = "Object can be moved"
        '
        'chk_systemflags_cfgmove
        '
        Me.chk_systemflags_cfgmove.AutoSize = True
        Me.chk_systemflags_cfgmove.Location = New System.Drawing.Point(10, 314)
        Me.chk_systemflags_cfgmove.Name = "chk_systemflags_cfgmove"
        Me.chk_systemflags_cfgmove.Size = New System.Drawing.Size(59, 17)
        Me.chk_systemflags_cfgmove.TabIndex = 65
        Me.chk_systemflags_cfgmove.Text = "Config:"
        Me.chk_systemflags_cfgmove.UseVisualStyleBackColor = True
        '
        'lbl_systemflags_cfgmoverest
        '
        Me.lbl_systemflags_cfgmoverest.AutoSize = True
        Me.lbl_systemflags_cfgmoverest.Location = New System.Drawing.Point(82, 293)
        Me.lbl_systemflags_cfgmoverest.Name = "lbl_systemflags_cfgmoverest"
        Me.lbl_systemflags_cfgmoverest.Size = New System.Drawing.Size(184, 13)
        Me.lbl_systemflags_cfgmoverest.TabIndex = 64
        Me.lbl_systemflags_cfgmoverest.Text = "Object can be moved with restrictions"
        '
        'chk_systemflags_cfgmoverest
        '
        Me.chk_systemflags_cfgmoverest.AutoSize = True
        Me.chk_systemflags_cfgmoverest.Location = New System.Drawing.Point(10, 292)
        Me.chk_systemflags_cfgmoverest.Name = "chk_systemflags_cfgmoverest"
        Me.chk_systemflags_cfgmoverest.Size = New System.Drawing.Size(59, 17)
        Me.chk_systemflags_cfgmoverest.TabIndex = 63
        Me.chk_systemflags_cfgmoverest.Text = "Config:"
        Me.chk_systemflags_cfgmoverest.UseVisualStyleBackColor = True
        '
        'lbl_systemflags_nodelete
        '
        Me.lbl_systemflags_nodelete.AutoSize = True
        Me.lbl_systemflags_nodelete.Location = New System.Drawing.Point(81, 49)
        Me.lbl_systemflags_nodelete.Name = "lbl_systemflags_nodelete"
        Me.lbl_systemflags_nodelete.Size = New System.Drawing.Size(127, 13)
        Me.lbl_systemflags_nodelete.TabIndex = 62
        Me.lbl_systemflags_nodelete.Text = "Object cannot be deleted"
        '
        'lbl_systemflags_base
        '
        Me.lbl_systemflags_base.AutoSize = True
        Me.lbl_systemflags_base.Location = New System.Drawing.Point(81, 235)
        Me.lbl_systemflags_base.Name = "lbl_systemflags_base"
        Me.lbl_systemflags_base.Size = New System.Drawing.Size(203, 13)
        Me.lbl_systemflags_base.TabIndex = 54
        Me.lbl_systemflags_base.Text = "Attribute/Class is part of the base schema"
        '
        'chk_systemflags_base
        '
        Me.chk_systemflags_base.AutoSize = True
        Me.chk_systemflags_base.Location = New System.Drawing.Point(10, 234)
        Me.chk_systemflags_base.Name = "chk_systemflags_base"
        Me.chk_systemflags_base.Size = New System.Drawing.Size(68, 17)
        Me.chk_systemflags_base.TabIndex = 53
        Me.chk_systemflags_base.Text = "Schema:"
        Me.chk_systemflags_base.UseVisualStyleBackColor = True
        '
        'lbl_systemflags_noreplicate2
        '
        Me.lbl_systemflags_noreplicate2.AutoSize = True
        Me.lbl_systemflags_noreplicate2.Location = New System.Drawing.Point(28, 130)
        Me.lbl_systemflags_noreplicate2.Name = "lbl_systemflags_noreplicate2"
        Me.lbl_systemflags_noreplicate2.Size = New System.Drawing.Size(40, 13)
        Me.lbl_systemflags_noreplicate2.TabIndex = 52
        Me.lbl_systemflags_noreplicate2.Text = "Config:"
        '
        'lbl_systemflags_gc2
        '
        Me.lbl_systemflags_gc2.AutoSize = True
        Me.lbl_systemflags_gc2.Location = New System.Drawing.Point(28, 162)
        Me.lbl_systemflags_gc2.Name = "lbl_systemflags_gc2"
        Me.lbl_systemflags_gc2.Size = New System.Drawing.Size(40, 13)
        Me.lbl_systemflags_gc2.TabIndex = 51
        Me.lbl_systemflags_gc2.Text = "Config:"
        '
        'chk_systemflags_nodelete
        '
        Me.chk_systemflags_nodelete.AutoSize = True
        Me.chk_systemflags_nodelete.Location = New System.Drawing.Point(10, 48)
        Me.chk_systemflags_nodelete.Name = "chk_systemflags_nodelete"
        Me.chk_systemflags_nodelete.Size = New System.Drawing.Size(66, 17)
        Me.chk_systemflags_nodelete.TabIndex = 61
        Me.chk_systemflags_nodelete.Text = "General:"
        Me.chk_systemflags_nodelete.UseVisualStyleBackColor = True
        '
        'lbl_systemflags_constructed1
        '
        Me.lbl_systemflags_constructed1.AutoSize = True
        Me.lbl_systemflags_constructed1.Location = New System.Drawing.Point(82, 180)
        Me.lbl_systemflags_constructed1.Name = "lbl_systemflags_constructed1"
        Me.lbl_systemflags_constructed1.Size = New System.Drawing.Size(115, 13)
        Me.lbl_systemflags_constructed1.TabIndex = 50
        Me.lbl_systemflags_constructed1.Text = "Attribute is constructed"
        '
        'chk_systemflags_constructed
        '
        Me.chk_systemflags_constructed.AutoSize = True
        Me.chk_systemflags_constructed.Location = New System.Drawing.Point(10, 179)
        Me.chk_systemflags_constructed.Name = "chk_systemflags_constructed"
        Me.chk_systemflags_constructed.Size = New System.Drawing.Size(68, 17)
        Me.chk_systemflags_constructed.TabIndex = 49
        Me.chk_systemflags_constructed.Text = "Schema:"
        Me.chk_systemflags_constructed.UseVisualStyleBackColor = True
        '
        'lbl_systemflags_gc1
        '
        Me.lbl_systemflags_gc1.AutoSize = True
        Me.lbl_systemflags_gc1.Location = New System.Drawing.Point(82, 147)
        Me.lbl_systemflags_gc1.Name = "lbl_systemflags_gc1"
        Me.lbl_systemflags_gc1.Size = New System.Drawing.Size(139, 13)
        Me.lbl_systemflags_gc1.TabIndex = 48
        Me.lbl_systemflags_gc1.Text = "Attribute is in Global Catalog"
        '
        'lbl_systemflags_immediatedelete
        '
        Me.lbl_systemflags_immediatedelete.Location = New System.Drawing.Point(81, 71)
        Me.lbl_systemflags_immediatedelete.Name = "lbl_systemflags_immediatedelete"
        Me.lbl_systemflags_immediatedelete.Size = New System.Drawing.Size(318, 31)
        Me.lbl_systemflags_immediatedelete.TabIndex = 56
        Me.lbl_systemflags_immediatedelete.Text = "Object will not be moved into 'Deleted Objects' when it is deleted (=>immediate de" & _
    "lete)."
        '
        'chk_systemflags_gc
        '
        Me.chk_systemflags_gc.AutoSize = True
        Me.chk_systemflags_gc.Location = New System.Drawing.Point(10, 146)
        Me.chk_systemflags_gc.Name = "chk_systemflags_gc"
        Me.chk_systemflags_gc.Size = New System.Drawing.Size(68, 17)
        Me.chk_systemflags_gc.TabIndex = 47
        Me.chk_systemflags_gc.Text = "Schema:"
        Me.chk_systemflags_gc.UseVisualStyleBackColor = True
        '
        'lbl_systemflags_norename
        '
        Me.lbl_systemflags_norename.AutoSize = True
        Me.lbl_systemflags_norename.Location = New System.Drawing.Point(81, 27)
        Me.lbl_systemflags_norename.Name = "lbl_systemflags_norename"
        Me.lbl_systemflags_norename.Size = New System.Drawing.Size(133, 13)
        Me.lbl_systemflags_norename.TabIndex = 60
        Me.lbl_systemflags_norename.Text = "Object cannot be renamed"
        '
        'lbl_systemflags_noreplicate1
        '
        Me.lbl_systemflags_noreplicate1.AutoSize = True
        Me.lbl_systemflags_noreplicate1.Location = New System.Drawing.Point(82, 115)
        Me.lbl_systemflags_noreplicate1.Name = "lbl_systemflags_noreplicate1"
        Me.lbl_systemflags_noreplicate1.Size = New System.Drawing.Size(145, 13)
        Me.lbl_systemflags_noreplicate1.TabIndex = 46
        Me.lbl_systemflags_noreplicate1.Text = "Attribute will not be replicated"
        '
        'chk_systemflags_immediatedelete
        '
        Me.chk_systemflags_immediatedelete.AutoSize = True
        Me.chk_systemflags_immediatedelete.Location = New System.Drawing.Point(10, 70)
        Me.chk_systemflags_immediatedelete.Name = "chk_systemflags_immediatedelete"
        Me.chk_systemflags_immediatedelete.Size = New System.Drawing.Size(66, 17)
        Me.chk_systemflags_immediatedelete.TabIndex = 55
        Me.chk_systemflags_immediatedelete.Text = "General:"
        Me.chk_systemflags_immediatedelete.UseVisualStyleBackColor = True
        '
        'lbl_systemflags_noreplicate3
        '
        Me.lbl_systemflags_noreplicate3.AutoSize = True
        Me.lbl_systemflags_noreplicate3.Location = New System.Drawing.Point(82, 130)
        Me.lbl_systemflags_noreplicate3.Name = "lbl_systemflags_noreplicate3"
        Me.lbl_systemflags_noreplicate3.Size = New System.Drawing.Size(346, 13)
        Me.lbl_systemflags_noreplicate3.TabIndex = 45
        Me.lbl_systemflags_noreplicate3.Text = "For crossRef objects, this means that the naming context is in the NTDS"
        '
        'lbl_systemflags_gc3
        '
        Me.lbl_systemflags_gc3.AutoSize = True
        Me.lbl_systemflags_gc3.Location = New System.Drawing.Point(82, 162)
        Me.lbl_systemflags_gc3.Name = "lbl_systemflags_gc3"
        Me.lbl_systemflags_gc3.Size = New System.Drawing.Size(330, 13)
        Me.lbl_systemflags_gc3.TabIndex = 44
        Me.lbl_systemflags_gc3.Text = "For crossRef objects, this means that the naming context is a domain"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(29, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(0, 13)
        Me.Label1.TabIndex = 43
        '
        'rdb_systemFlags_or
        '
        Me.rdb_systemFlags_or.AutoSize = True
        Me.rdb_systemFlags_or.Location = New System.Drawing.Point(279, 367)
        Me.rdb_systemFlags_or.Name = "rdb_systemFlags_or"
        Me.rdb_systemFlags_or.Size = New System.Drawing.Size(130, 17)
        Me.rdb_systemFlags_or.TabIndex = 42
        Me.rdb_systemFlags_or.TabStop = True
        Me.rdb_systemFlags_or.Text = "Any of these bits is set"
        Me.rdb_systemFlags_or.UseVisualStyleBackColor = True
        '
        'chk_systemflags_norename
        '
        Me.chk_systemflags_norename.AutoSize = True
        Me.chk_systemflags_norename.Location = New System.Drawing.Point(10, 26)
        Me.chk_systemflags_norename.Name = "chk_systemflags_norename"
        Me.chk_systemflags_norename.Size = New System.Drawing.Size(66, 17)
        Me.chk_systemflags_norename.TabIndex = 59
        Me.chk_systemflags_norename.Text = "General:"
        Me.chk_systemflags_norename.UseVisualStyleBackColor = True
        '
        'rdb_systemFlags_and
        '
        Me.rdb_systemFlags_and.AutoSize = True
        Me.rdb_systemFlags_and.Location = New System.Drawing.Point(144, 367)
        Me.rdb_systemFlags_and.Name = "rdb_systemFlags_and"
        Me.rdb_systemFlags_and.Size = New System.Drawing.Size(119, 17)
        Me.rdb_systemFlags_and.TabIndex = 41
        Me.rdb_systemFlags_and.TabStop = True
        Me.rdb_systemFlags_and.Text = "All these bits are set"
        Me.rdb_systemFlags_and.UseVisualStyleBackColor = True
        '
        'rdb_systemFlags_value
        '
        Me.rdb_systemFlags_value.AutoSize = True
        Me.rdb_systemFlags_value.Location = New System.Drawing.Point(47, 367)
        Me.rdb_systemFlags_value.Name = "rdb_systemFlags_value"
        Me.rdb_systemFlags_value.Size = New System.Drawing.Size(82, 17)
        Me.rdb_systemFlags_value.TabIndex = 40
        Me.rdb_systemFlags_value.TabStop = True
        Me.rdb_systemFlags_value.Text = "Exact Value"
        Me.rdb_systemFlags_value.UseVisualStyleBackColor = True
        '
        'sep_systemflags
        '
        Me.sep_systemflags.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.sep_systemflags.Location = New System.Drawing.Point(10, 358)
        Me.sep_systemflags.Name = "sep_systemflags"
        Me.sep_systemflags.Size = New System.Drawing.Size(420, 3)
        Me.sep_systemflags.TabIndex = 39
        Me.sep_systemflags.TabStop = False
        '
        'chk_systemflags_noreplicate
        '
        Me.chk_systemflags_noreplicate.AutoSize = True
        Me.chk_systemflags_noreplicate.Location = New System.Drawing.Point(10, 114)
        Me.chk_systemflags_noreplicate.Name = "chk_systemflags_noreplicate"
        Me.chk_systemflags_noreplicate.Size = New System.Drawing.Size(68, 17)
        Me.chk_systemflags_noreplicate.TabIndex = 1
        Me.chk_systemflags_noreplicate.Text = "Schema:"
        Me.chk_systemflags_noreplicate.UseVisualStyleBackColor = True
        '
        'chk_systemflags_nomove
        '
        Me.chk_systemflags_nomove.AutoSize = True
        Me.chk_systemflags_nomove.Location = New System.Drawing.Point(10, 4)
        Me.chk_systemflags_nomove.Name = "chk_systemflags_nomove"
        Me.chk_systemflags_nomove.Size = New System.Drawing.Size(66, 17)
        Me.chk_systemflags_nomove.TabIndex = 57
        Me.chk_systemflags_nomove.Text = "General:"
        Me.chk_systemflags_nomove.UseVisualStyleBackColor = True
        '
        'lbl_systemflags_nomove
        '
        Me.lbl_systemflags_nomove.AutoSize = True
        Me.lbl_systemflags_nomove.Location = New System.Drawing.Point(81, 5)
        Me.lbl_systemflags_nomove.Name = "lbl_systemflags_nomove"
        Me.lbl_systemflags_nomove.Size = New System.Drawing.Size(124, 13)
        Me.lbl_systemflags_nomove.TabIndex = 58
        Me.lbl_systemflags_nomove.Text = "Object cannot be moved"
        '
        'editADsearchFlags
        '
        Me.editADsearchFlags.Controls.Add(Me.chk_searchFlags_rodc)
        Me.editADsearchFlags.Controls.Add(Me.chk_searchFlags_confidential)
        Me.editADsearchFlags.Controls.Add(Me.chk_searchFlags_noaudit)
        Me.editADsearchFlags.Controls.Add(Me.chk_searchFlags_anr)
        Me.editADsearchFlags.Controls.Add(Me.chk_searchFlags_vlv)
        Me.editADsearchFlags.Controls.Add(Me.chk_searchFlags_tuple)
        Me.editADsearchFlags.Controls.Add(Me.chk_searchFlags_preserve)
        Me.editADsearchFlags.Controls.Add(Me.Label20)
        Me.editADsearchFlags.Controls.Add(Me.rdb_searchFlags_or)
        Me.editADsearchFlags.Controls.Add(Me.chk_searchFlags_idxcont)
        Me.editADsearchFlags.Controls.Add(Me.rdb_searchFlags_and)
        Me.editADsearchFlags.Controls.Add(Me.rdb_searchFlags_value)
        Me.editADsearchFlags.Controls.Add(Me.sep_searchFlags)
        Me.editADsearchFlags.Controls.Add(Me.chk_searchFlags_copy)
        Me.editADsearchFlags.Controls.Add(Me.chk_searchFlags_idx)
        Me.editADsearchFlags.Location = New System.Drawing.Point(1014, 255)
        Me.editADsearchFlags.Margin = New System.Windows.Forms.Padding(0)
        Me.editADsearchFlags.Name = "editADsearchFlags"
        Me.editADsearchFlags.Size = New System.Drawing.Size(349, 265)
        Me.editADsearchFlags.TabIndex = 47
        Me.editADsearchFlags.Visible = False
        '
        'chk_searchFlags_rodc
        '
        Me.chk_searchFlags_rodc.AutoSize = True
        Me.chk_searchFlags_rodc.Location = New System.Drawing.Point(9, 208)
        Me.chk_searchFlags_rodc.Name = "chk_searchFlags_rodc"
        Me.chk_searchFlags_rodc.Size = New System.Drawing.Size(320, 17)
        Me.chk_searchFlags_rodc.TabIndex = 69
        Me.chk_searchFlags_rodc.Text = "Attribute is in the filtered attribute set (not replicated to RODCs)"
        Me.chk_searchFlags_rodc.UseVisualStyleBackColor = True
        '
        'chk_searchFlags_confidential
        '
        Me.chk_searchFlags_confidential.AutoSize = True
        Me.chk_searchFlags_confidential.Location = New System.Drawing.Point(10, 162)
        Me.chk_searchFlags_confidential.Name = "chk_searchFlags_confidential"
        Me.chk_searchFlags_confidential.Size = New System.Drawing.Size(309, 17)
    End Sub
End Class
