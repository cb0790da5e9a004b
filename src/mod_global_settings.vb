' Loads the application's preferences from the current user's registry into module globals and
' into the fields of a lex window, writes them back, and copies them from one open lex window to
' another. load_settings reads each value through the get_reg_ helpers, which return True and fill
' a ByRef argument only when a usable value is stored, so each setting picks its own fallback.
' save_settings writes the same value names with Registry.SetValue, using value types those
' helpers can read back: integers, strings, string arrays, comma-joined width lists and color
' names. inherit_settings gives a newly opened window another window's layout and view options
' without touching the registry. Both load_settings and inherit_settings end by building menus
' through load_all_mnus in two passes, the second using G_pipeIcons, and Option Compare Text makes
' every = and <> between strings in this module ignore case.
Option Compare Text

Imports System.IO
Imports System.Net
Imports System.DirectoryServices
Imports System.DirectoryServices.Protocols
Imports Microsoft.Win32

''' <summary>
''' Reads, writes and copies the browser's preferences under HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX
''' and its Colors, Window, LDAP, Export and Dialogs subkeys. A value that load_settings does not
''' find falls back to a C_ constant or a literal, or keeps the global's current value, depending on
''' the setting.
''' </summary>
Module mod_global_settings

    ''' <summary>
    ''' Runs in a fixed order: paths, application flags, LDAP attribute lists, export options, main
    ''' window geometry and columns, view flags, the other windows, dialogs and colors, menus, and
    ''' last the stored license text. Each setting goes either to a module global or to a field of
    ''' parentLex. A setting read without an Else branch keeps whatever value it already had. The
    ''' helpers absorb registry read failures, but two failures raise out of this method: a path
    ''' folder that cannot be created, and a column width list with an entry CInt cannot convert.
    ''' </summary>
    Public Sub load_settings(ByVal parentLex As lex)
        ' regValue, regMultiStrings, localRegValue and secondRegValue are reused by every read
        ' below, and each one is meaningful only right after a helper call that returned True.
        Dim regValue As String = ""
        Dim regMultiStrings() As String = {}
        Dim directoryInfo As DirectoryInfo
        Dim regValueColor As Color

        ' Creates the root key and each subkey if absent and closes each handle at once, since
        ' only the keys' existence is needed here. CreateSubKey opens an existing key without
        ' changing it, so repeating this on every start alters nothing already stored.
        My.Computer.Registry.CurrentUser.CreateSubKey("SOFTWARE\CyviTor\LEX\").Close()
        My.Computer.Registry.CurrentUser.CreateSubKey("SOFTWARE\CyviTor\LEX\Colors\").Close()
        My.Computer.Registry.CurrentUser.CreateSubKey("SOFTWARE\CyviTor\LEX\Window\").Close()
        My.Computer.Registry.CurrentUser.CreateSubKey("SOFTWARE\CyviTor\LEX\LDAP\").Close()
        My.Computer.Registry.CurrentUser.CreateSubKey("SOFTWARE\CyviTor\LEX\Export\").Close()
        My.Computer.Registry.CurrentUser.CreateSubKey("SOFTWARE\CyviTor\LEX\Dialogs\").Close()

        '###
        '### Application
        '###

        ' Pathes
        If get_reg_str("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\", "StorePath", regValue) Then
            ' A stored path is taken as written. It is still made absolute and created on disk a
            ' few lines below.
            G_storePath = regValue
        Else
            ' With no stored path, a built-in G_storePath that begins with a backslash is placed
            ' under the user's AppData folder. Any other built-in value is used unchanged.
            If G_storePath.StartsWith("\") Then
                regValue = Environ("AppData")
                ' Drops one trailing backslash so the join does not double it: AppData C:\Data\
                ' and G_storePath \Store give C:\Data\Store. The Length check leaves a lone
                ' backslash as it is.
                If regValue.EndsWith("\") AndAlso regValue.Length > 1 Then
                    regValue = regValue.Substring(0, regValue.Length - 1)
                End If
                G_storePath = regValue + G_storePath
            End If
        End If

        ' Creates the folder when it is missing and replaces the setting with
        ' DirectoryInfo.FullName, so later code and save_settings see an absolute path. Nothing
        ' here catches a failure to create the folder.
        directoryInfo = My.Computer.FileSystem.GetDirectoryInfo(G_storePath)
        If Not directoryInfo.Exists Then directoryInfo.Create()
        G_storePath = directoryInfo.FullName

        ' The cache path follows the store path's rules: the stored value first, otherwise AppData
        ' in front of a built-in value that starts with a backslash. The folder is then created if
        ' missing and the setting made absolute.
        If get_reg_str("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\", "CachePath", regValue) Then
            G_cachePath = regValue
        Else
            If G_cachePath.StartsWith("\") Then
                regValue = Environ("AppData")
                If regValue.EndsWith("\") AndAlso regValue.Length > 1 Then
                    regValue = regValue.Substring(0, regValue.Length - 1)
                End If
                G_cachePath = regValue + G_cachePath
            End If
        End If
        directoryInfo = New DirectoryInfo(G_cachePath)
        If Not directoryInfo.Exists Then directoryInfo.Create()
        G_cachePath = directoryInfo.FullName

        ' Read only LEX
        Dim localRegValue As Integer
        ' Only 0 or 1 is accepted. A missing value, any other number, or text CInt cannot read all
        ' give C_readonlyLEX. AndAlso skips the range test when the read fails.
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\", "ReadOnly", localRegValue) AndAlso (localRegValue = 1 Or localRegValue = 0) Then
            G_readonlyLEX = (localRegValue = 1)
        Else
            G_readonlyLEX = C_readonlyLEX
        End If

        ' Check for updates
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\", "CheckUpdates", localRegValue) AndAlso (localRegValue = 1 Or localRegValue = 0) Then
            G_checkUpdates = (localRegValue = 1)
        Else
            G_checkUpdates = C_checkUpdates
        End If

        ' Check for updates frequency
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\", "CheckUpdateFrequency", localRegValue) Then
            ' Any stored integer is taken as the frequency. There is no range check, so 0 or a
            ' negative number is kept as stored.
            G_checkUpdateFrequency = localRegValue
        Else
            G_checkUpdateFrequency = C_checkUpdateFrequency
        End If

        ' Last update check
        If get_reg_str("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\", "CheckUpdateLast", regValue) Then
            ' The date is stored by save_settings as text produced from a Date. It is read back
            ' with Date.TryParse, which parses using the current culture. Without a stored value,
            ' or with one that does not parse, the last check time is set to the present moment.
            If Not Date.TryParse(regValue, G_checkUpdateLast) Then G_checkUpdateLast = Now
        Else
            G_checkUpdateLast = Now
        End If

        ' Application counter
        Dim secondRegValue As Integer
        ' Each load adds one to the stored counter, and save_settings writes it back, so the
        ' stored number grows only across runs that end with a save. If the addition throws, the
        ' counter restarts at C_appCounter.
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\", "AppCounter", localRegValue) Then
            Try
                G_appCounter = localRegValue + 1
            Catch ex As Exception
                G_appCounter = C_appCounter
            End Try
        Else
            G_appCounter = C_appCounter
        End If


        '###
        '### LDAP
        '###

        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "TranslateLDAPSyntaxes", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            ' This test and most later flag tests use And, not AndAlso, so both sides run, left
            ' first. The comparison therefore sees the value get_reg_int just set. When the read
            ' fails the whole test is False, whatever localRegValue still holds from an earlier
            ' read.
            parentLex.translateLDAPSyntaxes = (localRegValue = 1)
        Else
            parentLex.translateLDAPSyntaxes = C_translateLDAPSyntaxes
        End If

        ' Each list comes from a multi-string value, and Clone gives the global an array of its
        ' own. An empty stored list still counts as found and replaces the C_ default with no
        ' entries.
        If get_reg_multistr("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "ContainersOpenLDAP", regMultiStrings) Then
            G_containersOpenLDAP = CType(regMultiStrings.Clone, String())
        Else
            G_containersOpenLDAP = C_containersOpenLDAP
        End If

        If get_reg_multistr("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "ContainersADS", regMultiStrings) Then
            G_containersADS = CType(regMultiStrings.Clone, String())
        Else
            G_containersADS = C_containersADS
        End If

        If get_reg_multistr("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "ContainersEDir", regMultiStrings) Then
            G_containersEDir = CType(regMultiStrings.Clone, String())
        Else
            G_containersEDir = C_containersEDir
        End If

        If get_reg_multistr("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "ContainersE55", regMultiStrings) Then
            G_containersE55 = CType(regMultiStrings.Clone, String())
        Else
            G_containersE55 = C_containersE55
        End If

        If get_reg_multistr("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "ContainersDirX", regMultiStrings) Then
            G_containersDirX = CType(regMultiStrings.Clone, String())
        Else
            G_containersDirX = C_containersDirX
        End If

        If get_reg_multistr("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "ContainersiPlanet", regMultiStrings) Then
            G_containersiPlanet = CType(regMultiStrings.Clone, String())
        Else
            G_containersiPlanet = C_containersiPlanet
        End If

        If get_reg_multistr("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "ContainersGeneric", regMultiStrings) Then
            G_containersGeneric = CType(regMultiStrings.Clone, String())
        Else
            G_containersGeneric = C_containersGeneric
        End If

        ' The pseudo-container and linked-attribute lists below follow the same rule. A stored
        ' multi-string, even an empty one, replaces the C_ default for that list.
        If get_reg_multistr("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "PseudoContainersOpenLDAP", regMultiStrings) Then
            G_pseudoContainersOpenLDAP = CType(regMultiStrings.Clone, String())
        Else
            G_pseudoContainersOpenLDAP = C_pseudoContainersOpenLDAP
        End If

        If get_reg_multistr("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "PseudoContainersADS", regMultiStrings) Then
            G_pseudoContainersADS = CType(regMultiStrings.Clone, String())
        Else
            G_pseudoContainersADS = C_pseudoContainersADS
        End If

        If get_reg_multistr("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "PseudoContainersEDir", regMultiStrings) Then
            G_pseudoContainersEDir = CType(regMultiStrings.Clone, String())
        Else
            G_pseudoContainersEDir = C_pseudoContainersEDir
        End If

        If get_reg_multistr("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "PseudoContainersE55", regMultiStrings) Then
            G_pseudoContainersE55 = CType(regMultiStrings.Clone, String())
        Else
            G_pseudoContainersE55 = C_pseudoContainersE55
        End If

        If get_reg_multistr("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "PseudoContainersDirX", regMultiStrings) Then
            G_pseudoContainersDirX = CType(regMultiStrings.Clone, String())
        Else
            G_pseudoContainersDirX = C_pseudoContainersDirX
        End If

        If get_reg_multistr("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "PseudoContainersiPlanet", regMultiStrings) Then
            G_pseudoContainersiPlanet = CType(regMultiStrings.Clone, String())
        Else
            G_pseudoContainersiPlanet = C_pseudoContainersiPlanet
        End If

        If get_reg_multistr("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "PseudoContainersGeneric", regMultiStrings) Then
            G_pseudoContainersGeneric = CType(regMultiStrings.Clone, String())
        Else
            G_pseudoContainersGeneric = C_pseudoContainersGeneric
        End If

        If get_reg_multistr("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "LinkedAttributesOpenLDAP", regMultiStrings) Then
            G_linkedAttribsOpenLDAP = CType(regMultiStrings.Clone, String())
        Else
            G_linkedAttribsOpenLDAP = C_linkedAttribsOpenLDAP
        End If

        If get_reg_multistr("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "LinkedAttributesADS", regMultiStrings) Then
            G_linkedAttribsADS = CType(regMultiStrings.Clone, String())
        Else
            G_linkedAttribsADS = C_linkedAttribsADS
        End If

        If get_reg_multistr("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "LinkedAttributesEDir", regMultiStrings) Then
            G_linkedAttribsEDir = CType(regMultiStrings.Clone, String())
        Else
            G_linkedAttribsEDir = C_linkedAttribsEDir
        End If

        If get_reg_multistr("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "LinkedAttributesE55", regMultiStrings) Then
            G_linkedAttribsE55 = CType(regMultiStrings.Clone, String())
        Else
            G_linkedAttribsE55 = C_linkedAttribsE55
        End If

        If get_reg_multistr("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "LinkedAttributesDirX", regMultiStrings) Then
            G_linkedAttribsDirX = CType(regMultiStrings.Clone, String())
        Else
            G_linkedAttribsDirX = C_linkedAttribsDirX
        End If

        If get_reg_multistr("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "LinkedAttributesiPlanet", regMultiStrings) Then
            G_linkedAttribsiPlanet = CType(regMultiStrings.Clone, String())
        Else
            G_linkedAttribsiPlanet = C_linkedAttribsiPlanet
        End If

        If get_reg_multistr("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "LinkedAttributesGeneric", regMultiStrings) Then
            G_linkedAttribsGeneric = CType(regMultiStrings.Clone, String())
        Else
            G_linkedAttribsGeneric = C_linkedAttribsGeneric
        End If

        ' MS DateTime
        If get_reg_multistr("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "MSDateTimeAttributes", regMultiStrings) Then
            G_MSDateTimeAttributes = CType(regMultiStrings.Clone, String())
        Else
            G_MSDateTimeAttributes = C_MSDateTimeAttributes
        End If
        ' Builds a lookup from the list for case-insensitive membership tests. Blank or
        ' whitespace-only names are skipped, and each other name is added in lower case with the
        ' value 0. For an empty list UBound is -1, so the loop adds nothing. The interval, binary
        ' option, bitmap, GUID and password lists below are built the same way.
        For i As Integer = 0 To UBound(G_MSDateTimeAttributes)
            If G_MSDateTimeAttributes(i).Trim.Length > 0 Then G_MSDateTimeAttributesList.Add(LCase(G_MSDateTimeAttributes(i)), 0)
        Next

        ' MS Interval
        If get_reg_multistr("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "MSIntervalAttributes", regMultiStrings) Then
            G_MSIntervalAttributes = CType(regMultiStrings.Clone, String())
        Else
            G_MSIntervalAttributes = C_MSIntervalAttributes
        End If
        For i As Integer = 0 To UBound(G_MSIntervalAttributes)
            If G_MSIntervalAttributes(i).Trim.Length > 0 Then G_MSIntervalAttributesList.Add(LCase(G_MSIntervalAttributes(i)), 0)
        Next


        ' Binary Options (not changeable)
        If get_reg_multistr("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "BinaryOptionAttributes", regMultiStrings) Then
            G_BinaryOptionAttributes = CType(regMultiStrings.Clone, String())
        Else
            G_BinaryOptionAttributes = C_BinaryOptionAttributes
        End If
        ' Despite the "not changeable" note, a stored BinaryOptionAttributes value is read and
        ' replaces C_BinaryOptionAttributes, like every other list here. save_settings also writes
        ' it back.
        For i As Integer = 0 To UBound(G_BinaryOptionAttributes)
            If G_BinaryOptionAttributes(i).Trim.Length > 0 Then G_BinaryOptionAttributesList.Add(LCase(G_BinaryOptionAttributes(i)), 0)
        Next

        ' Bitmaps
        If get_reg_multistr("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "BitMapAttributes", regMultiStrings) Then
            G_BitmapAttributes = CType(regMultiStrings.Clone, String())
        Else
            G_BitmapAttributes = C_BitmapAttributes
        End If
        For i As Integer = 0 To UBound(G_BitmapAttributes)
            If G_BitmapAttributes(i).Trim.Length > 0 Then G_BitmapAttributesList.Add(LCase(G_BitmapAttributes(i)), 0)
        Next

        ' GUIDs
        If get_reg_multistr("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "GUIDAttributes", regMultiStrings) Then
            G_GUIDAttributes = CType(regMultiStrings.Clone, String())
        Else
            G_GUIDAttributes = C_GUIDAttributes
        End If
        For i As Integer = 0 To UBound(G_GUIDAttributes)
            If G_GUIDAttributes(i).Trim.Length > 0 Then G_GUIDAttributesList.Add(LCase(G_GUIDAttributes(i)), 0)
        Next

        ' Password Hash
        If get_reg_multistr("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "PasswordTextAttributes", regMultiStrings) Then
            G_PasswordTextAttributes = CType(regMultiStrings.Clone, String())
        Else
            G_PasswordTextAttributes = C_PasswordTextAttributes
        End If
        For i As Integer = 0 To UBound(G_PasswordTextAttributes)
            If G_PasswordTextAttributes(i).Trim.Length > 0 Then G_PasswordTextAttributesList.Add(LCase(G_PasswordTextAttributes(i)), 0)
        Next

        ' Password Binary
        If get_reg_multistr("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "PasswordBinaryAttributes", regMultiStrings) Then
            G_PasswordBinaryAttributes = CType(regMultiStrings.Clone, String())
        Else
            G_PasswordBinaryAttributes = C_PasswordBinaryAttributes
        End If
        For i As Integer = 0 To UBound(G_PasswordBinaryAttributes)
            If G_PasswordBinaryAttributes(i).Trim.Length > 0 Then G_PasswordBinaryAttributesList.Add(LCase(G_PasswordBinaryAttributes(i)), 0)
        Next

        ' Autologon
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "AutoLogonLast", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            ' No Else here or in the other auto-logon, timeout and hash reads: a missing or
            ' out-of-range value leaves the global at its current value instead of resetting it.
            G_autoLogonLast = (localRegValue = 1)
        End If

        If get_reg_str("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "AutoLogonProfile", regValue) Then
            ' Profile and object are written by save_settings from the window's current profile
            ' and selection. Any stored text, even an empty one, replaces the current value.
            G_autoLogonProfile = regValue
        End If
        If get_reg_str("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "AutoLogonObj", regValue) Then
            G_autoLogonObj = regValue
        End If

        ' Connection timeout
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "ConnectTimeout", localRegValue) Then
            G_connectTimeout = localRegValue
        End If

        ' Convert to local time
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "ConvertToLocalTime", localRegValue) Then
            ' Any non-zero integer enables the conversion, unlike the flags above that accept only
            ' 0 or 1. A value of 5, for example, reads as True and is saved back as 1.
            G_convertToLocalTime = (localRegValue <> 0)
        End If

        ' Schema: Crypto
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "CryptoHashUpperCase", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            G_hashUppercase = (localRegValue = 1)
        End If
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "CryptoHashSaltLength", localRegValue) Then
            ' The salt length is taken as stored. No range is enforced here.
            G_hashSaltLength = localRegValue
        End If

        ' Factory filter
        If get_reg_str("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "FactoryFilter", regValue) Then
            G_ldapFactoryFilter = regValue
        Else
            ' With no stored filter, the default matches every entry that has an objectClass.
            G_ldapFactoryFilter = "(objectClass=*)"
        End If

        If get_reg_str("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "FactoryFilterRelative", regValue) Then
            G_ldapFactoryFilterRelative = regValue
        Else
            ' With no stored relative filter, it starts out equal to the base filter, and the
            ' check below then leaves it alone.
            G_ldapFactoryFilterRelative = G_ldapFactoryFilter
        End If

        ' A relative filter that differs from the base one is kept only if it contains at least
        ' one of the time placeholders listed below. Otherwise it is reset to the base filter. The
        ' outer test ignores case, but String.Contains is case-sensitive, so a placeholder written
        ' in other letter case does not count. Example: base (objectClass=*) with relative (cn=a*)
        ' resets to (objectClass=*), while relative (modifyTimestamp>=%OneDayBeforeGT%) is kept.
        If G_ldapFactoryFilter.ToLower <> G_ldapFactoryFilterRelative.ToLower Then
            If Not G_ldapFactoryFilterRelative.Contains("%NowGT%") _
            AndAlso Not G_ldapFactoryFilterRelative.Contains("%YesterdayMidnightGT%") _
            AndAlso Not G_ldapFactoryFilterRelative.Contains("%TodayMidnightGT%") _
            AndAlso Not G_ldapFactoryFilterRelative.Contains("%OneHourBeforeGT%") _
            AndAlso Not G_ldapFactoryFilterRelative.Contains("%OneDayBeforeGT%") _
            AndAlso Not G_ldapFactoryFilterRelative.Contains("%OneWeekBeforeGT%") _
            AndAlso Not G_ldapFactoryFilterRelative.Contains("%OneMonthBeforeGT%") _
            AndAlso Not G_ldapFactoryFilterRelative.Contains("%ThreeMonthBeforeGT%") _
            AndAlso Not G_ldapFactoryFilterRelative.Contains("%SixMonthBeforeGT%") _
            AndAlso Not G_ldapFactoryFilterRelative.Contains("%OneYearBeforeGT%") _
            AndAlso Not G_ldapFactoryFilterRelative.Contains("%OneHourAheadGT%") _
            AndAlso Not G_ldapFactoryFilterRelative.Contains("%OneDayAheadGT%") _
            AndAlso Not G_ldapFactoryFilterRelative.Contains("%OneWeekAheadGT%") _
            AndAlso Not G_ldapFactoryFilterRelative.Contains("%OneMonthAheadGT%") _
            AndAlso Not G_ldapFactoryFilterRelative.Contains("%ThreeMonthAheadGT%") _
            AndAlso Not G_ldapFactoryFilterRelative.Contains("%SixMonthAheadGT%") _
            AndAlso Not G_ldapFactoryFilterRelative.Contains("%OneYearAheadGT%") _
            AndAlso Not G_ldapFactoryFilterRelative.Contains("%NowMS%") _
            AndAlso Not G_ldapFactoryFilterRelative.Contains("%YesterdayMidnightMS%") _
            AndAlso Not G_ldapFactoryFilterRelative.Contains("%TodayMidnightMS%") _
            AndAlso Not G_ldapFactoryFilterRelative.Contains("%OneHourBeforeMS%") _
            AndAlso Not G_ldapFactoryFilterRelative.Contains("%OneDayBeforeMS%") _
            AndAlso Not G_ldapFactoryFilterRelative.Contains("%OneWeekBeforeMS%") _
            AndAlso Not G_ldapFactoryFilterRelative.Contains("%OneMonthBeforeMS%") _
            AndAlso Not G_ldapFactoryFilterRelative.Contains("%ThreeMonthBeforeMS%") _
            AndAlso Not G_ldapFactoryFilterRelative.Contains("%SixMonthBeforeMS%") _
            AndAlso Not G_ldapFactoryFilterRelative.Contains("%OneYearBeforeMS%") _
            AndAlso Not G_ldapFactoryFilterRelative.Contains("%OneHourAheadMS%") _
            AndAlso Not G_ldapFactoryFilterRelative.Contains("%OneDayAheadMS%") _
            AndAlso Not G_ldapFactoryFilterRelative.Contains("%OneWeekAheadMS%") _
            AndAlso Not G_ldapFactoryFilterRelative.Contains("%OneMonthAheadMS%") _
            AndAlso Not G_ldapFactoryFilterRelative.Contains("%ThreeMonthAheadMS%") _
            AndAlso Not G_ldapFactoryFilterRelative.Contains("%SixMonthAheadMS%") _
            AndAlso Not G_ldapFactoryFilterRelative.Contains("%OneYearAheadMS%") Then
                G_ldapFactoryFilterRelative = G_ldapFactoryFilter
            End If
        End If

        '###
        '### Export
        '###

        ' Type
        If get_reg_str("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Export\", "Type", regValue) Then
            ' Export strings are taken as stored. An empty separator or extension counts as found,
            ' because get_reg_str returns True for any text other than its sentinel.
            G_export_type = regValue
        Else
            G_export_type = C_export_type
        End If

        ' Separator
        If get_reg_str("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Export\", "Separator", regValue) Then
            G_export_separator = regValue
        Else
            G_export_separator = C_export_separator
        End If

        ' Header / Append
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Export\", "Header", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            G_export_header = (localRegValue = 1)
        Else
            G_export_header = C_export_header
        End If

        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Export\", "Append", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            G_export_append = (localRegValue = 1)
        Else
            G_export_append = C_export_append
        End If

        ' Hex
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Export\", "Hex", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            G_export_hex = (localRegValue = 1)
        Else
            G_export_hex = C_export_hex
        End If

        ' Ldapadd
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Export\", "LDAPadd", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            G_export_ldapadd = (localRegValue = 1)
        Else
            G_export_ldapadd = C_export_ldapadd
        End If

        ' Multiple Objects
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Export\", "Multi", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            G_export_multi = (localRegValue = 1)
        Else
            G_export_multi = C_export_multi
        End If

        ' MultiLine
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Export\", "MultiLine", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            G_export_multiline = (localRegValue = 1)
        Else
            G_export_multiline = C_export_multiline
        End If

        ' Line separator
        If get_reg_str("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Export\", "LineSeparator", regValue) Then
            G_export_lineseparator = regValue
        Else
            G_export_lineseparator = C_export_lineseparator
        End If

        ' File Link Attributes
        If get_reg_multistr("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Export\", "FileLink", regMultiStrings) Then
            ' FileLink is a multi-string list handled like the LDAP attribute lists, but no
            ' lowercase lookup is built from it.
            G_export_filelink = CType(regMultiStrings.Clone, String())
        Else
            G_export_filelink = C_export_filelink
        End If

        ' Shortname
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Export\", "ShortName", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            G_export_shortname = (localRegValue = 1)
        Else
            G_export_shortname = C_export_shortname
        End If


        ' AOT
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Export\", "AOT", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            G_export_aot = (localRegValue = 1)
        Else
            G_export_aot = C_export_aot
        End If

        ' Array Separator
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Export\", "ArraySeparator", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            G_export_arraysep = (localRegValue = 1)
        Else
            G_export_arraysep = C_export_arraysep
        End If

        ' Extract DNs
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Export\", "ExtractDNs", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            G_export_extractDNs = (localRegValue = 1)
        Else
            G_export_extractDNs = C_export_extractnovdns
        End If

        ' Relative paths
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Export\", "RelativePaths", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            G_export_relativepaths = (localRegValue = 1)
        Else
            G_export_relativepaths = C_export_relativepaths
        End If

        ' File Extension
        If get_reg_str("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Export\", "Extension", regValue) Then
            G_export_extension = regValue
        Else
            G_export_extension = C_export_extension
        End If

        '###
        '### Window Main
        '###

        ' Window Width & Height
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "WindowWidth", localRegValue) And get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "WindowHeight", secondRegValue) Then
            ' Both reads run because of And. The size is applied only when width and height are
            ' both stored, otherwise the window opens at 800 by 600. No minimum or maximum size is
            ' enforced.
            parentLex.Width = localRegValue
            parentLex.Height = secondRegValue
        Else
            ' nothing in registry
            parentLex.Width = 800
            parentLex.Height = 600
        End If

        '    Position
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "WindowX", localRegValue) And get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "WindowY", secondRegValue) Then
            ' A position is applied only when both coordinates are zero or more. A stored -1, or a
            ' window saved left of or above the primary screen's origin, leaves the form's default
            ' start position. StartPosition must be Manual, or WinForms ignores DesktopLocation
            ' when the form is first shown.
            If localRegValue >= 0 AndAlso secondRegValue >= 0 Then
                parentLex.StartPosition = FormStartPosition.Manual
                parentLex.DesktopLocation = New Point(localRegValue, secondRegValue)
            End If
        End If

        ' Window State (max/standard)
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "WindowMax", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            ' Only 0 or 1 changes the window state. Any other value, or none at all, leaves the
            ' state the form was designed with.
            If localRegValue = 1 Then
                parentLex.WindowState = FormWindowState.Maximized
            Else
                parentLex.WindowState = FormWindowState.Normal
            End If
        End If

        ' Splitter
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "WindowSplitterLeft", localRegValue) Then
            ' Splitter positions accept any integer. The defaults are C_defaultSplitterLeft for
            ' the left splitter and the literals 240 and 200 for the others.
            parentLex.mySplitterLeft = localRegValue
        Else
            parentLex.mySplitterLeft = C_defaultSplitterLeft
        End If

        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "WindowSplitterRight", localRegValue) Then
            parentLex.mySplitterRight = localRegValue
        Else
            parentLex.mySplitterRight = 240
        End If

        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "WindowSplitterDown", localRegValue) Then
            parentLex.mySplitterDown = localRegValue
        Else
            parentLex.mySplitterDown = 200
        End If


        '###
        '### Window Columns
        '###

        ' SUBWindows object list columns full view
        If get_reg_str("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "WindowColumnsLstFull", regValue) Then
            ' Stored as comma-separated widths such as 20,5,80. Each entry goes through CInt and
            ' is raised to at least 25 for the first column and 10 for the others, so 20,5,80
            ' gives 25,10,80. ReDim sizes the array to the stored count, so that count wins over
            ' the default's. An entry that is not a number throws out of load_settings.
            regMultiStrings = Split(regValue, ",", , CompareMethod.Text)
            ReDim parentLex.myColumnsLstFull(UBound(regMultiStrings))
            For i As Integer = 0 To UBound(regMultiStrings)
                Dim w As Integer = CInt(regMultiStrings(i))
                Dim minW As Integer = If(i = 0, 25, 10)
                If w < minW Then w = minW
                parentLex.myColumnsLstFull(i) = w
            Next

        Else
            ' nothing in registry settings
            parentLex.myColumnsLstFull = CType(C_defaultColumnsLstFull.Clone, Integer())
        End If

        ' SUBWindows object list columns half view
        If get_reg_str("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "WindowColumnsLstHalf", regValue) Then
            ' The half-view list uses the same parsing and the same minimum widths, 25 for the
            ' first column and 10 for the rest.
            regMultiStrings = Split(regValue, ",", , CompareMethod.Text)
            ReDim parentLex.myColumnsLstHalf(UBound(regMultiStrings))

            For i As Integer = 0 To UBound(regMultiStrings)
                Dim w As Integer = CInt(regMultiStrings(i))
                Dim minW As Integer = If(i = 0, 25, 10)
                If w < minW Then w = minW
                parentLex.myColumnsLstHalf(i) = w

            Next

        Else
            ' nothing in registry settings
            parentLex.myColumnsLstHalf = CType(C_defaultColumnsLstHalf.Clone, Integer())
        End If

        ' SUBWindows attributes columns full view
        If get_reg_str("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "WindowColumnsAttFull", regValue) Then
            ' Attribute-view widths use the same parsing and minimums. save_settings and
            ' inherit_settings later overwrite these arrays by index from the live attribute
            ' columns, so each array needs at least as many entries as that view has columns.
            regMultiStrings = Split(regValue, ",", , CompareMethod.Text)
            ReDim parentLex.myColumnsAttFull(UBound(regMultiStrings))
            For i As Integer = 0 To UBound(regMultiStrings)
                Dim w As Integer = CInt(regMultiStrings(i))
                Dim minW As Integer = If(i = 0, 25, 10)
                If w < minW Then w = minW
                parentLex.myColumnsAttFull(i) = w
            Next
        Else
            ' nothing in registry settings
            parentLex.myColumnsAttFull = C_defaultColumnsAttFull
        End If

        ' SUBWindows attributes columns half view
        If get_reg_str("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "WindowColumnsAttHalf", regValue) Then
            regMultiStrings = Split(regValue, ",", , CompareMethod.Text)
            ReDim parentLex.myColumnsAttHalf(UBound(regMultiStrings))
            For i As Integer = 0 To UBound(regMultiStrings)
                Dim w As Integer = CInt(regMultiStrings(i))
                Dim minW As Integer = If(i = 0, 25, 10)
                If w < minW Then w = minW
                parentLex.myColumnsAttHalf(i) = w
            Next
        Else
            ' nothing in registry settings
            parentLex.myColumnsAttHalf = C_defaultColumnsAttHalf
        End If

        ' Column names come back in the order save_settings wrote them from
        ' get_sorted_columnheader_strings.
        If get_reg_multistr("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "LstAttributes", regMultiStrings) Then
            parentLex.lstAttrColumnsStr = regMultiStrings
        Else
            ' nothing in registry settings
            parentLex.lstAttrColumnsStr = C_lstAttribs
        End If


        '###
        '### Window View Settings
        '###
        ' Tree Object
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "TrvExploded", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            ' Each view flag accepts only 0 or 1 and otherwise takes the literal in its Else
            ' branch, so a corrupt value returns that one flag to its default.
            parentLex.trv_exploded = (localRegValue = 1)
        Else
            parentLex.trv_exploded = True
        End If

        ' SUBWindow attribute explode
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "AttExploded", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            ' att_exploded and att_bottom together decide which attribute width array, full or
            ' half, save_settings and inherit_settings refresh from the live columns.
            parentLex.att_exploded = (localRegValue = 1)
        Else
            parentLex.att_exploded = True
        End If
        ' SUBWindow attrubte explode bottom
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "AttBottom", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            parentLex.att_bottom = (localRegValue = 1)
        Else
            parentLex.att_bottom = False
        End If

        ' Object list: display different attributes
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "LstFriendlyNames", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            parentLex.outFriendlyNames = (localRegValue = 1)
        Else
            parentLex.outFriendlyNames = True
        End If

        ' Object list: deep tree display
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "LstDeepTree", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            parentLex.outDeepTree = (localRegValue = 1)
        Else
            parentLex.outDeepTree = False
        End If

        ' Object list: resolve DNs
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "LstAttNovDNs", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            parentLex.outNovDNs = (localRegValue = 1)
        Else
            parentLex.outNovDNs = False
        End If

        ' Object attributes hex view default
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "AttHexOut", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            parentLex.outHex = (localRegValue = 1)
        Else
            parentLex.outHex = False
        End If

        ' Object attributes multi view default
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "AttMultiOut", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            parentLex.outMulti = (localRegValue = 1)
        Else
            parentLex.outMulti = False
        End If

        ' Object attributes text view default
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "AttTextOut", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            parentLex.outText = (localRegValue = 1)
        Else
            parentLex.outText = False
        End If

        ' Object attributes binary chars in a line
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "AttWidthOut", localRegValue) Then
            ' Any stored integer is taken as the bytes per line. The default is 16.
            parentLex.widthOut = localRegValue
        Else
            parentLex.widthOut = 16
        End If

        ' Object, show empty attributes (not thread safe)
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "AttFilledOut", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            ' outFilled and outFriendlyNames default to True, while the hex, multi, text and
            ' values-only outputs default to False.
            parentLex.outFilled = (localRegValue = 1)
        Else
            parentLex.outFilled = True
        End If

        ' Object, show only attribute values
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "AttOnlyValuesOut", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            parentLex.outOnlyValues = (localRegValue = 1)
        Else
            parentLex.outOnlyValues = False
        End If

        ' Object, Focus on attribute
        If get_reg_str("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "AttFocus", regValue) Then
            ' An empty stored name counts as found and gives the same empty focus as the default.
            parentLex.focusAtt = regValue
        Else
            parentLex.focusAtt = ""
        End If

        ' Statusbar Window
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "ShowAdressBar", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            ' All three bars are shown when nothing, or something other than 0 or 1, is stored.
            parentLex.adressBar = (localRegValue = 1)
        Else
            parentLex.adressBar = True
        End If
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "ShowStatusBar", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            parentLex.statusBar = (localRegValue = 1)
        Else
            parentLex.statusBar = True
        End If

        ' Toolbar Window
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "ShowToolBar", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            parentLex.toolBar = (localRegValue = 1)
        Else
            parentLex.toolBar = True
        End If

        ' Search Window position
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "SearchWindowX", localRegValue) And get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "SearchWindowY", secondRegValue) Then
            ' Position and size of the search window are each applied only as a pair. Missing
            ' values leave the globals as they were. Unlike the main window, negative coordinates
            ' are not filtered out.
            G_searchX = localRegValue
            G_searchY = secondRegValue
        End If
        ' Search Window size
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "SearchWindowWidth", localRegValue) And get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "SearchWindowHeight", secondRegValue) Then
            G_searchWidth = localRegValue
            G_searchHeight = secondRegValue
        End If
        ' Search Window state
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "SearchWindowMax", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            ' G_searchMax changes only on a stored 0 or 1 and otherwise keeps its value, unlike
            ' the edit and compare windows, whose Else branches reset to not maximized.
            If localRegValue = 1 Then
                G_searchMax = True
            Else
                G_searchMax = False
            End If
        End If

        ' No Else: the simple-search choice keeps its current value when nothing valid is stored.
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "SearchSimple", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            G_searchSimple = (localRegValue = 1)
        End If

        ' SUBWindows edit attributes size
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "EditWindowWidth", localRegValue) And get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "EditWindowHeight", secondRegValue) Then
            ' The edit window falls back to 590 by 240 when either dimension is missing.
            G_editWidth = localRegValue
            G_editHeight = secondRegValue
        Else
            G_editWidth = 590
            G_editHeight = 240
        End If

        ' SUBWindows edit attributes state
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "EditWindowMax", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            If localRegValue = 1 Then
                G_editMax = True
            Else
                G_editMax = False
            End If
        Else
            G_editMax = False
        End If

        ' Attribute config: Hex edit field width
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "EditHexWidth", localRegValue) Then
            G_editHexWidth = localRegValue
        Else
            ' 0 is used when no hex edit width is stored.
            G_editHexWidth = 0
        End If

        ' Attribute config: Security descriptor size (acl column)
        ' the value is the NONSELECTED size of the column
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "EditSDClmName", localRegValue) Then
            ' The name, scope and property widths fall back to their own C_default constants
            ' independently, so one missing value does not reset the other two.
            G_editSDClmName = localRegValue
        Else
            G_editSDClmName = C_defaultEditSDClmName
        End If
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "EditSDClmScope", localRegValue) Then
            G_editSDClmScope = localRegValue
        Else
            G_editSDClmScope = C_defaultEditSDClmScope
        End If
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "EditSDClmProp", localRegValue) Then
            G_editSDClmProp = localRegValue
        Else
            G_editSDClmProp = C_defaultEditSDClmProp
        End If

        ' Attribute well known window size
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "AttWindowWidth", localRegValue) And get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "AttWindowHeight", secondRegValue) Then
            ' No Else: when either dimension is missing, the attribute window keeps its current
            ' size.
            G_attWindowWidth = localRegValue
            G_attWindowHeight = secondRegValue
        End If
        ' Attribute config: window state
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "AttWindowMax", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            ' Like the search window, this state changes only on a stored 0 or 1 and is otherwise
            ' left as it was.
            If localRegValue = 1 Then
                G_attWindowMax = True
            Else
                G_attWindowMax = False
            End If
        End If
        ' Attribute config: columns
        If get_reg_str("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "AttWindowColumnsSchema", regValue) Then
            ' Parsed like the main window widths but with no minimum width. CInt throws on an
            ' entry that is not a number.
            regMultiStrings = Split(regValue, ",", , CompareMethod.Text)
            ReDim G_attWindowColumnsSchema(UBound(regMultiStrings))
            For i As Integer = 0 To UBound(regMultiStrings)
                G_attWindowColumnsSchema(i) = CInt(regMultiStrings(i))
            Next
        Else
            G_attWindowColumnsSchema = C_attWindowColumnsSchemaDefault
        End If
        If get_reg_str("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "AttWindowColumnsPure", regValue) Then
            regMultiStrings = Split(regValue, ",", , CompareMethod.Text)
            ReDim G_attWindowColumnsPure(UBound(regMultiStrings))
            For i As Integer = 0 To UBound(regMultiStrings)
                G_attWindowColumnsPure(i) = CInt(regMultiStrings(i))
            Next
        Else
            G_attWindowColumnsPure = C_attWindowColumnsPureDefault
        End If

        ' Attribute config: short dns
        If get_reg_multistr("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "AttShortDNs", regMultiStrings) Then
            ' With no stored list this is an empty array, so the loop below adds nothing.
            G_AttShortDNs = CType(regMultiStrings.Clone, String())
        Else
            G_AttShortDNs = New String() {}
        End If
        ' Unlike the attribute lists above, blank entries are not skipped here. Each name is added
        ' in lower case.
        For i As Integer = 0 To UBound(G_AttShortDNs)
            G_AttShortDNsList.Add(LCase(G_AttShortDNs(i)), 0)
        Next

        ' Attribute config: not sorting
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "AttDontSort", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            G_attDontSort = (localRegValue = 1)
        End If

        ' Attribute edit: display friendly names
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "AttFriendyNames", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            G_editFriendlyNames = (localRegValue = 1)
        End If

        ' Attribute edit: resolve dns
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "AttResolveDNs", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            G_editResolveDNs = (localRegValue = 1)
        End If

        ' Object attributes show schema
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "AttUseSchema", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            ' The stored choice becomes both the wanted and the active schema setting at load.
            ' save_settings writes back the active one, attUseSchema, which other code may have
            ' changed since then.
            parentLex.wantUseSchema = (localRegValue = 1)
        Else
            parentLex.wantUseSchema = True
        End If
        parentLex.attUseSchema = parentLex.wantUseSchema

        ' Compare Window size
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "CmpWindowWidth", localRegValue) And get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "CmpWindowHeight", secondRegValue) Then
            ' With nothing stored, the compare window opens at 620 by 420 and its splitter at 290.
            G_cmpWindowWidth = localRegValue
            G_cmpWindowHeight = secondRegValue
        Else
            G_cmpWindowWidth = 620
            G_cmpWindowHeight = 420
        End If

        ' Compare Window splitter
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "CmpWindowSplitter", localRegValue) Then
            G_cmpWindowSplitter = localRegValue
        Else
            G_cmpWindowSplitter = 290
        End If

        ' Compare Window state
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "CmpWindowMax", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            If localRegValue = 1 Then
                G_cmpWindowMax = True
            Else
                G_cmpWindowMax = False
            End If
        Else
            G_cmpWindowMax = False
        End If

        ' Compare Window columns
        If get_reg_str("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "CmpWindowColumnsLeft", regValue) Then
            ' Left and right compare column widths are parsed like the attribute window columns,
            ' with no minimum width.
            regMultiStrings = Split(regValue, ",", , CompareMethod.Text)
            ReDim G_cmpWindowColumnsLeft(UBound(regMultiStrings))
            For i As Integer = 0 To UBound(regMultiStrings)
                G_cmpWindowColumnsLeft(i) = CInt(regMultiStrings(i))
            Next
        Else
            G_cmpWindowColumnsLeft = C_cmpWindowColumnsLeftDefault
        End If
        If get_reg_str("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "CmpWindowColumnsRight", regValue) Then
            regMultiStrings = Split(regValue, ",", , CompareMethod.Text)
            ReDim G_cmpWindowColumnsRight(UBound(regMultiStrings))
            For i As Integer = 0 To UBound(regMultiStrings)
                G_cmpWindowColumnsRight(i) = CInt(regMultiStrings(i))
            Next
        Else
            G_cmpWindowColumnsRight = C_cmpWindowColumnsRightDefault
        End If

        '###
        '### Dialogs, Colors
        '###

        ' Warning Object Delete
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Dialogs\", "WarnObjDelete", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            ' Each dialog warning below accepts only 0 or 1 and defaults to True, so a warning
            ' stays on until a 0 is stored for it.
            G_objDeleteWarn = (localRegValue = 1)
        Else
            G_objDeleteWarn = True
        End If
        ' Warning Object Subtree Delete
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Dialogs\", "WarnObjSubtreeDelete", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            G_objDeleteSubtreeWarn = (localRegValue = 1)
        Else
            G_objDeleteSubtreeWarn = True
        End If
        ' Warning Attribute Delete
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Dialogs\", "WarnAttrRemove", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            G_attrRemoveWarn = (localRegValue = 1)
        Else
            G_attrRemoveWarn = True
        End If
        ' Warning Password Cleartext
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Dialogs\", "WarnPasswordCleartext", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            G_passCleartextWarn = (localRegValue = 1)
        Else
            G_passCleartextWarn = True
        End If
        ' Warning Attribute Set Empty
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Dialogs\", "WarnAttrSetEmpty", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            G_attrSetEmptyWarn = (localRegValue = 1)
        Else
            G_attrSetEmptyWarn = True
        End If

        ' Warning ACSII view
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Dialogs\", "WarnEditHexASCII", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            G_asciiWarn = (localRegValue = 1)
        Else
            G_asciiWarn = True
        End If

        ' Inform Readonly Mode
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Dialogs\", "InformReadOnlyMode", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            G_readOnlyInform = (localRegValue = 1)
        Else
            G_readOnlyInform = True
        End If

        ' Indicate Readonly Mode
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Dialogs\", "IndicateReadOnlyMode", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            G_readOnlyIndicate = (localRegValue = 1)
        Else
            G_readOnlyIndicate = True
        End If

        ' Inform if Filters are active / blink
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Dialogs\", "InformFiltersActive", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            G_filterBlink = (localRegValue = 1)
        Else
            G_filterBlink = True
        End If

        ' Warning if Subtree cloning is used
        If get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Dialogs\", "AskForSubtreeCloning", localRegValue) And (localRegValue = 1 Or localRegValue = 0) Then
            G_subtreeCloneAsk = (localRegValue = 1)
        Else
            G_subtreeCloneAsk = True
        End If

        ' Color selection: AttText
        If get_reg_color("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Colors\", "AttText", regValueColor) Then
            ' value found in registry
            G_attTextColor = regValueColor
        Else
            ' nothing in registry settings
            G_attTextColor = C_defaultAttTextColor
        End If

        ' Color selection: NoFilled attributes
        If get_reg_color("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Colors\", "AttNoFilled", regValueColor) Then
            ' Like AttText above, each color goes through get_reg_color, which tries
            ' ColorConverter first and then a hex parse. A value neither can read gives the
            ' C_default color.
            G_noFilledColor = regValueColor
        Else
            G_noFilledColor = C_defaultNoFilledColor
        End If

        ' Color selection: Locally changed
        If get_reg_color("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Colors\", "AttChanged", regValueColor) Then
            G_changedColor = regValueColor
        Else
            G_changedColor = C_defaultChangedColor
        End If

        ' Color selection: CmpDiff
        If get_reg_color("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Colors\", "CmpDiff", regValueColor) Then
            G_CmpColorDiff = regValueColor
        Else
            G_CmpColorDiff = C_defaultCmpColorDiff
        End If

        ' Color selection: CmpSame
        If get_reg_color("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Colors\", "CmpSame", regValueColor) Then
            G_CmpColorSame = regValueColor
        Else
            G_CmpColorSame = C_defaultCmpColorSame
        End If

        ' Color selection: New obj in Cloni Create
        If get_reg_color("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Colors\", "NewObj", regValueColor) Then
            G_ColorNewObj = regValueColor
        Else
            G_ColorNewObj = C_defaultColorNewObj
        End If

        ' Menus are built in two passes: the first without icons, then load_pipe_icons runs, then
        ' the second pass receives G_pipeIcons. inherit_settings repeats both passes without
        ' reloading the icons.
        load_all_mnus(parentLex, 1, Nothing)
        load_pipe_icons(parentLex)
        load_all_mnus(parentLex, 2, G_pipeIcons)

        If get_reg_str("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\", "License", regValue) Then

            If C_trial Then
                Try
                    Dim lictxt As String
                    Dim licPipe As String = regValue
                    lictxt = lread(licPipe)
                    regMultiStrings = Split(lictxt, vbCrLf)
                    If regMultiStrings(1) = "LEX - The LDAP Explorer" Then
                        If regMultiStrings(5) = "1" Then
                            G_licuser = regMultiStrings(2)
                            G_licmail = regMultiStrings(4)
                            G_licnum = regMultiStrings(0)
                            C_trial = False
                        End If
                    End If
                Catch ex As Exception

                End Try
            End If

        End If

    End Sub

    ''' <summary>
    ''' Copies settings from grandLex, an existing window, to parentLex, a new one, without reading
    ''' the registry. Profile, syntax translation, time syntax and cliForce are always copied.
    ''' Geometry, splitters and pane layout depend on the window's mode, column layouts are copied
    ''' except in select mode, and view options are copied in every mode. The menus are rebuilt at
    ''' the end with the current G_pipeIcons.
    ''' </summary>
    Public Sub inherit_settings(ByVal parentLex As lex, ByVal grandLex As lex)
        '' inherit all settings from the parent from which the outward lex was called

        parentLex.currentProf = grandLex.currentProf
        parentLex.translateLDAPSyntaxes = grandLex.translateLDAPSyntaxes
        parentLex.timeStringSyntax = grandLex.timeStringSyntax
        parentLex.cliForce = grandLex.cliForce

        Dim x As Integer
        Dim y As Integer

        ' Select-mode and search-result windows keep their own size, position, splitters, pane
        ' layout and focus attribute. Only other windows take these from grandLex.
        If Not parentLex.selectMode AndAlso Not parentLex.searchResultMode Then
            ' The new window's size comes from grandLex.normalWidth and normalHeight, not from
            ' grandLex.Width and Height. Its normal* fields are set as well, so a later
            ' save_settings on the new window writes the same bounds.
            parentLex.normalX = grandLex.normalX
            parentLex.normalY = grandLex.normalY
            parentLex.normalWidth = grandLex.normalWidth
            parentLex.normalHeight = grandLex.normalHeight

            ' LEX Window: size
            parentLex.Width = grandLex.normalWidth
            parentLex.Height = grandLex.normalHeight

            ' LEX Window: position
            x = grandLex.normalX
            y = grandLex.normalY
            ' -1 in either coordinate means no position, and the form's own start location is then
            ' kept.
            If x <> -1 And y <> -1 Then parentLex.Location = New Point(x, y)

            ' LEX Window: state
            If grandLex.WindowState = System.Windows.Forms.FormWindowState.Maximized Then
                ' Only a maximized state is copied. A normal or minimized grandLex leaves
                ' parentLex's state unchanged.
                parentLex.WindowState = FormWindowState.Maximized
            End If

            ' LEX Window: splitter
            parentLex.mySplitterLeft = grandLex.mySplitterLeft
            parentLex.mySplitterRight = grandLex.mySplitterRight
            parentLex.mySplitterDown = grandLex.mySplitterDown

            ' Window Object
            parentLex.trv_exploded = grandLex.trv_exploded
            parentLex.att_exploded = grandLex.att_exploded
            parentLex.att_bottom = grandLex.att_bottom

            parentLex.focusAtt = grandLex.focusAtt

        End If

        ' Column layouts are copied for every window except select mode, so search-result windows
        ' take them as well.
        If Not parentLex.selectMode Then

            ' The column names come from grandLex's current headers through
            ' get_sorted_columnheader_strings, not from the stored setting, so the new window
            ' shows grandLex's present column order.
            parentLex.lstAttrColumnsStr = get_sorted_columnheader_strings(grandLex)

            ' the sub list
            parentLex.myColumnsLstFull = CType(grandLex.myColumnsLstFull.Clone, Integer())
            parentLex.myColumnsLstHalf = CType(grandLex.myColumnsLstHalf.Clone, Integer())
            ' The live attribute column widths go into the array for grandLex's current layout:
            ' Full when the attribute pane is not exploded or sits at the bottom, Half otherwise.
            ' The other array is copied as stored. The loop indexes by grandLex.att.Columns.Count,
            ' so the cloned array must have at least that many entries.
            If Not grandLex.att_exploded Or grandLex.att_bottom Then
                parentLex.myColumnsAttFull = CType(grandLex.myColumnsAttFull.Clone, Integer())
                For i As Integer = 0 To grandLex.att.Columns.Count - 1
                    parentLex.myColumnsAttFull(i) = grandLex.att.Columns(i).Width
                Next
                parentLex.myColumnsAttHalf = CType(grandLex.myColumnsAttHalf.Clone, Integer())
            Else
                parentLex.myColumnsAttHalf = CType(grandLex.myColumnsAttHalf.Clone, Integer())
                For i As Integer = 0 To grandLex.att.Columns.Count - 1
                    parentLex.myColumnsAttHalf(i) = grandLex.att.Columns(i).Width
                Next
                parentLex.myColumnsAttFull = CType(grandLex.myColumnsAttFull.Clone, Integer())
            End If

        End If

        ' Object list: display different attributes
        parentLex.outFriendlyNames = grandLex.outFriendlyNames

        ' Object list: deep tree display
        parentLex.outDeepTree = grandLex.outDeepTree

        ' Object list: resolve DNs
        parentLex.outNovDNs = grandLex.outNovDNs

        ' Object attribute parameter auf MULTI, HEX, TEXT
        parentLex.outHex = grandLex.outHex
        ' Output options are copied in every mode, so even a select-mode window shows attributes
        ' the way grandLex does.
        parentLex.outMulti = grandLex.outMulti
        parentLex.outText = grandLex.outText
        parentLex.widthOut = grandLex.widthOut
        parentLex.outFilled = grandLex.outFilled
        parentLex.outOnlyValues = grandLex.outOnlyValues

        ' Both schema flags are copied, so the new window keeps grandLex's active choice even
        ' where it differs from the wanted one.
        parentLex.attUseSchema = grandLex.attUseSchema
        parentLex.wantUseSchema = grandLex.wantUseSchema

        parentLex.adressBar = grandLex.adressBar
        parentLex.toolBar = grandLex.toolBar
        parentLex.statusBar = grandLex.statusBar

        ' The menu passes run again for the new window and reuse the current G_pipeIcons without
        ' calling load_pipe_icons.
        load_all_mnus(parentLex, 1, Nothing)
        load_all_mnus(parentLex, 2, G_pipeIcons)

    End Sub

    ''' <summary>
    ''' Writes back what load_settings reads, under the same value names. Registry.SetValue creates
    ''' a missing subkey. Integers and IIf 1/0 results become DWORDs, strings REG_SZ and string
    ''' arrays REG_MULTI_SZ, while width arrays are joined with commas and colors are stored by
    ''' Name. Registry value names ignore case, so AttwindowHeight and BitmapAttributes reach the
    ''' values read as AttWindowHeight and BitMapAttributes. Only creating the root key is guarded;
    ''' a later SetValue failure propagates to the caller.
    ''' </summary>
    Public Sub save_settings(ByVal parentLex As lex)
        Dim regValue As String

        ' create subkeys if don't exists
        Try
            ' If the root key cannot be created, a dialog shows the exception message and
            ' Err.Number, and no setting is written.
            My.Computer.Registry.CurrentUser.CreateSubKey("SOFTWARE\CyviTor\LEX\").Close()
        Catch ex As Exception
            Dim dlgm As New dlg_msgbox("Save Settings Error", _
                "Could not create LEX subkey in registry.", _
                ex.Message + " (" + CStr(Err.Number) + ")", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, _
                False, True, parentLex, 325, 160, 45)
            dlgm.ShowDialog()
            Exit Sub
        End Try


        '###
        '### Application
        '###

        ' Pathes
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\", "StorePath", G_storePath)
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\", "CachePath", G_cachePath)

        ' Version
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\", "Version", "1.3.006")

        ' Read only LEX
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\", "ReadOnly", IIf(G_readonlyLEX, 1, 0))

        ' Check for updates
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\", "CheckUpdates", IIf(G_checkUpdates, 1, 0))

        ' Check for updates frequency
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\", "CheckUpdateFrequency", G_checkUpdateFrequency)

        ' Check for updates last
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\", "CheckUpdateLast", G_checkUpdateLast)

        ' LEX Counter
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\", "AppCounter", G_appCounter)


        '###
        '### LDAP
        '###

        ' Object active
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "AutoLogonLast", IIf(G_autoLogonLast, 1, 0))
        ' The profile comes from the window. The object depends on which pane holds the selection:
        ' the previous tree node's Tag when attShowTrvItem is set, otherwise lstOldDn. With no
        ' previous tree node, AutoLogonObj keeps its stored value.
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "AutoLogonProfile", parentLex.currentProf)
        If parentLex.attShowTrvItem Then
            If Not IsNothing(parentLex.oldNode) Then
                ' Tag is passed as an Object, and SetValue picks the registry value type from its
                ' runtime type.
                Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "AutoLogonObj", parentLex.oldNode.Tag)
            End If
        Else
            Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "AutoLogonObj", parentLex.lstOldDn)
        End If

        ' ldap translate ldap syntaxes
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "TranslateLDAPSyntaxes", IIf(parentLex.translateLDAPSyntaxes, 1, 0))

        ' Default containers and natamings (!!!do not rename, functions use these entrys)
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "ContainersOpenLDAP", G_containersOpenLDAP)
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "ContainersADS", G_containersADS)
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "ContainersEDir", G_containersEDir)
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "ContainersE55", G_containersE55)
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "ContainersDirX", G_containersDirX)
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "ContainersiPlanet", G_containersiPlanet)
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "ContainersGeneric", G_containersGeneric)

        ' Default pseudocontainers and natamings (!!!do not rename, functions use these entrys)
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "PseudoContainersOpenLDAP", G_pseudoContainersOpenLDAP)
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "PseudoContainersADS", G_pseudoContainersADS)
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "PseudoContainersEDir", G_pseudoContainersEDir)
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "PseudoContainersE55", G_pseudoContainersE55)
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "PseudoContainersDirX", G_pseudoContainersDirX)
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "PseudoContainersiPlanet", G_pseudoContainersiPlanet)
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "PseudoContainersGeneric", G_pseudoContainersGeneric)

        ' Default LinkedAttributes (!!!do not rename, functions use these entrys)
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "LinkedAttributesOpenLDAP", G_linkedAttribsOpenLDAP)
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "LinkedAttributesADS", G_linkedAttribsADS)
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "LinkedAttributesEDir", G_linkedAttribsEDir)
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "LinkedAttributesE55", G_linkedAttribsE55)
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "LinkedAttributesDirX", G_linkedAttribsDirX)
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "LinkedAttributesiPlanet", G_linkedAttribsiPlanet)
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "LinkedAttributesGeneric", G_linkedAttribsGeneric)

        ' MS DateTime
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "MSDateTimeAttributes", G_MSDateTimeAttributes)

        ' MS Interval
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "MSIntervalAttributes", G_MSIntervalAttributes)

        ' Binary Options (not changeable)
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "BinaryOptionAttributes", G_BinaryOptionAttributes)

        ' Bitmap
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "BitmapAttributes", G_BitmapAttributes)

        ' GUID
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "GUIDAttributes", G_GUIDAttributes)

        ' Password Hash Text
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "PasswordTextAttributes", G_PasswordTextAttributes)

        ' Password Binary
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "PasswordBinaryAttributes", G_PasswordBinaryAttributes)

        ' Factory filter
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "FactoryFilter", G_ldapFactoryFilter)

        ' Factory filter
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "FactoryFilterRelative", G_ldapFactoryFilterRelative)

        ' Connection timeout
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "ConnectTimeout", G_connectTimeout)

        ' Convert to local time
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "ConvertToLocalTime", IIf(G_convertToLocalTime, 1, 0))

        ' Schema: Crypto Options
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "CryptoHashUpperCase", IIf(G_hashUppercase, 1, 0))
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\LDAP\", "CryptoHashSaltLength", G_hashSaltLength)

        '###
        '### Export
        '###

        ' Type
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Export\", "Type", G_export_type)

        ' Separator
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Export\", "Separator", G_export_separator)

        ' Header
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Export\", "Header", IIf(G_export_header, 1, 0))

        ' Append
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Export\", "Append", IIf(G_export_append, 1, 0))

        ' Hex
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Export\", "Hex", IIf(G_export_hex, 1, 0))

        ' Ldapadd
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Export\", "LDAPadd", IIf(G_export_ldapadd, 1, 0))

        ' Multiple Objects
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Export\", "Multi", IIf(G_export_multi, 1, 0))

        ' Multiline
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Export\", "MultiLine", IIf(G_export_multiline, 1, 0))

        ' Line Separator
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Export\", "LineSeparator", G_export_lineseparator)

        ' File Link
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Export\", "FileLink", G_export_filelink)

        ' Shortname
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Export\", "ShortName", IIf(G_export_shortname, 1, 0))

        ' AOT
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Export\", "AOT", IIf(G_export_aot, 1, 0))

        ' ArraySeparator
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Export\", "ArraySeparator", IIf(G_export_arraysep, 1, 0))

        ' ExtractDNs
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Export\", "ExtractDNs", IIf(G_export_extractDNs, 1, 0))

        ' RelativePaths
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Export\", "RelativePaths", IIf(G_export_relativepaths, 1, 0))

        ' Extension
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Export\", "Extension", G_export_extension)

        '###
        '### Window
        '###

        ' Window Width & Height
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "WindowWidth", parentLex.normalWidth)
        ' The normal* fields are written rather than Width and Height. WindowMax records the state
        ' separately, so load_settings can restore size and state independently.
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "WindowHeight", parentLex.normalHeight)

        ' Window Position
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "WindowX", parentLex.normalX)
        ' load_settings ignores a pair with a negative coordinate, so a saved -1 leaves the next
        ' start at the form's default position.
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "WindowY", parentLex.normalY)

        ' Window State
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "WindowMax", IIf(parentLex.WindowState = System.Windows.Forms.FormWindowState.Maximized, 1, 0))
        ' Window Splitter
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "WindowSplitterLeft", parentLex.mySplitterLeft)
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "WindowSplitterRight", parentLex.mySplitterRight)
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "WindowSplitterDown", parentLex.mySplitterDown)

        '###
        '### Window Columns
        '###

        ' SUBWindows attribute columns
        If parentLex.att_exploded Then
            ' Before the widths are joined, the live attribute column widths are copied into the
            ' array for the current layout: Full when exploded at the bottom, Half when exploded
            ' beside. When the pane is not exploded, nothing is copied. The target array must have
            ' at least att.Columns.Count entries.
            If parentLex.att_bottom Then
                For i As Integer = 0 To parentLex.att.Columns.Count - 1
                    parentLex.myColumnsAttFull(i) = parentLex.att.Columns(i).Width

                Next
            Else
                For i As Integer = 0 To parentLex.att.Columns.Count - 1
                    parentLex.myColumnsAttHalf(i) = parentLex.att.Columns(i).Width
                Next
            End If
        End If

        ' SUBWindows object list columns
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "LstAttributes", get_sorted_columnheader_strings(parentLex))

        ' The most favorite one
        ' SUBWindows object list columns full view
        regValue = ""
        ' Widths are joined with commas and no trailing separator, so {25,120,80} gives 25,120,80,
        ' the form load_settings splits back with Split and CInt.
        For i As Integer = 0 To UBound(parentLex.myColumnsLstFull)
            regValue = regValue & CStr(parentLex.myColumnsLstFull(i)) & IIf(i <> UBound(parentLex.myColumnsLstFull), ",", "")
        Next
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "WindowColumnsLstFull", regValue)

        ' SUBWindows object list columns half view
        regValue = ""
        For i As Integer = 0 To UBound(parentLex.myColumnsLstHalf)
            regValue = regValue & CStr(parentLex.myColumnsLstHalf(i)) & IIf(i <> UBound(parentLex.myColumnsLstHalf), ",", "")
        Next
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "WindowColumnsLstHalf", regValue)

        ' SUBWindows attributes columns
        regValue = ""
        For i As Integer = 0 To UBound(parentLex.myColumnsAttFull)
            regValue = regValue & CStr(parentLex.myColumnsAttFull(i)) & IIf(i <> UBound(parentLex.myColumnsAttFull), ",", "")
        Next
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "WindowColumnsAttFull", regValue)

        ' SUBWindows attributes columns half
        regValue = ""
        For i As Integer = 0 To UBound(parentLex.myColumnsAttHalf)
            regValue = regValue & CStr(parentLex.myColumnsAttHalf(i)) & IIf(i <> UBound(parentLex.myColumnsAttHalf), ",", "")
        Next
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "WindowColumnsAttHalf", regValue)

        ' Tree Object explode
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "TrvExploded", IIf(parentLex.trv_exploded, 1, 0))
        ' SUBWindows attribut explode
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "AttExploded", IIf(parentLex.att_exploded, 1, 0))
        ' SUBWindow attribute explode bottom
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "AttBottom", IIf(parentLex.att_bottom, 1, 0))

        ' Adressbar
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "ShowAdressBar", IIf(parentLex.adressBar, 1, 0))
        ' Toolbar
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "ShowToolBar", IIf(parentLex.toolBar, 1, 0))
        ' Statusbar
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "ShowStatusBar", IIf(parentLex.statusBar, 1, 0))

        ' Obj List: display friendly names
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "LstFriendlyNames", IIf(parentLex.outFriendlyNames, 1, 0))
        ' Obj List: deep tree display
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "LstDeepTree", IIf(parentLex.outDeepTree, 1, 0))
        ' Obj List: resolve DNs
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "LstAttNovDNs", IIf(parentLex.outNovDNs, 1, 0))

        ' Attributes hexadecimal view default
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "AttHexOut", IIf(parentLex.outHex, 1, 0))
        ' Attributes default multiline view
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "AttMultiOut", IIf(parentLex.outMulti, 1, 0))
        ' Attributes default textview
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "AttTextOut", IIf(parentLex.outText, 1, 0))
        ' Attributes: Binary chars in a line
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "AttWidthOut", parentLex.widthOut)
        ' Attributes: Show empty attributes
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "AttFilledOut", IIf(parentLex.outFilled, 1, 0))
        ' Attributes: only values
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "AttOnlyValuesOut", IIf(parentLex.outOnlyValues, 1, 0))
        ' Attribute to focus on
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "AttFocus", parentLex.focusAtt)

        ' Search window size
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "SearchWindowMax", IIf(G_searchMax, 1, 0))
        ' Search window values are written every time, so the globals are stored even when
        ' load_settings found nothing and left them at their initial values.
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "SearchWindowX", G_searchX)
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "SearchWindowY", G_searchY)
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "SearchWindowWidth", G_searchWidth)
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "SearchWindowHeight", G_searchHeight)

        ' Search window type
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "SearchSimple", IIf(G_searchSimple, 1, 0))

        ' Attribute edit window state
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "EditWindowWidth", G_editWidth)
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "EditWindowHeight", G_editHeight)

        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "EditWindowMax", IIf(G_editMax, 1, 0))
        ' Attribute size settings
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "EditHexWidth", G_editHexWidth)
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "EditSDClmName", G_editSDClmName)
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "EditSDClmScope", G_editSDClmScope)
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "EditSDClmProp", G_editSDClmProp)

        ' Attribute well known size
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "AttWindowWidth", G_attWindowWidth)
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "AttwindowHeight", G_attWindowHeight)
        ' Attribute well known state
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "AttWindowMax", IIf(G_attWindowMax, 1, 0))
        ' Attribute well known schema columns
        regValue = ""
        ' Attribute window widths use the same comma join. load_settings reads them back without
        ' minimum widths.
        For i As Integer = 0 To UBound(G_attWindowColumnsSchema)
            regValue = regValue & CStr(G_attWindowColumnsSchema(i)) & IIf(i <> UBound(G_attWindowColumnsSchema), ",", "")
        Next
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "AttWindowColumnsSchema", regValue)
        ' Attribute well known pure columns
        regValue = ""
        For i As Integer = 0 To UBound(G_attWindowColumnsPure)
            regValue = regValue & CStr(G_attWindowColumnsPure(i)) & IIf(i <> UBound(G_attWindowColumnsPure), ",", "")
        Next
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "AttWindowColumnsPure", regValue)

        ' Attribute config: short dns
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "AttShortDNs", G_AttShortDNs)

        ' Attribute config
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "AttDontSort", IIf(G_attDontSort, 1, 0))
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "AttFriendyNames", IIf(G_editFriendlyNames, 1, 0))
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "AttResolveDNs", IIf(G_editResolveDNs, 1, 0))

        ' use schema in attribute lists
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "AttUseSchema", IIf(parentLex.attUseSchema, 1, 0))

        ' Compare: window size
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "CmpWindowWidth", G_cmpWindowWidth)
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "CmpWindowHeight", G_cmpWindowHeight)
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "CmpWindowSplitter", G_cmpWindowSplitter)
        ' Compare: window state
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "CmpWindowMax", IIf(G_cmpWindowMax, 1, 0))
        ' Compare: Left Columns
        regValue = ""
        ' Compare column widths use the same comma join, read back by load_settings into
        ' G_cmpWindowColumnsLeft and Right.
        For i As Integer = 0 To UBound(G_cmpWindowColumnsLeft)
            regValue = regValue & CStr(G_cmpWindowColumnsLeft(i)) & IIf(i <> UBound(G_cmpWindowColumnsLeft), ",", "")
        Next
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "CmpWindowColumnsLeft", regValue)
        ' Compare: Right Columns
        regValue = ""
        For i As Integer = 0 To UBound(G_cmpWindowColumnsRight)
            regValue = regValue & CStr(G_cmpWindowColumnsRight(i)) & IIf(i <> UBound(G_cmpWindowColumnsRight), ",", "")
        Next
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Window\", "CmpWindowColumnsRight", regValue)

        '###
        '### Dialogs, Colors
        '###

        ' Warning Object Delete
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Dialogs\", "WarnObjDelete", IIf(G_objDeleteWarn, 1, 0))
        ' Warning Object Subtree Delete
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Dialogs\", "WarnObjSubtreeDelete", IIf(G_objDeleteSubtreeWarn, 1, 0))
        ' Warning Attribute Delete
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Dialogs\", "WarnAttrRemove", IIf(G_attrRemoveWarn, 1, 0))
        ' Warning Password Cleartext
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Dialogs\", "WarnPasswordCleartext", IIf(G_passCleartextWarn, 1, 0))

        ' Warning ACSII view
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Dialogs\", "WarnEditHexASCII", IIf(G_asciiWarn, 1, 0))

        ' Warning Attribute Set Empty
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Dialogs\", "WarnAttrSetEmpty", IIf(G_attrSetEmptyWarn, 1, 0))

        ' Inform Readonly Mode
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Dialogs\", "InformReadOnlyMode", IIf(G_readOnlyInform, 1, 0))

        ' Indicate Readonly Mode
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Dialogs\", "IndicateReadOnlyMode", IIf(G_readOnlyIndicate, 1, 0))

        ' Inform if Filters are active / blink
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Dialogs\", "InformFiltersActive", IIf(G_filterBlink, 1, 0))

        ' Inform subtree cloning use
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Dialogs\", "AskForSubtreeCloning", IIf(G_subtreeCloneAsk, 1, 0))

        ' Color selection: AttText
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Colors\", "AttText", G_attTextColor.Name)

        ' Color selection: NoFilled attributes
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Colors\", "AttNoFilled", G_noFilledColor.Name)

        ' Color selection: Changed
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Colors\", "AttChanged", G_changedColor.Name)

        ' Color selection: Different in CMP window
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Colors\", "CmpDiff", G_CmpColorDiff.Name)

        ' Color selection: Same in CMP window
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Colors\", "CmpSame", G_CmpColorSame.Name)

        ' Color selection: New obj in Cloni Create
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\Colors\", "NewObj", G_ColorNewObj.Name)

    End Sub

    ''' <summary>
    ''' Reads a value and converts it with CInt. The sentinel is passed as GetValue's default, so a
    ''' missing value name returns it and the function returns False. A missing key makes GetValue
    ''' return Nothing, also False. A DWORD passes through its decimal text; a string such as 42
    ''' also passes. value changes only on success.
    ''' </summary>
    Public Function get_reg_int(ByVal rootkey As String, ByVal key As String, ByRef value As Integer) As Boolean
        Dim reg_value As String
        get_reg_int = False
        Try
            reg_value = CStr(Registry.GetValue(rootkey, key, "~~~Error~~~"))
            If Not IsNothing(reg_value) Then
                ' Under Option Compare Text this comparison ignores case, so a stored string equal
                ' to the sentinel in any letter case is treated as missing.
                If reg_value <> "~~~Error~~~" Then
                    ' CInt throws on text that is not a number. The empty Catch then returns False
                    ' and leaves value untouched.
                    value = CInt(reg_value)
                    get_reg_int = True
                    Exit Function
                End If
            End If
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Returns True for any stored value other than the sentinel, including an empty string or a
    ''' DWORD turned into text. value is assigned before the checks, so after False it may hold the
    ''' sentinel or Nothing instead of its earlier content, and callers use it only after True. A
    ''' multi-string value cannot pass through CStr; it throws, and the function returns False with
    ''' value unchanged.
    ''' </summary>
    Public Function get_reg_str(ByVal rootkey As String, ByVal key As String, ByRef value As String) As Boolean
        get_reg_str = False
        Try
            value = CStr(Registry.GetValue(rootkey, key, "~~~Error~~~"))
            If Not IsNothing(value) Then
                If value <> "~~~Error~~~" Then
                    get_reg_str = True
                    Exit Function
                End If
            End If
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Accepts only values that come back as a String array, which a multi-string does. A plain
    ''' string or DWORD fails the CType inside the Try and gives False. An empty stored list returns
    ''' True with an empty array. A missing key yields Nothing and False.
    ''' </summary>
    Public Function get_reg_multistr(ByVal rootkey As String, ByVal key As String, ByRef value() As String) As Boolean
        get_reg_multistr = False
        Try
            ' The default is a new one-element array holding only the sentinel, so that exact
            ' shape marks a missing value name.
            value = CType(Registry.GetValue(rootkey, key, New String() {"~~~Error~~~"}), String())
            If Not IsNothing(value) Then
                ' UBound 0 means one element, and only then is the text compared with the
                ' sentinel, ignoring case. A stored single-entry list equal to the sentinel
                ' therefore reads as missing.
                If UBound(value) = 0 AndAlso value(0) = "~~~Error~~~" Then
                    get_reg_multistr = False
                    Exit Function
                Else
                    get_reg_multistr = True
                    Exit Function
                End If
            End If
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Turns stored text into a Color. A missing value or key returns False and leaves value
    ''' unchanged. ColorConverter handles the forms it knows, such as a color name. If it throws,
    ''' the catch block parses the same text as RGB hex digits, and if that throws too, the result
    ''' is False.
    ''' </summary>
    Public Function get_reg_color(ByVal rootkey As String, ByVal key As String, ByRef value As Color) As Boolean
        get_reg_color = False
        Dim reg_value As String = ""
        Dim converter As New ColorConverter
        Try
            ' With Nothing as the default, a missing value and a missing key both come back as
            ' Nothing. CStr keeps it Nothing, so the IsNothing test covers both cases.
            reg_value = CStr(Registry.GetValue(rootkey, key, Nothing))
            If Not IsNothing(reg_value) Then
                ' reg_value is assigned before ConvertFrom runs, so when the conversion throws,
                ' the catch block below still works on the same text.
                value = CType(converter.ConvertFrom(reg_value), Color)
                get_reg_color = True
                Exit Function
            End If
        Catch ex As Exception
            ' The first two characters are dropped, the rest is left-padded with zeros and cut to
            ' its last six, and those are read as RR, GG and BB with alpha 255. Example: ff102030
            ' gives 102030, so red 16, green 32, blue 48. ff2030 gives 002030, so red 0, green 32,
            ' blue 48. Any non-hex digit makes CInt throw, and the function returns False.
            Try
                ' only needed for compatibiliy when function was used in older version
                reg_value = Right("000000" & Mid(reg_value, 3), 6)
                value = Color.FromArgb(CInt("&H" & Mid(reg_value, 1, 2)), _
                                            CInt("&H" & Mid(reg_value, 3, 2)), _
                                            CInt("&H" & Mid(reg_value, 5, 2)))
                get_reg_color = True
                Exit Function
            Catch
            End Try
        End Try
    End Function

End Module
