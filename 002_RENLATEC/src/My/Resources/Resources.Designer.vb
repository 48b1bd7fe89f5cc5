Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("RENLATEC.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property A_M00() As String
            Get
                Return ResourceManager.GetString("A_M00", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property A_M01() As String
            Get
                Return ResourceManager.GetString("A_M01", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Alarm_msg000() As String
            Get
                Return ResourceManager.GetString("Alarm_msg000", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Alarm_msg001() As String
            Get
                Return ResourceManager.GetString("Alarm_msg001", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property btnmsg000() As String
            Get
                Return ResourceManager.GetString("btnmsg000", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property btnmsg001() As String
            Get
                Return ResourceManager.GetString("btnmsg001", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property btnmsg002() As String
            Get
                Return ResourceManager.GetString("btnmsg002", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property btnmsg003() As String
            Get
                Return ResourceManager.GetString("btnmsg003", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property btnmsg004() As String
            Get
                Return ResourceManager.GetString("btnmsg004", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property btnmsg005() As String
            Get
                Return ResourceManager.GetString("btnmsg005", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property btnmsg006() As String
            Get
                Return ResourceManager.GetString("btnmsg006", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Com_data_0() As String
            Get
                Return ResourceManager.GetString("Com_data_0", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Com_data_1() As String
            Get
                Return ResourceManager.GetString("Com_data_1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Com_data_2() As String
            Get
                Return ResourceManager.GetString("Com_data_2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Com_msg_000() As String
            Get
                Return ResourceManager.GetString("Com_msg_000", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Com_msg_001() As String
            Get
                Return ResourceManager.GetString("Com_msg_001", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Com_msg_002() As String
            Get
                Return ResourceManager.GetString("Com_msg_002", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Com_msg_003() As String
            Get
                Return ResourceManager.GetString("Com_msg_003", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Com_msg_004() As String
            Get
                Return ResourceManager.GetString("Com_msg_004", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Com_msg_005() As String
            Get
                Return ResourceManager.GetString("Com_msg_005", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Com_msg_006() As String
            Get
                Return ResourceManager.GetString("Com_msg_006", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Com_msg_007() As String
            Get
                Return ResourceManager.GetString("Com_msg_007", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Com_msg_008() As String
            Get
                Return ResourceManager.GetString("Com_msg_008", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Com_msg_009() As String
            Get
                Return ResourceManager.GetString("Com_msg_009", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Com_send_00() As String
            Get
                Return ResourceManager.GetString("Com_send_00", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Com_send_01() As String
            Get
                Return ResourceManager.GetString("Com_send_01", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Com_send_02() As String
            Get
                Return ResourceManager.GetString("Com_send_02", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Com_send_03() As String
            Get
                Return ResourceManager.GetString("Com_send_03", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Com_send_04() As String
            Get
                Return ResourceManager.GetString("Com_send_04", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Com_send_05() As String
            Get
                Return ResourceManager.GetString("Com_send_05", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Com_send_06() As String
            Get
                Return ResourceManager.GetString("Com_send_06", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Com_send_07() As String
            Get
                Return ResourceManager.GetString("Com_send_07", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Com_send_08() As String
            Get
                Return ResourceManager.GetString("Com_send_08", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Com_send_09() As String
            Get
                Return ResourceManager.GetString("Com_send_09", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Com_send_10() As String
            Get
                Return ResourceManager.GetString("Com_send_10", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Com_send_11() As String
            Get
                Return ResourceManager.GetString("Com_send_11", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Com_send_12() As String
            Get
                Return ResourceManager.GetString("Com_send_12", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Com_speed_0() As String
            Get
                Return ResourceManager.GetString("Com_speed_0", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Com_speed_1() As String
            Get
                Return ResourceManager.GetString("Com_speed_1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Com_speed_2() As String
            Get
                Return ResourceManager.GetString("Com_speed_2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Com_stop_0() As String
            Get
                Return ResourceManager.GetString("Com_stop_0", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Com_stop_1() As String
            Get
                Return ResourceManager.GetString("Com_stop_1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Com_tout_00() As String
            Get
                Return ResourceManager.GetString("Com_tout_00", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Com_tout_01() As String
            Get
                Return ResourceManager.GetString("Com_tout_01", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Com_tout_02() As String
            Get
                Return ResourceManager.GetString("Com_tout_02", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Com_tout_03() As String
            Get
                Return ResourceManager.GetString("Com_tout_03", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Com_tout_04() As String
            Get
                Return ResourceManager.GetString("Com_tout_04", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Com_tout_05() As String
            Get
                Return ResourceManager.GetString("Com_tout_05", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Com_tout_06() As String
            Get
                Return ResourceManager.GetString("Com_tout_06", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Com_tout_07() As String
            Get
                Return ResourceManager.GetString("Com_tout_07", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Com_tout_08() As String
            Get
                Return ResourceManager.GetString("Com_tout_08", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Com_tout_09() As String
            Get
                Return ResourceManager.GetString("Com_tout_09", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Com_tout_10() As String
            Get
                Return ResourceManager.GetString("Com_tout_10", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Com_tout_11() As String
            Get
                Return ResourceManager.GetString("Com_tout_11", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Com_tout_12() As String
            Get
                Return ResourceManager.GetString("Com_tout_12", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Com_tout_13() As String
            Get
                Return ResourceManager.GetString("Com_tout_13", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CommBox000() As String
            Get
                Return ResourceManager.GetString("CommBox000", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CommTxt000() As String
            Get
                Return ResourceManager.GetString("CommTxt000", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CommTxt001() As String
            Get
                Return ResourceManager.GetString("CommTxt001", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CommTxt002() As String
            Get
                Return ResourceManager.GetString("CommTxt002", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CommTxt003() As String
            Get
                Return ResourceManager.GetString("CommTxt003", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CommTxt004() As String
            Get
                Return ResourceManager.GetString("CommTxt004", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CommTxt005() As String
            Get
                Return ResourceManager.GetString("CommTxt005", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CommTxt006() As String
            Get
                Return ResourceManager.GetString("CommTxt006", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CommTxt007() As String
            Get
                Return ResourceManager.GetString("CommTxt007", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CommTxt008() As String
            Get
                Return ResourceManager.GetString("CommTxt008", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CommTxt009() As String
            Get
                Return ResourceManager.GetString("CommTxt009", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CommTxt010() As String
            Get
                Return ResourceManager.GetString("CommTxt010", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DP_Point_00() As String
            Get
                Return ResourceManager.GetString("DP_Point_00", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DP_Point_01() As String
            Get
                Return ResourceManager.GetString("DP_Point_01", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DP_Point_02() As String
            Get
                Return ResourceManager.GetString("DP_Point_02", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DP_Point_03() As String
            Get
                Return ResourceManager.GetString("DP_Point_03", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DP_Point_04() As String
            Get
                Return ResourceManager.GetString("DP_Point_04", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DP_Point_05() As String
            Get
                Return ResourceManager.GetString("DP_Point_05", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DP_Point_06() As String
            Get
                Return ResourceManager.GetString("DP_Point_06", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DP_Point_07() As String
            Get
                Return ResourceManager.GetString("DP_Point_07", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DP_Point_08() As String
            Get
                Return ResourceManager.GetString("DP_Point_08", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DP_Point_09() As String
            Get
                Return ResourceManager.GetString("DP_Point_09", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DP_Point_10() As String
            Get
                Return ResourceManager.GetString("DP_Point_10", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Graph_msg000() As String
            Get
                Return ResourceManager.GetString("Graph_msg000", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Graph_msg001() As String
            Get
                Return ResourceManager.GetString("Graph_msg001", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property H_C00() As String
            Get
                Return ResourceManager.GetString("H_C00", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property H_C01() As String
            Get
                Return ResourceManager.GetString("H_C01", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_DC00() As String
            Get
                Return ResourceManager.GetString("In_DC00", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_DC01() As String
            Get
                Return ResourceManager.GetString("In_DC01", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_DC02() As String
            Get
                Return ResourceManager.GetString("In_DC02", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_DC03() As String
            Get
                Return ResourceManager.GetString("In_DC03", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_DC04() As String
            Get
                Return ResourceManager.GetString("In_DC04", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_DC05() As String
            Get
                Return ResourceManager.GetString("In_DC05", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_DC06() As String
            Get
                Return ResourceManager.GetString("In_DC06", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_DC07() As String
            Get
                Return ResourceManager.GetString("In_DC07", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_DC08() As String
            Get
                Return ResourceManager.GetString("In_DC08", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_DC09() As String
            Get
                Return ResourceManager.GetString("In_DC09", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_DC10() As String
            Get
                Return ResourceManager.GetString("In_DC10", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_DC11() As String
            Get
                Return ResourceManager.GetString("In_DC11", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_DC12() As String
            Get
                Return ResourceManager.GetString("In_DC12", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_DC13() As String
            Get
                Return ResourceManager.GetString("In_DC13", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_DC14() As String
            Get
                Return ResourceManager.GetString("In_DC14", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_DC15() As String
            Get
                Return ResourceManager.GetString("In_DC15", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_DC16() As String
            Get
                Return ResourceManager.GetString("In_DC16", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_DC17() As String
            Get
                Return ResourceManager.GetString("In_DC17", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_DC18() As String
            Get
                Return ResourceManager.GetString("In_DC18", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_DC19() As String
            Get
                Return ResourceManager.GetString("In_DC19", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_RTD_C00() As String
            Get
                Return ResourceManager.GetString("In_RTD_C00", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_RTD_C01() As String
            Get
                Return ResourceManager.GetString("In_RTD_C01", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_RTD_C02() As String
            Get
                Return ResourceManager.GetString("In_RTD_C02", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_RTD_C03() As String
            Get
                Return ResourceManager.GetString("In_RTD_C03", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_RTD_C04() As String
            Get
                Return ResourceManager.GetString("In_RTD_C04", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_RTD_C05() As String
            Get
                Return ResourceManager.GetString("In_RTD_C05", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_RTD_F00() As String
            Get
                Return ResourceManager.GetString("In_RTD_F00", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_RTD_F01() As String
            Get
                Return ResourceManager.GetString("In_RTD_F01", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_RTD_F02() As String
            Get
                Return ResourceManager.GetString("In_RTD_F02", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_RTD_F03() As String
            Get
                Return ResourceManager.GetString("In_RTD_F03", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_RTD_F04() As String
            Get
                Return ResourceManager.GetString("In_RTD_F04", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_RTD_F05() As String
            Get
                Return ResourceManager.GetString("In_RTD_F05", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_TC_C00() As String
            Get
                Return ResourceManager.GetString("In_TC_C00", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_TC_C01() As String
            Get
                Return ResourceManager.GetString("In_TC_C01", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_TC_C02() As String
            Get
                Return ResourceManager.GetString("In_TC_C02", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_TC_C03() As String
            Get
                Return ResourceManager.GetString("In_TC_C03", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_TC_C04() As String
            Get
                Return ResourceManager.GetString("In_TC_C04", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_TC_C05() As String
            Get
                Return ResourceManager.GetString("In_TC_C05", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_TC_C06() As String
            Get
                Return ResourceManager.GetString("In_TC_C06", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_TC_C07() As String
            Get
                Return ResourceManager.GetString("In_TC_C07", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_TC_C08() As String
            Get
                Return ResourceManager.GetString("In_TC_C08", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_TC_C09() As String
            Get
                Return ResourceManager.GetString("In_TC_C09", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_TC_C10() As String
            Get
                Return ResourceManager.GetString("In_TC_C10", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_TC_C11() As String
            Get
                Return ResourceManager.GetString("In_TC_C11", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_TC_C12() As String
            Get
                Return ResourceManager.GetString("In_TC_C12", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_TC_C13() As String
            Get
                Return ResourceManager.GetString("In_TC_C13", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_TC_C14() As String
            Get
                Return ResourceManager.GetString("In_TC_C14", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_TC_C15() As String
            Get
                Return ResourceManager.GetString("In_TC_C15", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_TC_C16() As String
            Get
                Return ResourceManager.GetString("In_TC_C16", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_TC_C17() As String
            Get
                Return ResourceManager.GetString("In_TC_C17", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_TC_C18() As String
            Get
                Return ResourceManager.GetString("In_TC_C18", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_TC_C19() As String
            Get
                Return ResourceManager.GetString("In_TC_C19", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_TC_C20() As String
            Get
                Return ResourceManager.GetString("In_TC_C20", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_TC_F00() As String
            Get
                Return ResourceManager.GetString("In_TC_F00", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_TC_F01() As String
            Get
                Return ResourceManager.GetString("In_TC_F01", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_TC_F02() As String
            Get
                Return ResourceManager.GetString("In_TC_F02", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_TC_F03() As String
            Get
                Return ResourceManager.GetString("In_TC_F03", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_TC_F04() As String
            Get
                Return ResourceManager.GetString("In_TC_F04", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_TC_F05() As String
            Get
                Return ResourceManager.GetString("In_TC_F05", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_TC_F06() As String
            Get
                Return ResourceManager.GetString("In_TC_F06", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_TC_F07() As String
            Get
                Return ResourceManager.GetString("In_TC_F07", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_TC_F08() As String
            Get
                Return ResourceManager.GetString("In_TC_F08", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_TC_F09() As String
            Get
                Return ResourceManager.GetString("In_TC_F09", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_TC_F10() As String
            Get
                Return ResourceManager.GetString("In_TC_F10", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_TC_F11() As String
            Get
                Return ResourceManager.GetString("In_TC_F11", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_TC_F12() As String
            Get
                Return ResourceManager.GetString("In_TC_F12", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_TC_F13() As String
            Get
                Return ResourceManager.GetString("In_TC_F13", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_TC_F14() As String
            Get
                Return ResourceManager.GetString("In_TC_F14", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_TC_F15() As String
            Get
                Return ResourceManager.GetString("In_TC_F15", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_TC_F16() As String
            Get
                Return ResourceManager.GetString("In_TC_F16", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_TC_F17() As String
            Get
                Return ResourceManager.GetString("In_TC_F17", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_TC_F18() As String
            Get
                Return ResourceManager.GetString("In_TC_F18", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_TC_F19() As String
            Get
                Return ResourceManager.GetString("In_TC_F19", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property In_TC_F20() As String
            Get
                Return ResourceManager.GetString("In_TC_F20", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_000() As String
            Get
                Return ResourceManager.GetString("Item_000", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_001() As String
            Get
                Return ResourceManager.GetString("Item_001", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_002() As String
            Get
                Return ResourceManager.GetString("Item_002", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_003() As String
            Get
                Return ResourceManager.GetString("Item_003", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_004() As String
            Get
                Return ResourceManager.GetString("Item_004", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_005() As String
            Get
                Return ResourceManager.GetString("Item_005", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_006() As String
            Get
                Return ResourceManager.GetString("Item_006", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_007() As String
            Get
                Return ResourceManager.GetString("Item_007", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_008() As String
            Get
                Return ResourceManager.GetString("Item_008", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_009() As String
            Get
                Return ResourceManager.GetString("Item_009", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_010() As String
            Get
                Return ResourceManager.GetString("Item_010", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_011() As String
            Get
                Return ResourceManager.GetString("Item_011", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_012() As String
            Get
                Return ResourceManager.GetString("Item_012", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_013() As String
            Get
                Return ResourceManager.GetString("Item_013", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_014() As String
            Get
                Return ResourceManager.GetString("Item_014", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_015() As String
            Get
                Return ResourceManager.GetString("Item_015", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_016() As String
            Get
                Return ResourceManager.GetString("Item_016", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_017() As String
            Get
                Return ResourceManager.GetString("Item_017", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_018() As String
            Get
                Return ResourceManager.GetString("Item_018", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_019() As String
            Get
                Return ResourceManager.GetString("Item_019", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_020() As String
            Get
                Return ResourceManager.GetString("Item_020", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_021() As String
            Get
                Return ResourceManager.GetString("Item_021", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_022() As String
            Get
                Return ResourceManager.GetString("Item_022", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_023() As String
            Get
                Return ResourceManager.GetString("Item_023", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_024() As String
            Get
                Return ResourceManager.GetString("Item_024", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_025() As String
            Get
                Return ResourceManager.GetString("Item_025", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_026() As String
            Get
                Return ResourceManager.GetString("Item_026", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_027() As String
            Get
                Return ResourceManager.GetString("Item_027", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_028() As String
            Get
                Return ResourceManager.GetString("Item_028", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_029() As String
            Get
                Return ResourceManager.GetString("Item_029", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_030() As String
            Get
                Return ResourceManager.GetString("Item_030", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_031() As String
            Get
                Return ResourceManager.GetString("Item_031", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_032() As String
            Get
                Return ResourceManager.GetString("Item_032", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_033() As String
            Get
                Return ResourceManager.GetString("Item_033", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_034() As String
            Get
                Return ResourceManager.GetString("Item_034", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_035() As String
            Get
                Return ResourceManager.GetString("Item_035", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_036() As String
            Get
                Return ResourceManager.GetString("Item_036", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_037() As String
            Get
                Return ResourceManager.GetString("Item_037", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_038() As String
            Get
                Return ResourceManager.GetString("Item_038", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_039() As String
            Get
                Return ResourceManager.GetString("Item_039", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_040() As String
            Get
                Return ResourceManager.GetString("Item_040", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_041() As String
            Get
                Return ResourceManager.GetString("Item_041", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_042() As String
            Get
                Return ResourceManager.GetString("Item_042", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_043() As String
            Get
                Return ResourceManager.GetString("Item_043", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_044() As String
            Get
                Return ResourceManager.GetString("Item_044", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_045() As String
            Get
                Return ResourceManager.GetString("Item_045", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_046() As String
            Get
                Return ResourceManager.GetString("Item_046", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_047() As String
            Get
                Return ResourceManager.GetString("Item_047", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_048() As String
            Get
                Return ResourceManager.GetString("Item_048", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_049() As String
            Get
                Return ResourceManager.GetString("Item_049", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_050() As String
            Get
                Return ResourceManager.GetString("Item_050", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_051() As String
            Get
                Return ResourceManager.GetString("Item_051", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_052() As String
            Get
                Return ResourceManager.GetString("Item_052", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_053() As String
            Get
                Return ResourceManager.GetString("Item_053", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_054() As String
            Get
                Return ResourceManager.GetString("Item_054", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_055() As String
            Get
                Return ResourceManager.GetString("Item_055", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_056() As String
            Get
                Return ResourceManager.GetString("Item_056", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_057() As String
            Get
                Return ResourceManager.GetString("Item_057", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_058() As String
            Get
                Return ResourceManager.GetString("Item_058", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_059() As String
            Get
                Return ResourceManager.GetString("Item_059", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_060() As String
            Get
                Return ResourceManager.GetString("Item_060", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_061() As String
            Get
                Return ResourceManager.GetString("Item_061", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_062() As String
            Get
                Return ResourceManager.GetString("Item_062", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_063() As String
            Get
                Return ResourceManager.GetString("Item_063", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_064() As String
            Get
                Return ResourceManager.GetString("Item_064", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_065() As String
            Get
                Return ResourceManager.GetString("Item_065", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_066() As String
            Get
                Return ResourceManager.GetString("Item_066", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_067() As String
            Get
                Return ResourceManager.GetString("Item_067", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_068() As String
            Get
                Return ResourceManager.GetString("Item_068", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_069() As String
            Get
                Return ResourceManager.GetString("Item_069", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_070() As String
            Get
                Return ResourceManager.GetString("Item_070", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_071() As String
            Get
                Return ResourceManager.GetString("Item_071", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_072() As String
            Get
                Return ResourceManager.GetString("Item_072", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_073() As String
            Get
                Return ResourceManager.GetString("Item_073", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_074() As String
            Get
                Return ResourceManager.GetString("Item_074", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_075() As String
            Get
                Return ResourceManager.GetString("Item_075", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_076() As String
            Get
                Return ResourceManager.GetString("Item_076", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_077() As String
            Get
                Return ResourceManager.GetString("Item_077", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_078() As String
            Get
                Return ResourceManager.GetString("Item_078", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_079() As String
            Get
                Return ResourceManager.GetString("Item_079", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_080() As String
            Get
                Return ResourceManager.GetString("Item_080", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_081() As String
            Get
                Return ResourceManager.GetString("Item_081", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_082() As String
            Get
                Return ResourceManager.GetString("Item_082", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_083() As String
            Get
                Return ResourceManager.GetString("Item_083", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_084() As String
            Get
                Return ResourceManager.GetString("Item_084", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_085() As String
            Get
                Return ResourceManager.GetString("Item_085", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_086() As String
            Get
                Return ResourceManager.GetString("Item_086", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_087() As String
            Get
                Return ResourceManager.GetString("Item_087", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_088() As String
            Get
                Return ResourceManager.GetString("Item_088", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_089() As String
            Get
                Return ResourceManager.GetString("Item_089", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_090() As String
            Get
                Return ResourceManager.GetString("Item_090", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_091() As String
            Get
                Return ResourceManager.GetString("Item_091", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_092() As String
            Get
                Return ResourceManager.GetString("Item_092", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_093() As String
            Get
                Return ResourceManager.GetString("Item_093", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_094() As String
            Get
                Return ResourceManager.GetString("Item_094", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_095() As String
            Get
                Return ResourceManager.GetString("Item_095", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_096() As String
            Get
                Return ResourceManager.GetString("Item_096", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_097() As String
            Get
                Return ResourceManager.GetString("Item_097", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_098() As String
            Get
                Return ResourceManager.GetString("Item_098", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_099() As String
            Get
                Return ResourceManager.GetString("Item_099", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_100() As String
            Get
                Return ResourceManager.GetString("Item_100", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_101() As String
            Get
                Return ResourceManager.GetString("Item_101", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_102() As String
            Get
                Return ResourceManager.GetString("Item_102", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_103() As String
            Get
                Return ResourceManager.GetString("Item_103", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Model_Check00() As String
            Get
                Return ResourceManager.GetString("Model_Check00", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Model_Check01() As String
            Get
                Return ResourceManager.GetString("Model_Check01", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Model_Check02() As String
            Get
                Return ResourceManager.GetString("Model_Check02", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg001() As String
            Get
                Return ResourceManager.GetString("msg001", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg002() As String
            Get
                Return ResourceManager.GetString("msg002", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg003() As String
            Get
                Return ResourceManager.GetString("msg003", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg004() As String
            Get
                Return ResourceManager.GetString("msg004", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg005() As String
            Get
                Return ResourceManager.GetString("msg005", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg006() As String
            Get
                Return ResourceManager.GetString("msg006", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg007() As String
            Get
                Return ResourceManager.GetString("msg007", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg008() As String
            Get
                Return ResourceManager.GetString("msg008", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg009() As String
            Get
                Return ResourceManager.GetString("msg009", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg010() As String
            Get
                Return ResourceManager.GetString("msg010", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg011() As String
            Get
                Return ResourceManager.GetString("msg011", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg012() As String
            Get
                Return ResourceManager.GetString("msg012", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg013() As String
            Get
                Return ResourceManager.GetString("msg013", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg014() As String
            Get
                Return ResourceManager.GetString("msg014", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg015() As String
            Get
                Return ResourceManager.GetString("msg015", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg016() As String
            Get
                Return ResourceManager.GetString("msg016", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg017() As String
            Get
                Return ResourceManager.GetString("msg017", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg018() As String
            Get
                Return ResourceManager.GetString("msg018", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg019() As String
            Get
                Return ResourceManager.GetString("msg019", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg020() As String
            Get
                Return ResourceManager.GetString("msg020", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg021() As String
            Get
                Return ResourceManager.GetString("msg021", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg022() As String
            Get
                Return ResourceManager.GetString("msg022", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg023() As String
            Get
                Return ResourceManager.GetString("msg023", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg024() As String
            Get
                Return ResourceManager.GetString("msg024", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg025() As String
            Get
                Return ResourceManager.GetString("msg025", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg026() As String
            Get
                Return ResourceManager.GetString("msg026", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg027() As String
            Get
                Return ResourceManager.GetString("msg027", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg028() As String
            Get
                Return ResourceManager.GetString("msg028", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg029() As String
            Get
                Return ResourceManager.GetString("msg029", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg030() As String
            Get
                Return ResourceManager.GetString("msg030", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg031() As String
            Get
                Return ResourceManager.GetString("msg031", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg032() As String
            Get
                Return ResourceManager.GetString("msg032", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg033() As String
            Get
                Return ResourceManager.GetString("msg033", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg034() As String
            Get
                Return ResourceManager.GetString("msg034", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg035() As String
            Get
                Return ResourceManager.GetString("msg035", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg036() As String
            Get
                Return ResourceManager.GetString("msg036", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg037() As String
            Get
                Return ResourceManager.GetString("msg037", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg038() As String
            Get
                Return ResourceManager.GetString("msg038", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg039() As String
            Get
                Return ResourceManager.GetString("msg039", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg040() As String
            Get
                Return ResourceManager.GetString("msg040", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg041() As String
            Get
                Return ResourceManager.GetString("msg041", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg042() As String
            Get
                Return ResourceManager.GetString("msg042", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg043() As String
            Get
                Return ResourceManager.GetString("msg043", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg044() As String
            Get
                Return ResourceManager.GetString("msg044", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg045() As String
            Get
                Return ResourceManager.GetString("msg045", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg046() As String
            Get
                Return ResourceManager.GetString("msg046", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg047() As String
            Get
                Return ResourceManager.GetString("msg047", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg048() As String
            Get
                Return ResourceManager.GetString("msg048", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg049() As String
            Get
                Return ResourceManager.GetString("msg049", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg050() As String
            Get
                Return ResourceManager.GetString("msg050", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg051() As String
            Get
                Return ResourceManager.GetString("msg051", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg052() As String
            Get
                Return ResourceManager.GetString("msg052", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg053() As String
            Get
                Return ResourceManager.GetString("msg053", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg054() As String
            Get
                Return ResourceManager.GetString("msg054", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg055() As String
            Get
                Return ResourceManager.GetString("msg055", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg056() As String
            Get
                Return ResourceManager.GetString("msg056", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg057() As String
            Get
                Return ResourceManager.GetString("msg057", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg058() As String
            Get
                Return ResourceManager.GetString("msg058", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg059() As String
            Get
                Return ResourceManager.GetString("msg059", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg060() As String
            Get
                Return ResourceManager.GetString("msg060", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg061() As String
            Get
                Return ResourceManager.GetString("msg061", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox000() As String
            Get
                Return ResourceManager.GetString("msgbox000", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox001() As String
            Get
                Return ResourceManager.GetString("msgbox001", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox002() As String
            Get
                Return ResourceManager.GetString("msgbox002", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox003() As String
            Get
                Return ResourceManager.GetString("msgbox003", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox004() As String
            Get
                Return ResourceManager.GetString("msgbox004", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox005() As String
            Get
                Return ResourceManager.GetString("msgbox005", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox006() As String
            Get
                Return ResourceManager.GetString("msgbox006", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox007() As String
            Get
                Return ResourceManager.GetString("msgbox007", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox008() As String
            Get
                Return ResourceManager.GetString("msgbox008", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox009() As String
            Get
                Return ResourceManager.GetString("msgbox009", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox010() As String
            Get
                Return ResourceManager.GetString("msgbox010", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox011() As String
            Get
                Return ResourceManager.GetString("msgbox011", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox012() As String
            Get
                Return ResourceManager.GetString("msgbox012", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox013() As String
            Get
                Return ResourceManager.GetString("msgbox013", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox014() As String
            Get
                Return ResourceManager.GetString("msgbox014", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox015() As String
            Get
                Return ResourceManager.GetString("msgbox015", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox016() As String
            Get
                Return ResourceManager.GetString("msgbox016", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox017() As String
            Get
                Return ResourceManager.GetString("msgbox017", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox018() As String
            Get
                Return ResourceManager.GetString("msgbox018", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox019() As String
            Get
                Return ResourceManager.GetString("msgbox019", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox020() As String
            Get
                Return ResourceManager.GetString("msgbox020", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox021() As String
            Get
                Return ResourceManager.GetString("msgbox021", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox022() As String
            Get
                Return ResourceManager.GetString("msgbox022", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox023() As String
            Get
                Return ResourceManager.GetString("msgbox023", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox024() As String
            Get
                Return ResourceManager.GetString("msgbox024", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox025() As String
            Get
                Return ResourceManager.GetString("msgbox025", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox026() As String
            Get
                Return ResourceManager.GetString("msgbox026", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox027() As String
            Get
                Return ResourceManager.GetString("msgbox027", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox028() As String
            Get
                Return ResourceManager.GetString("msgbox028", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox029() As String
            Get
                Return ResourceManager.GetString("msgbox029", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox030() As String
            Get
                Return ResourceManager.GetString("msgbox030", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox031() As String
            Get
                Return ResourceManager.GetString("msgbox031", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox032() As String
            Get
                Return ResourceManager.GetString("msgbox032", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox033() As String
            Get
                Return ResourceManager.GetString("msgbox033", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox034() As String
            Get
                Return ResourceManager.GetString("msgbox034", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox035() As String
            Get
                Return ResourceManager.GetString("msgbox035", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox036() As String
            Get
                Return ResourceManager.GetString("msgbox036", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox037() As String
            Get
                Return ResourceManager.GetString("msgbox037", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox038() As String
            Get
                Return ResourceManager.GetString("msgbox038", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox039() As String
            Get
                Return ResourceManager.GetString("msgbox039", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox040() As String
            Get
                Return ResourceManager.GetString("msgbox040", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox041() As String
            Get
                Return ResourceManager.GetString("msgbox041", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox042() As String
            Get
                Return ResourceManager.GetString("msgbox042", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox043() As String
            Get
                Return ResourceManager.GetString("msgbox043", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox044() As String
            Get
                Return ResourceManager.GetString("msgbox044", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox045() As String
            Get
                Return ResourceManager.GetString("msgbox045", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox046() As String
            Get
                Return ResourceManager.GetString("msgbox046", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox047() As String
            Get
                Return ResourceManager.GetString("msgbox047", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox048() As String
            Get
                Return ResourceManager.GetString("msgbox048", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox049() As String
            Get
                Return ResourceManager.GetString("msgbox049", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox050() As String
            Get
                Return ResourceManager.GetString("msgbox050", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgbox051() As String
            Get
                Return ResourceManager.GetString("msgbox051", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property None00() As String
            Get
                Return ResourceManager.GetString("None00", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Out_DC00() As String
            Get
                Return ResourceManager.GetString("Out_DC00", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Out_DC01() As String
            Get
                Return ResourceManager.GetString("Out_DC01", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Out_DC02() As String
            Get
                Return ResourceManager.GetString("Out_DC02", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Out_DC03() As String
            Get
                Return ResourceManager.GetString("Out_DC03", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Out_DC04() As String
            Get
                Return ResourceManager.GetString("Out_DC04", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Out_DC05() As String
            Get
                Return ResourceManager.GetString("Out_DC05", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Out_DC06() As String
            Get
                Return ResourceManager.GetString("Out_DC06", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Out_DC07() As String
            Get
                Return ResourceManager.GetString("Out_DC07", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Out_DC08() As String
            Get
                Return ResourceManager.GetString("Out_DC08", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Out_DC09() As String
            Get
                Return ResourceManager.GetString("Out_DC09", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Out_DC10() As String
            Get
                Return ResourceManager.GetString("Out_DC10", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Out_DC11() As String
            Get
                Return ResourceManager.GetString("Out_DC11", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Report_msg000() As String
            Get
                Return ResourceManager.GetString("Report_msg000", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Report_msg001() As String
            Get
                Return ResourceManager.GetString("Report_msg001", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Report_msg002() As String
            Get
                Return ResourceManager.GetString("Report_msg002", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Report_msg003() As String
            Get
                Return ResourceManager.GetString("Report_msg003", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Report_msg004() As String
            Get
                Return ResourceManager.GetString("Report_msg004", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Report_msg005() As String
            Get
                Return ResourceManager.GetString("Report_msg005", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Report_msg006() As String
            Get
                Return ResourceManager.GetString("Report_msg006", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Report_msg007() As String
            Get
                Return ResourceManager.GetString("Report_msg007", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Report_msg008() As String
            Get
                Return ResourceManager.GetString("Report_msg008", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Report_msg009() As String
            Get
                Return ResourceManager.GetString("Report_msg009", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Report_msg010() As String
            Get
                Return ResourceManager.GetString("Report_msg010", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Report_msg011() As String
            Get
                Return ResourceManager.GetString("Report_msg011", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Report_msg012() As String
            Get
                Return ResourceManager.GetString("Report_msg012", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Report_msg013() As String
            Get
                Return ResourceManager.GetString("Report_msg013", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Report_msg014() As String
            Get
                Return ResourceManager.GetString("Report_msg014", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Report_msg015() As String
            Get
                Return ResourceManager.GetString("Report_msg015", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Report_msg016() As String
            Get
                Return ResourceManager.GetString("Report_msg016", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Report_msg017() As String
            Get
                Return ResourceManager.GetString("Report_msg017", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Report_msg018() As String
            Get
                Return ResourceManager.GetString("Report_msg018", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Report_msg019() As String
            Get
                Return ResourceManager.GetString("Report_msg019", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Report_msg020() As String
            Get
                Return ResourceManager.GetString("Report_msg020", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Report_msg021() As String
            Get
                Return ResourceManager.GetString("Report_msg021", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Report_msg022() As String
            Get
                Return ResourceManager.GetString("Report_msg022", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Report_msg023() As String
            Get
                Return ResourceManager.GetString("Report_msg023", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Report_msg024() As String
            Get
                Return ResourceManager.GetString("Report_msg024", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Report_msg025() As String
            Get
                Return ResourceManager.GetString("Report_msg025", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Report_msg026() As String
            Get
                Return ResourceManager.GetString("Report_msg026", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Report_msg027() As String
            Get
                Return ResourceManager.GetString("Report_msg027", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Report_msg028() As String
            Get
                Return ResourceManager.GetString("Report_msg028", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Report_msg029() As String
            Get
                Return ResourceManager.GetString("Report_msg029", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Report_msg030() As String
            Get
                Return ResourceManager.GetString("Report_msg030", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Tani_00() As String
            Get
                Return ResourceManager.GetString("Tani_00", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Tani_01() As String
            Get
                Return ResourceManager.GetString("Tani_01", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Tani_02() As String
            Get
                Return ResourceManager.GetString("Tani_02", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Tani_03() As String
            Get
                Return ResourceManager.GetString("Tani_03", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property typemsg000() As String
            Get
                Return ResourceManager.GetString("typemsg000", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property typemsg001() As String
            Get
                Return ResourceManager.GetString("typemsg001", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property typemsg002() As String
            Get
                Return ResourceManager.GetString("typemsg002", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property typemsg003() As String
            Get
                Return ResourceManager.GetString("typemsg003", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property typemsg004() As String
            Get
                Return ResourceManager.GetString("typemsg004", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property typemsg005() As String
            Get
                Return ResourceManager.GetString("typemsg005", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property typemsg006() As String
            Get
                Return ResourceManager.GetString("typemsg006", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property typemsg007() As String
            Get
                Return ResourceManager.GetString("typemsg007", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property typemsg008() As String
            Get
                Return ResourceManager.GetString("typemsg008", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property typemsg009() As String
            Get
                Return ResourceManager.GetString("typemsg009", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property typemsg010() As String
            Get
                Return ResourceManager.GetString("typemsg010", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property typemsg011() As String
            Get
                Return ResourceManager.GetString("typemsg011", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property typemsg012() As String
            Get
                Return ResourceManager.GetString("typemsg012", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property typemsg013() As String
            Get
                Return ResourceManager.GetString("typemsg013", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property typemsg014() As String
            Get
                Return ResourceManager.GetString("typemsg014", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property typemsg015() As String
            Get
                Return ResourceManager.GetString("typemsg015", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property typemsg016() As String
            Get
                Return ResourceManager.GetString("typemsg016", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property typemsg017() As String
            Get
                Return ResourceManager.GetString("typemsg017", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property typemsg018() As String
            Get
                Return ResourceManager.GetString("typemsg018", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property typemsg019() As String
            Get
                Return ResourceManager.GetString("typemsg019", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property typemsg020() As String
            Get
                Return ResourceManager.GetString("typemsg020", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
