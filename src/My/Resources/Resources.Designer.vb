Option Compare Text
Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  Eine stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Gibt die zwischengespeicherte ResourceManager-Instanz zurück, die von dieser Klasse verwendet wird.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("LEX.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Überschreibt die CurrentUICulture-Eigenschaft des aktuellen Threads für alle
        '''  Ressourcenzuordnungen, die diese stark typisierte Ressourcenklasse verwenden.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend ReadOnly Property Arrow_Down() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Arrow_Down", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Arrow_Down_Big() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Arrow_Down_Big", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Arrow_Down_Big_Disabled() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Arrow_Down_Big_Disabled", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Arrow_Down_System() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Arrow_Down_System", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Arrow_Down_System_Short() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Arrow_Down_System_Short", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Arrow_Left() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Arrow_Left", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Arrow_Right() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Arrow_Right", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Arrow_Up() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Arrow_Up", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Arrow_Up_Big() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Arrow_Up_Big", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Arrow_Up_Big_Disabled() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Arrow_Up_Big_Disabled", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Attr_ACL() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Attr_ACL", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Attr_Bool() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Attr_Bool", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Attr_DNString() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Attr_DNString", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Attr_Hex() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Attr_Hex", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Attr_Int() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Attr_Int", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Attr_Lock() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Attr_Lock", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Attr_Mail() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Attr_Mail", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Attr_Other() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Attr_Other", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Attr_Prov() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Attr_Prov", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Attr_Text() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Attr_Text", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Attr_Timer() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Attr_Timer", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_Add() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_Add", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_Add_Dark() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_Add_Dark", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_Add_Multi() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_Add_Multi", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_Aot() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_Aot", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_Array_Separator() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_Array_Separator", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_BackBold() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_BackBold", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_BackDark() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_BackDark", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_BackGrey() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_BackGrey", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_Big() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_Big", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_CheckNames() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_CheckNames", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_Compare() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_Compare", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_Config() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_Config", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_DeepTree() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_DeepTree", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_Delete() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_Delete", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_Delete_Dark() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_Delete_Dark", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_ExcelFile() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_ExcelFile", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_ExcelFile_Grey() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_ExcelFile_Grey", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_Explode_Att() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_Explode_Att", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_Explode_AttD() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_Explode_AttD", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_Explode_AttR() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_Explode_AttR", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_Explode_Trv() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_Explode_Trv", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_ExportHeader() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_ExportHeader", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_ExtractDNs() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_ExtractDNs", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_Favorites() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_Favorites", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_Filled() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_Filled", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_Filter() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_Filter", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_FilterBold() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_FilterBold", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_FilterGreen() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_FilterGreen", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_FriendlyNames() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_FriendlyNames", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_FwdBold() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_FwdBold", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_FwdDark() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_FwdDark", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_FwdGrey() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_FwdGrey", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_Goto_Bold() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_Goto_Bold", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_Goto_Dark() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_Goto_Dark", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_Help() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_Help", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_Hex() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_Hex", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_InfoBubble() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_InfoBubble", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_LDIF() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_LDIF", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_LDIFAdd() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_LDIFAdd", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_LDIFGrey() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_LDIFGrey", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_Link() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_Link", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_LinkAttr_Backlink_Both() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_LinkAttr_Backlink_Both", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_LinkAttr_Backlink_L() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_LinkAttr_Backlink_L", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_LinkAttr_Backlink_R() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_LinkAttr_Backlink_R", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_LinkAttr_OnlyBack_L() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_LinkAttr_OnlyBack_L", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_LinkAttr_OnlyBack_R() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_LinkAttr_OnlyBack_R", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_LinkAttr_Value_Both() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_LinkAttr_Value_Both", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_LinkAttr_Value_L() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_LinkAttr_Value_L", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_LinkAttr_Value_R() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_LinkAttr_Value_R", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_Multi() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_Multi", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_MultiFile() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_MultiFile", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_MultiFileSettings() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_MultiFileSettings", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_MultiLine() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_MultiLine", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_NovDNs() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_NovDNs", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_OnlyValues() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_OnlyValues", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_Op_Approx() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_Op_Approx", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_Op_Eq() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_Op_Eq", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_Op_Exists() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_Op_Exists", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_Op_Gt() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_Op_Gt", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_Op_GtEq() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_Op_GtEq", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_Op_LeEq() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_Op_LeEq", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_Op_Less() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_Op_Less", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_Op_NotEq() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_Op_NotEq", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_Op_NotExists() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_Op_NotExists", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_Open() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_Open", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_Repeat() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_Repeat", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_Save() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_Save", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_SaveAll() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_SaveAll", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_Search() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_Search", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_ShortFileNames() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_ShortFileNames", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_Stop() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_Stop", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_Table() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_Table", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_TreeLoad() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_TreeLoad", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_TxtFile() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_TxtFile", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_TxtFile_Grey() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_TxtFile_Grey", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_Up() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_Up", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_Width() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_Width", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_XMLFile() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_XMLFile", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cmd_XMLFile_Grey() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cmd_XMLFile_Grey", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Cursor_Zoom() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Cursor_Zoom", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property Dir_DirX() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Dir_DirX", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Dir_E55() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Dir_E55", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Dir_EDirectory() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Dir_EDirectory", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Dir_Generic() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Dir_Generic", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Dir_iPlanet() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Dir_iPlanet", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Dir_OpenLDAP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Dir_OpenLDAP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Dir_Unknown() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Dir_Unknown", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Dir_Windows() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Dir_Windows", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property expldf_000() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("expldf_000", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property expldf_001() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("expldf_001", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property expldf_010() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("expldf_010", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property expldf_011() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("expldf_011", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property expldf_100() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("expldf_100", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property expldf_101() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("expldf_101", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property expldf_110() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("expldf_110", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property expldf_111() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("expldf_111", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property export_00100() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("export_00100", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property export_00101() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("export_00101", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property export_00110() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("export_00110", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property export_00111() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("export_00111", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property export_01100() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("export_01100", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property export_01101() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("export_01101", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property export_01110() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("export_01110", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property export_01111() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("export_01111", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property export_0x000() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("export_0x000", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property export_0x001() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("export_0x001", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property export_0x010() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("export_0x010", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property export_0x011() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("export_0x011", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property export_10100() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("export_10100", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property export_10101() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("export_10101", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property export_10110() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("export_10110", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property export_10111() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("export_10111", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property export_11100() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("export_11100", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property export_11101() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("export_11101", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property export_11110() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("export_11110", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property export_11111() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("export_11111", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property export_1x000() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("export_1x000", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property export_1x001() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("export_1x001", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property export_1x010() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("export_1x010", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property export_1x011() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("export_1x011", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property expxml_000() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("expxml_000", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property expxml_001() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("expxml_001", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property expxml_010() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("expxml_010", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property expxml_011() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("expxml_011", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property expxml_100() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("expxml_100", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property expxml_101() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("expxml_101", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property expxml_110() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("expxml_110", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property expxml_111() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("expxml_111", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Icon_55() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_55", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Icon_ADS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_ADS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Icon_DirX() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_DirX", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Icon_iPlanet() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_iPlanet", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Icon_Novell() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_Novell", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Icon_OpenLDAP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_OpenLDAP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Obj_Config() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Obj_Config", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Splash() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Splash", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property SSL() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SSL", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property SSLFail() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SSLFail", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Win_Attention() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Win_Attention", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Win_Attention_mini() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Win_Attention_mini", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Win_Error() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Win_Error", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Win_Info() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Win_Info", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Win_Question() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Win_Question", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property world_48_hot() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("world_48_hot", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
