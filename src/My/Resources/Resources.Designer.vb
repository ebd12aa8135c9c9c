Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  ผูกข้อความแบบกำหนดชนิดใหม่ ฯลฯ
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  ส่งกลับอินสแตนซ์ ResourceManager ที่ใช้แคชซึ่งถูกสร้างไว้แล้วโดยคลาสนี้
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("pblock.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  เขียนทับคุณสมบัติ CurrentUICulture ของเธรดปัจจุบันสำหรับกา
        '''ค้นหาทรัพยากรโดยใช้คลาสทรัพยากรที่กำหนดชนิดที่เข้มงวดนี้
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
        
        Friend ReadOnly Property String_3A() As String
            Get
                Return ResourceManager.GetString("String_3A", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_3AS() As String
            Get
                Return ResourceManager.GetString("String_3AS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_3B() As String
            Get
                Return ResourceManager.GetString("String_3B", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_3C() As String
            Get
                Return ResourceManager.GetString("String_3C", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_3CS() As String
            Get
                Return ResourceManager.GetString("String_3CS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_3D() As String
            Get
                Return ResourceManager.GetString("String_3D", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_3DS() As String
            Get
                Return ResourceManager.GetString("String_3DS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_3E() As String
            Get
                Return ResourceManager.GetString("String_3E", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_3F() As String
            Get
                Return ResourceManager.GetString("String_3F", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_3FS() As String
            Get
                Return ResourceManager.GetString("String_3FS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_3G() As String
            Get
                Return ResourceManager.GetString("String_3G", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_3GS() As String
            Get
                Return ResourceManager.GetString("String_3GS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_4A() As String
            Get
                Return ResourceManager.GetString("String_4A", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_4AS() As String
            Get
                Return ResourceManager.GetString("String_4AS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_4B() As String
            Get
                Return ResourceManager.GetString("String_4B", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_4C() As String
            Get
                Return ResourceManager.GetString("String_4C", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_4CS() As String
            Get
                Return ResourceManager.GetString("String_4CS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_4D() As String
            Get
                Return ResourceManager.GetString("String_4D", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_4DS() As String
            Get
                Return ResourceManager.GetString("String_4DS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_4E() As String
            Get
                Return ResourceManager.GetString("String_4E", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_4F() As String
            Get
                Return ResourceManager.GetString("String_4F", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_4FS() As String
            Get
                Return ResourceManager.GetString("String_4FS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_4G() As String
            Get
                Return ResourceManager.GetString("String_4G", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_4GS() As String
            Get
                Return ResourceManager.GetString("String_4GS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_5A() As String
            Get
                Return ResourceManager.GetString("String_5A", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_5AS() As String
            Get
                Return ResourceManager.GetString("String_5AS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_5B() As String
            Get
                Return ResourceManager.GetString("String_5B", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_5C() As String
            Get
                Return ResourceManager.GetString("String_5C", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_5CS() As String
            Get
                Return ResourceManager.GetString("String_5CS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_5D() As String
            Get
                Return ResourceManager.GetString("String_5D", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_5DS() As String
            Get
                Return ResourceManager.GetString("String_5DS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_5E() As String
            Get
                Return ResourceManager.GetString("String_5E", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_5F() As String
            Get
                Return ResourceManager.GetString("String_5F", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_5FS() As String
            Get
                Return ResourceManager.GetString("String_5FS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_5G() As String
            Get
                Return ResourceManager.GetString("String_5G", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_5GS() As String
            Get
                Return ResourceManager.GetString("String_5GS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_6A() As String
            Get
                Return ResourceManager.GetString("String_6A", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_6AS() As String
            Get
                Return ResourceManager.GetString("String_6AS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_6B() As String
            Get
                Return ResourceManager.GetString("String_6B", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_6C() As String
            Get
                Return ResourceManager.GetString("String_6C", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_6CS() As String
            Get
                Return ResourceManager.GetString("String_6CS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_6D() As String
            Get
                Return ResourceManager.GetString("String_6D", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_6DS() As String
            Get
                Return ResourceManager.GetString("String_6DS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_6E() As String
            Get
                Return ResourceManager.GetString("String_6E", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_6F() As String
            Get
                Return ResourceManager.GetString("String_6F", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_6FS() As String
            Get
                Return ResourceManager.GetString("String_6FS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_6G() As String
            Get
                Return ResourceManager.GetString("String_6G", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_6GS() As String
            Get
                Return ResourceManager.GetString("String_6GS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_7C() As String
            Get
                Return ResourceManager.GetString("String_7C", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_A() As String
            Get
                Return ResourceManager.GetString("String_A", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_B() As String
            Get
                Return ResourceManager.GetString("String_B", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_C() As String
            Get
                Return ResourceManager.GetString("String_C", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_D() As String
            Get
                Return ResourceManager.GetString("String_D", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_Down() As String
            Get
                Return ResourceManager.GetString("String_Down", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_E() As String
            Get
                Return ResourceManager.GetString("String_E", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_Equal() As String
            Get
                Return ResourceManager.GetString("String_Equal", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_F() As String
            Get
                Return ResourceManager.GetString("String_F", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_G() As String
            Get
                Return ResourceManager.GetString("String_G", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_Greater() As String
            Get
                Return ResourceManager.GetString("String_Greater", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_H() As String
            Get
                Return ResourceManager.GetString("String_H", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_I() As String
            Get
                Return ResourceManager.GetString("String_I", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_Invalid() As String
            Get
                Return ResourceManager.GetString("String_Invalid", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_J() As String
            Get
                Return ResourceManager.GetString("String_J", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_K() As String
            Get
                Return ResourceManager.GetString("String_K", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_L() As String
            Get
                Return ResourceManager.GetString("String_L", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_Left() As String
            Get
                Return ResourceManager.GetString("String_Left", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_LeftEnd() As String
            Get
                Return ResourceManager.GetString("String_LeftEnd", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_LeftSecond() As String
            Get
                Return ResourceManager.GetString("String_LeftSecond", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_Less() As String
            Get
                Return ResourceManager.GetString("String_Less", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_M() As String
            Get
                Return ResourceManager.GetString("String_M", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_N() As String
            Get
                Return ResourceManager.GetString("String_N", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_NotEqual() As String
            Get
                Return ResourceManager.GetString("String_NotEqual", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_O() As String
            Get
                Return ResourceManager.GetString("String_O", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_OFF() As String
            Get
                Return ResourceManager.GetString("String_OFF", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_ON() As String
            Get
                Return ResourceManager.GetString("String_ON", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_OpenDevicemanagerError() As String
            Get
                Return ResourceManager.GetString("String_OpenDevicemanagerError", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_Opt1() As String
            Get
                Return ResourceManager.GetString("String_Opt1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_P() As String
            Get
                Return ResourceManager.GetString("String_P", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_Right() As String
            Get
                Return ResourceManager.GetString("String_Right", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_RightEnd() As String
            Get
                Return ResourceManager.GetString("String_RightEnd", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_RightSecond() As String
            Get
                Return ResourceManager.GetString("String_RightSecond", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_Strageing() As String
            Get
                Return ResourceManager.GetString("String_Strageing", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_Type0() As String
            Get
                Return ResourceManager.GetString("String_Type0", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_Type1() As String
            Get
                Return ResourceManager.GetString("String_Type1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_Type2() As String
            Get
                Return ResourceManager.GetString("String_Type2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_Type3() As String
            Get
                Return ResourceManager.GetString("String_Type3", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_Type4() As String
            Get
                Return ResourceManager.GetString("String_Type4", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_Type5() As String
            Get
                Return ResourceManager.GetString("String_Type5", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_Up() As String
            Get
                Return ResourceManager.GetString("String_Up", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String_Voltage() As String
            Get
                Return ResourceManager.GetString("String_Voltage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String1() As String
            Get
                Return ResourceManager.GetString("String1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String10() As String
            Get
                Return ResourceManager.GetString("String10", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String11() As String
            Get
                Return ResourceManager.GetString("String11", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String12() As String
            Get
                Return ResourceManager.GetString("String12", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String13() As String
            Get
                Return ResourceManager.GetString("String13", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String14() As String
            Get
                Return ResourceManager.GetString("String14", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String15() As String
            Get
                Return ResourceManager.GetString("String15", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String16() As String
            Get
                Return ResourceManager.GetString("String16", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String17() As String
            Get
                Return ResourceManager.GetString("String17", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String18() As String
            Get
                Return ResourceManager.GetString("String18", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String19() As String
            Get
                Return ResourceManager.GetString("String19", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String2() As String
            Get
                Return ResourceManager.GetString("String2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String20() As String
            Get
                Return ResourceManager.GetString("String20", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String21() As String
            Get
                Return ResourceManager.GetString("String21", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String22() As String
            Get
                Return ResourceManager.GetString("String22", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String23() As String
            Get
                Return ResourceManager.GetString("String23", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String24() As String
            Get
                Return ResourceManager.GetString("String24", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String25() As String
            Get
                Return ResourceManager.GetString("String25", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String26() As String
            Get
                Return ResourceManager.GetString("String26", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String27() As String
            Get
                Return ResourceManager.GetString("String27", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String28() As String
            Get
                Return ResourceManager.GetString("String28", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String29() As String
            Get
                Return ResourceManager.GetString("String29", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String3() As String
            Get
                Return ResourceManager.GetString("String3", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String30() As String
            Get
                Return ResourceManager.GetString("String30", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String31() As String
            Get
                Return ResourceManager.GetString("String31", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String32() As String
            Get
                Return ResourceManager.GetString("String32", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String33() As String
            Get
                Return ResourceManager.GetString("String33", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String34() As String
            Get
                Return ResourceManager.GetString("String34", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String35() As String
            Get
                Return ResourceManager.GetString("String35", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String36() As String
            Get
                Return ResourceManager.GetString("String36", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String37() As String
            Get
                Return ResourceManager.GetString("String37", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String38() As String
            Get
                Return ResourceManager.GetString("String38", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String39() As String
            Get
                Return ResourceManager.GetString("String39", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String4() As String
            Get
                Return ResourceManager.GetString("String4", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String40() As String
            Get
                Return ResourceManager.GetString("String40", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String41() As String
            Get
                Return ResourceManager.GetString("String41", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String42() As String
            Get
                Return ResourceManager.GetString("String42", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String43() As String
            Get
                Return ResourceManager.GetString("String43", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String44() As String
            Get
                Return ResourceManager.GetString("String44", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String45() As String
            Get
                Return ResourceManager.GetString("String45", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String46() As String
            Get
                Return ResourceManager.GetString("String46", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String47() As String
            Get
                Return ResourceManager.GetString("String47", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String48() As String
            Get
                Return ResourceManager.GetString("String48", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String49() As String
            Get
                Return ResourceManager.GetString("String49", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String5() As String
            Get
                Return ResourceManager.GetString("String5", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String51() As String
            Get
                Return ResourceManager.GetString("String51", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String52() As String
            Get
                Return ResourceManager.GetString("String52", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String53() As String
            Get
                Return ResourceManager.GetString("String53", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String6() As String
            Get
                Return ResourceManager.GetString("String6", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String7() As String
            Get
                Return ResourceManager.GetString("String7", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String8() As String
            Get
                Return ResourceManager.GetString("String8", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String82() As String
            Get
                Return ResourceManager.GetString("String82", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String83() As String
            Get
                Return ResourceManager.GetString("String83", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String84() As String
            Get
                Return ResourceManager.GetString("String84", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String85() As String
            Get
                Return ResourceManager.GetString("String85", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String86() As String
            Get
                Return ResourceManager.GetString("String86", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String87() As String
            Get
                Return ResourceManager.GetString("String87", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String88() As String
            Get
                Return ResourceManager.GetString("String88", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property String9() As String
            Get
                Return ResourceManager.GetString("String9", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
