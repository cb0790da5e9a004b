Option Compare Text
Option Explicit On
Imports System.IO
Imports System.DirectoryServices
Imports System.DirectoryServices.Protocols
Imports Microsoft.Win32
Imports System.Net

Module mod_update

' ######################################################################
' ###   WEB UPDATE   ###################################################
' ######################################################################

   Public Function webupdate_available(ByVal checkDate As Boolean, ByRef url As String, ByRef version As String) As Boolean
      Dim iLine As Integer
      Dim sLine As String
      Dim s_list() As String
      ' The running version's major and minor parts are taken from the literal "1.3", so the major
      ' is 1 and the minor is 3; the patch level is compared separately in the second pass.
      Dim iCurrVersion As Integer = CInt(Split("1.3", ".")(0))
      Dim iCurrSubVersion As Integer = CInt(Split("1.3", ".")(1))

      url = ""
      ' Frequency codes 0 to 5 require at least 1, 7, 14, 31, 61 or 183 whole days since the last
      ' check. Fix drops the fraction, so with code 1 a last check 6.9 days ago gives 6, which is
      ' under 7 and returns False. Any other code skips the wait.
      If checkDate Then
         If Not lexv.G_checkUpdates Then Return False
         Select Case lexv.G_checkUpdateFrequency
            Case 0
               If Fix(Now().Subtract(lexv.G_checkUpdateLast).TotalDays) < 1 Then
                  Return False
               End If
            Case 1
               If Fix(Now().Subtract(lexv.G_checkUpdateLast).TotalDays) < 7 Then
                  Return False
               End If
            Case 2
               If Fix(Now().Subtract(lexv.G_checkUpdateLast).TotalDays) < 14 Then
                  Return False
               End If
            Case 3
               If Fix(Now().Subtract(lexv.G_checkUpdateLast).TotalDays) < 31 Then
                  Return False
               End If
            Case 4
               If Fix(Now().Subtract(lexv.G_checkUpdateLast).TotalDays) < 61 Then
                  Return False
               End If
            Case 5
               If Fix(Now().Subtract(lexv.G_checkUpdateLast).TotalDays) < 183 Then
                  Return False
               End If
         End Select
      End If

      ' Any download or decoding failure returns False before the last-check time is touched, so a
      ' failed attempt is retried on the next call.
      Try
         Dim wclient As New WebClient
         Dim s_file As String = mod_helper_convert.octet_to_ascii_crlf(wclient.DownloadData("https://www.updates.example/update/checkupdate.txt"))
         ' The file is split on CR LF, so each line is either a "[major.minor]" header or the
         ' "patch;url" line that follows it.
         s_list = Split(s_file, vbCrLf)
      Catch ex As Exception
         Return False
      End Try

      ' The timestamp is stored once the list is fetched, even if neither pass below finds a newer
      ' version.
      lexv.G_checkUpdateLast = Now()

      Try
         ' First pass: the first header with a higher major, or the same major and a higher minor,
         ' wins. For example "[1.4]" followed by "002;https..." yields version "1.4.002". A
         ' non-numeric header or a header on the last line throws and ends this pass silently, but
         ' the second pass still runs.
         For iLine = 0 To UBound(s_list)
            sLine = Trim(s_list(iLine))
            If Left(sLine, 1) = "[" AndAlso Right(sLine, 1) = "]" Then
               sLine = Mid(sLine, 2, sLine.Length - 2)
               If CInt(Split(sLine, ".")(0)) > iCurrVersion OrElse (CInt(Split(sLine, ".")(0)) = iCurrVersion AndAlso CInt(Split(sLine, ".")(1)) > iCurrSubVersion) Then
                  version = sLine
                  ' The line right after the header is read for the patch and the download
                  ' location, split on the semicolon.
                  sLine = Trim(s_list(iLine + 1))
                  version &= "." & Split(sLine, ";")(0)
                  url = Split(sLine, ";")(1)
                  Return True
               End If
            End If
         Next
      Catch ex As Exception
      End Try

      Try
         ' Second pass: only the header equal to the running major.minor counts, and it is
         ' reported only when its patch is greater than the current patch, 6.
         For iLine = 0 To UBound(s_list)
            sLine = Trim(s_list(iLine))
            If Left(sLine, 1) = "[" AndAlso Right(sLine, 1) = "]" Then
               sLine = Mid(sLine, 2, sLine.Length - 2)
               If CInt(Split(sLine, ".")(0)) = iCurrVersion AndAlso CInt(Split(sLine, ".")(1)) = iCurrSubVersion Then
                  version = sLine
                  sLine = Trim(s_list(iLine + 1))
                  If CInt(Split(sLine, ";")(0)) > "006" Then
                     version &= "." & Split(sLine, ";")(0)
                     url = Split(sLine, ";")(1)
                     Return True
                  End If
               End If
            End If
         Next
      Catch ex As Exception
      End Try

      ' Reached when neither pass found anything newer, or when both passes ended in exceptions.
      Return False

   End Function

' ######################################################################
' ###   COPY TEMPLATES   ###############################################
' ######################################################################

   Public Sub copy_templates()
      ' Copies the bundled filter, attribute set and profile templates from the application path
      ' into the user's store path, creating target folders as needed and never overwriting a file
      ' that already exists there.
      Dim di As System.IO.DirectoryInfo
      Dim separateDir As String
      Dim afi() As System.IO.FileInfo
      Dim sdi As System.IO.DirectoryInfo
      Dim separateSubDir As String
      Dim i As Int32
      Dim bddi As System.IO.DirectoryInfo
      Dim baseDirDir As String
      ' The paths are built by plain concatenation, so G_storePath is expected to end with a
      ' separator; profile templates land directly in the store root rather than in a subfolder.
      Try
         ' create separate directory for filters, if not existing
         Dim diFilterTemplates As New DirectoryInfo(lexv.G_appPath & lexv.C_filterSubDir)
         sdi = New DirectoryInfo(lexv.G_storePath & lexv.C_filterSubDir)
         separateSubDir = lexv.G_storePath & lexv.C_filterSubDir & "\"
         ' create separate directory for attributesets, if not existing
         Dim diAttrsetTemplates As New DirectoryInfo(lexv.G_appPath & lexv.C_attrsetSubDir)
         di = New DirectoryInfo(lexv.G_storePath & lexv.C_attrsetSubDir)
         separateDir = lexv.G_storePath & lexv.C_attrsetSubDir & "\"
         ' create separate directory for profiles, if not existing
         Dim diProfileTemplates As New DirectoryInfo(lexv.G_appPath & lexv.C_profileSubDir)
         bddi = New DirectoryInfo(lexv.G_storePath)
         baseDirDir = lexv.G_storePath
         ' Each template category has its own Try, so a failure while copying filters does not
         ' stop the attribute sets or profiles from being copied.
         Try
            ' copy templates file (new ones only)
            If Directory.Exists(lexv.G_appPath & lexv.C_filterSubDir) Then
               If Not Directory.Exists(separateSubDir) Then
                  sdi.Create()
               End If
               ' copy files (new ones only)
               afi = diFilterTemplates.GetFiles("*.*")
               For i = 0 To afi.Length - 1
                  ' Existing user files are kept as they are, so edited templates survive updates
                  ' and only files new to the user are added.
                  If (Not (System.IO.File.Exists(separateSubDir & afi(i).Name))) Then
                     afi(i).CopyTo(separateSubDir & afi(i).Name)
                  End If
               Next
            End If
         Catch ex As Exception
         End Try
         ' Same copy as for filters, for the attribute set templates.
         Try
            ' copy templates file (new ones only)
            If Directory.Exists(lexv.G_appPath & lexv.C_attrsetSubDir) Then
               If Not Directory.Exists(separateDir) Then
                  di.Create()
               End If
               ' copy files (new ones only)
               afi = diAttrsetTemplates.GetFiles("*.*")
               For i = 0 To afi.Length - 1
                  If (Not (System.IO.File.Exists(separateDir & afi(i).Name))) Then
                     afi(i).CopyTo(separateDir & afi(i).Name)
                  End If
               Next
            End If
         Catch ex As Exception
         End Try
         ' Profiles are copied straight into the store root, and the root is created if it is
         ' missing.
         Try
            ' copy templates file (new ones only)
            If Directory.Exists(lexv.G_appPath & lexv.C_profileSubDir) Then
               If Not Directory.Exists(baseDirDir) Then
                  bddi.Create()
               End If
               ' copy files (new ones only)
               afi = diProfileTemplates.GetFiles("*.*")
               For i = 0 To afi.Length - 1
                  If (Not (System.IO.File.Exists(baseDirDir & afi(i).Name))) Then
                     afi(i).CopyTo(baseDirDir & afi(i).Name)
                  End If
               Next
            End If
         Catch ex As Exception
         End Try
      Catch ex As Exception
      End Try
   End Sub
   ''' <summary>
   ''' Merges the built-in default lists (C_ fields) into the user's lists (G_ fields), then
   ''' rebuilds the lookup hashtables for seven attribute categories. The merges must run first, so
   ''' the hashtables also contain the newly added defaults.
   ''' </summary>
   Public Sub add_constants()
      update_const_list(lexv.C_containersOpenLDAP, lexv.G_containersOpenLDAP)
      update_const_list(lexv.C_containersADS, lexv.G_containersADS)
      update_const_list(lexv.C_containersEDir, lexv.G_containersEDir)
      update_const_list(lexv.C_containersE55, lexv.G_containersE55)
      update_const_list(lexv.C_containersDirX, lexv.G_containersDirX)
      update_const_list(lexv.C_containersiPlanet, lexv.G_containersiPlanet)
      update_const_list(lexv.C_containersGeneric, lexv.G_containersGeneric)
      update_const_list(lexv.C_pseudoContainersOpenLDAP, lexv.G_pseudoContainersOpenLDAP)
      update_const_list(lexv.C_pseudoContainersADS, lexv.G_pseudoContainersADS)
      update_const_list(lexv.C_pseudoContainersEDir, lexv.G_pseudoContainersEDir)
      update_const_list(lexv.C_pseudoContainersE55, lexv.G_pseudoContainersE55)
      update_const_list(lexv.C_pseudoContainersDirX, lexv.G_pseudoContainersDirX)
      update_const_list(lexv.C_pseudoContainersiPlanet, lexv.G_pseudoContainersiPlanet)
      update_const_list(lexv.C_pseudoContainersGeneric, lexv.G_pseudoContainersGeneric)
      update_const_list(lexv.C_MSDateTimeAttributes, lexv.G_MSDateTimeAttributes)
      update_const_list(lexv.C_MSIntervalAttributes, lexv.G_MSIntervalAttributes)
      update_const_list(lexv.C_BinaryOptionAttributes, lexv.G_BinaryOptionAttributes)
      update_const_list(lexv.C_BitmapAttributes, lexv.G_BitmapAttributes)
      update_const_list(lexv.C_GUIDAttributes, lexv.G_GUIDAttributes)
      update_const_list(lexv.C_PasswordTextAttributes, lexv.G_PasswordTextAttributes)
      update_const_list(lexv.C_PasswordBinaryAttributes, lexv.G_PasswordBinaryAttributes)
      update_const_list(lexv.C_linkedAttribsOpenLDAP, lexv.G_linkedAttribsOpenLDAP)
      update_const_list(lexv.C_linkedAttribsADS, lexv.G_linkedAttribsADS)
      update_const_list(lexv.C_linkedAttribsEDir, lexv.G_linkedAttribsEDir)
      update_const_list(lexv.C_linkedAttribsE55, lexv.G_linkedAttribsE55)
      update_const_list(lexv.C_linkedAttribsDirX, lexv.G_linkedAttribsDirX)
      update_const_list(lexv.C_linkedAttribsiPlanet, lexv.G_linkedAttribsiPlanet)
      update_const_list(lexv.C_linkedAttribsGeneric, lexv.G_linkedAttribsGeneric)
      update_const_hash(lexv.G_MSDateTimeAttributes, lexv.G_MSDateTimeAttributesList)
      update_const_hash(lexv.G_MSIntervalAttributes, lexv.G_MSIntervalAttributesList)
      update_const_hash(lexv.G_BinaryOptionAttributes, lexv.G_BinaryOptionAttributesList)
      update_const_hash(lexv.G_BitmapAttributes, lexv.G_BitmapAttributesList)
      update_const_hash(lexv.G_GUIDAttributes, lexv.G_GUIDAttributesList)
      update_const_hash(lexv.G_PasswordTextAttributes, lexv.G_PasswordTextAttributesList)
      update_const_hash(lexv.G_PasswordBinaryAttributes, lexv.G_PasswordBinaryAttributesList)
   End Sub
   ''' <summary>
   ''' Appends to G_list each default that is missing, comparing without regard to case, and keeps
   ''' existing entries and their order. For example, C = {"a","B"} and G = {"b"} gives G =
   ''' {"b","a"}. Because the inner loop also scans entries just appended, a value repeated in
   ''' C_list is added at most once.
   ''' </summary>
   Private Sub update_const_list(ByVal C_list() As String, ByRef G_list() As String)
      Dim iDef As Integer
      Dim iAvil As Integer
      Dim bFound As Boolean
      For iDef = 0 To C_list.Length - 1
         bFound = False
         For iAvil = 0 To G_list.Length - 1
            If C_list(iDef).ToLower = G_list(iAvil).ToLower Then
               bFound = True
               Exit For
            End If
         Next
         If bFound = False Then
            ' The array grows by one slot per missing entry, and the new entry goes into that last
            ' slot.
            ReDim Preserve G_list(G_list.Length)
            G_list(G_list.Length - 1) = C_list(iDef)
         End If
      Next
   End Sub
   ''' <summary>
   ''' Rebuilds the hashtable from the list, keyed by the lowercased value, with 0 as a placeholder,
   ''' so later lookups can test for membership by lowercased name.
   ''' </summary>
   Private Sub update_const_hash(ByVal H_list() As String, ByRef H_hash As Hashtable)
      Dim iAvil As Integer
      H_hash.Clear()
      For iAvil = 0 To H_list.Length - 1
         ' Hashtable.Add throws on a key that is already present, so two list entries that differ
         ' only in case would stop the rebuild here.
         H_hash.Add(H_list(iAvil).ToLower, 0)
      Next
   End Sub
   ''' <summary>
   ''' Runs version-based migrations using the version stored in the registry. An older stored
   ''' version gets refreshed templates, merged constants and an emptied icon cache; some older
   ''' versions also get specific data moves. With no stored version, it runs the conversions for
   ''' installs from 1.1 or earlier.
   ''' </summary>
   Public Sub internal_updates()
      Dim sVersion As String = Nothing
      Dim i As Int32, j As Int32
      Dim iMajor As Integer
      Dim iMinor As Integer
      Dim iPatch As Integer
      Dim appMajor As Integer = CInt(Split("1.3", ".")(0))
      Dim appMinor As Integer = CInt(Split("1.3", ".")(1))
      ' Together with the lines above, this makes the running version 1.3.006; the stored version
      ' is compared against it part by part.
      Dim appPatch As Integer = CInt("006")
      ' read version from registry
      If mod_global_settings.get_reg_str("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\", "Version", sVersion) Then
         ' split version
         iMajor = CInt(Split(sVersion, ".")(0))
         iMinor = CInt(Split(sVersion, ".")(1))
         iPatch = CInt(Split(sVersion, ".")(2))
         ' Versions are compared major first, then minor, then patch; for example a stored 1.2.9
         ' and a stored 1.3.005 both count as older than 1.3.006.
         If iMajor < appMajor OrElse (iMajor = appMajor AndAlso iMinor < appMinor) OrElse (iMajor = appMajor AndAlso iMinor = appMinor AndAlso iPatch < appPatch) Then
            copy_templates()
            add_constants()

            ' remove individual icons in cache
            If lexc.C_newClassIcons Then
               Dim sCachePath As String = ""
               Try
                  ' sVersion is reused to receive the cache path. The version parts were parsed
                  ' into integers already, so the checks further down are not affected.
                  If mod_global_settings.get_reg_str("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\", "CachePath", sVersion) Then
                     sCachePath = sVersion
                     Dim diCache As New DirectoryInfo(sCachePath)
                     If diCache.Exists Then
                        Dim adiCache() As DirectoryInfo
                        ' Only subfolders named "LEXCache-*" are emptied and removed. Each file
                        ' and folder delete is wrapped on its own, so one locked file does not
                        ' stop the rest.
                        adiCache = diCache.GetDirectories("LEXCache-*")
                        For i = 0 To adiCache.Length - 1
                           Dim afi() As FileInfo
                           afi = adiCache(i).GetFiles()
                           For j = 0 To afi.Length - 1
                              Try
                                 afi(j).Delete()
                              Catch
                              End Try
                           Next
                           Try
                              adiCache(i).Delete()
                           Catch
                           End Try
                        Next
                     End If
                  End If
               Catch ex As Exception
               End Try
            End If
         End If

         ' internal upgrade to 1.3
         If iMajor = 1 AndAlso iMinor = 3 AndAlso iPatch = 0 Then
            Dim l() As String
            ReDim l(-1)
            For i = 0 To lexv.G_linkedAttribsEDir.Length - 1
               If lexv.G_linkedAttribsEDir(i) <> "groupMembership;uniqueMember; <- DN -> " Then
                  ReDim Preserve l(l.Length)
                  l(l.Length - 1) = lexv.G_linkedAttribsEDir(i)
               End If
            Next
            lexv.G_linkedAttribsEDir = CType(l.Clone(), String())
         End If

         ' internal upgrade to < 1.2
         If iMajor < 2 AndAlso iMinor < 2 Then
            Try
               Dim diColSets As New DirectoryInfo(lexv.G_storePath & "ColumnSets")
               Dim diOptions As New DirectoryInfo(lexv.G_storePath & lexv.C_attrsetSubDir)
               Dim separateSubDir As String = lexv.G_storePath & lexv.C_attrsetSubDir & "\"
               ' Moves the old "ColumnSets" files into the attribute set folder; a file whose name
               ' already exists there is deleted instead of moved, and the emptied folder is then
               ' removed.
               If Directory.Exists(lexv.G_storePath & "ColumnSets") Then
                  If Not Directory.Exists(lexv.G_storePath & lexv.C_attrsetSubDir) Then
                     diOptions.Create()
                  End If
                  Dim afi() As System.IO.FileInfo
                  afi = diColSets.GetFiles("*.*")
                  For i = 0 To afi.Length - 1
                     If (Not (System.IO.File.Exists(separateSubDir & afi(i).Name))) Then
                        afi(i).MoveTo(separateSubDir & afi(i).Name)
                     Else
                        Try
                           afi(i).Delete()
                        Catch
                        End Try
                     End If
                  Next
                  Try
                     diColSets.Delete()
                  Catch
                  End Try
               End If
            Catch ex As Exception
            End Try
            ' remove from the registry
            Try
               ' If the key is missing, OpenSubKey returns Nothing and the first DeleteValue
               ' throws, which the Catch absorbs; passing False makes each already-absent value a
               ' no-op.
               Dim regSW As RegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\CyviTor\LEX\LDAP", True)
               regSW.DeleteValue("SpeedBrowsing", False)
               regSW.DeleteValue("SpeedBrowsingWarn", False)
               regSW.DeleteValue("OmitAttribsOpenLDAP", False)
               regSW.DeleteValue("OmitAttribsADS", False)
               regSW.DeleteValue("OmitAttribsEdir", False)
               regSW.DeleteValue("OmitAttribsE55", False)
               regSW.DeleteValue("OmitAttribsDirX", False)
               regSW.DeleteValue("OmitAttribsiPlanet", False)
               regSW.DeleteValue("OmitAttribsGeneric", False)
               regSW.Close()
            Catch ex As Exception
            End Try
         End If
      Else
         ' make sure templates are there
         copy_templates()

         ' upgrade from 1.1 or earlier
         ' convert options store path (if required)
         Try
            ' Old filter files (*.lfl) in the former store folder are moved into an "LDAPFilter"
            ' subfolder with the prefix removed and the extension renamed, e.g.
            ' "LEXFilter-users.lfl" becomes "users.txt". A move that fails ends the remaining
            ' moves through the outer Catch.
            If mod_global_settings.get_reg_str("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\", "OptionsStorePath", sVersion) Then
               ' change filters location
               lexv.G_storePath = sVersion
               Dim diFiltersOld As New DirectoryInfo(lexv.G_storePath)
               Dim afiFiltersOld() As System.IO.FileInfo
               If diFiltersOld.Exists Then
                  afiFiltersOld = diFiltersOld.GetFiles("*.lfl")
                  If afiFiltersOld.Length > 0 Then
                     diFiltersOld.CreateSubdirectory("LDAPFilter")
                  End If
                  For i = 0 To afiFiltersOld.Length - 1
                     Dim sFilterName As String
                     sFilterName = Replace(Replace(afiFiltersOld(i).Name, "LEXFilter-", ""), "lfl", "txt")
                     afiFiltersOld(i).MoveTo(lexv.G_storePath & "LDAPFilter\" & sFilterName)
                  Next
               End If
            End If
         Catch
         End Try

         ' Each old path value is adopted into the globals and then deleted, so this conversion
         ' does not run again on a later start.
         Dim regSW As RegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\CyviTor\LEX\", True)
         Try
            If mod_global_settings.get_reg_str("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\", "OptionsStorePath", sVersion) Then
               lexv.G_storePath = sVersion
               regSW.DeleteValue("OptionsStorePath")
            End If
            If mod_global_settings.get_reg_str("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\", "OptionsCachePath", sVersion) Then
               lexv.G_cachePath = sVersion
               regSW.DeleteValue("OptionsCachePath")
            End If
         Catch
         End Try
         ' The key is closed only when it was opened, since OpenSubKey gives Nothing for a missing
         ' key.
         If regSW IsNot Nothing Then regSW.Close()
      End If
   End Sub

End Module
