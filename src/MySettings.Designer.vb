Option Strict On
Option Explicit On



<Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "16.8.1.0"),  _
 Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
Partial Friend NotInheritable Class MySettings
    Inherits Global.System.Configuration.ApplicationSettingsBase
    
    Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
    
    Public Shared ReadOnly Property [Default]() As MySettings
        Get
            Return defaultInstance
        End Get
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property G1Count() As Integer
        Get
            Return CType(Me("G1Count"),Integer)
        End Get
        Set
            Me("G1Count") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Subject1")>  _
    Public Property Subject1() As String
        Get
            Return CType(Me("Subject1"),String)
        End Get
        Set
            Me("Subject1") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Subject2")>  _
    Public Property Subject2() As String
        Get
            Return CType(Me("Subject2"),String)
        End Get
        Set
            Me("Subject2") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Subject3")>  _
    Public Property Subject3() As String
        Get
            Return CType(Me("Subject3"),String)
        End Get
        Set
            Me("Subject3") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Subject4")>  _
    Public Property Subject4() As String
        Get
            Return CType(Me("Subject4"),String)
        End Get
        Set
            Me("Subject4") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Subject5")>  _
    Public Property Subject5() As String
        Get
            Return CType(Me("Subject5"),String)
        End Get
        Set
            Me("Subject5") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Subject6")>  _
    Public Property Subject6() As String
        Get
            Return CType(Me("Subject6"),String)
        End Get
        Set
            Me("Subject6") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Subject7")>  _
    Public Property Subject7() As String
        Get
            Return CType(Me("Subject7"),String)
        End Get
        Set
            Me("Subject7") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Subject8")>  _
    Public Property Subject8() As String
        Get
            Return CType(Me("Subject8"),String)
        End Get
        Set
            Me("Subject8") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Subject9")>  _
    Public Property Subject9() As String
        Get
            Return CType(Me("Subject9"),String)
        End Get
        Set
            Me("Subject9") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Subject10")>  _
    Public Property Subject10() As String
        Get
            Return CType(Me("Subject10"),String)
        End Get
        Set
            Me("Subject10") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Subject11")>  _
    Public Property Subject11() As String
        Get
            Return CType(Me("Subject11"),String)
        End Get
        Set
            Me("Subject11") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Subject12")>  _
    Public Property Subject12() As String
        Get
            Return CType(Me("Subject12"),String)
        End Get
        Set
            Me("Subject12") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property G2Count() As Integer
        Get
            Return CType(Me("G2Count"),Integer)
        End Get
        Set
            Me("G2Count") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Experimenter1")>  _
    Public Property Experimenter1() As String
        Get
            Return CType(Me("Experimenter1"),String)
        End Get
        Set
            Me("Experimenter1") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Experimenter2")>  _
    Public Property Experimenter2() As String
        Get
            Return CType(Me("Experimenter2"),String)
        End Get
        Set
            Me("Experimenter2") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Experimneter3")>  _
    Public Property Experimenter3() As String
        Get
            Return CType(Me("Experimenter3"),String)
        End Get
        Set
            Me("Experimenter3") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Location1")>  _
    Public Property Location1() As String
        Get
            Return CType(Me("Location1"),String)
        End Get
        Set
            Me("Location1") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Location2")>  _
    Public Property Location2() As String
        Get
            Return CType(Me("Location2"),String)
        End Get
        Set
            Me("Location2") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Location3")>  _
    Public Property Location3() As String
        Get
            Return CType(Me("Location3"),String)
        End Get
        Set
            Me("Location3") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Location4")>  _
    Public Property Location4() As String
        Get
            Return CType(Me("Location4"),String)
        End Get
        Set
            Me("Location4") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Location5")>  _
    Public Property Location5() As String
        Get
            Return CType(Me("Location5"),String)
        End Get
        Set
            Me("Location5") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property G3Count() As Integer
        Get
            Return CType(Me("G3Count"),Integer)
        End Get
        Set
            Me("G3Count") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("300")>  _
    Public Property Set_OneDot_Size() As String
        Get
            Return CType(Me("Set_OneDot_Size"),String)
        End Get
        Set
            Me("Set_OneDot_Size") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Black")>  _
    Public Property Set_OneDot_Color() As String
        Get
            Return CType(Me("Set_OneDot_Color"),String)
        End Get
        Set
            Me("Set_OneDot_Color") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("4")>  _
    Public Property Set_OneDot_TrialNum() As String
        Get
            Return CType(Me("Set_OneDot_TrialNum"),String)
        End Get
        Set
            Me("Set_OneDot_TrialNum") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("3000")>  _
    Public Property Set_OneDot_ITI() As Integer
        Get
            Return CType(Me("Set_OneDot_ITI"),Integer)
        End Get
        Set
            Me("Set_OneDot_ITI") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("300")>  _
    Public Property Set_TwoDot_Size() As String
        Get
            Return CType(Me("Set_TwoDot_Size"),String)
        End Get
        Set
            Me("Set_TwoDot_Size") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("4")>  _
    Public Property Set_TwoDot_TrialNum() As String
        Get
            Return CType(Me("Set_TwoDot_TrialNum"),String)
        End Get
        Set
            Me("Set_TwoDot_TrialNum") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("3000")>  _
    Public Property Set_TwoDot_ITI() As Integer
        Get
            Return CType(Me("Set_TwoDot_ITI"),Integer)
        End Get
        Set
            Me("Set_TwoDot_ITI") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("300")>  _
    Public Property Set_TwoNumDot_Size() As String
        Get
            Return CType(Me("Set_TwoNumDot_Size"),String)
        End Get
        Set
            Me("Set_TwoNumDot_Size") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("4")>  _
    Public Property Set_TwoNumDot_TrialNum() As String
        Get
            Return CType(Me("Set_TwoNumDot_TrialNum"),String)
        End Get
        Set
            Me("Set_TwoNumDot_TrialNum") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("3000")>  _
    Public Property Set_TwoNumDot_ITI() As Integer
        Get
            Return CType(Me("Set_TwoNumDot_ITI"),Integer)
        End Get
        Set
            Me("Set_TwoNumDot_ITI") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property Set_TwoNumDot_Timeout() As Integer
        Get
            Return CType(Me("Set_TwoNumDot_Timeout"),Integer)
        End Get
        Set
            Me("Set_TwoNumDot_Timeout") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("300")>  _
    Public Property Set_TwoColDot_Size() As String
        Get
            Return CType(Me("Set_TwoColDot_Size"),String)
        End Get
        Set
            Me("Set_TwoColDot_Size") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("4")>  _
    Public Property Set_TwoColDot_TrialNum() As String
        Get
            Return CType(Me("Set_TwoColDot_TrialNum"),String)
        End Get
        Set
            Me("Set_TwoColDot_TrialNum") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("3000")>  _
    Public Property Set_TwoColDot_ITI() As Integer
        Get
            Return CType(Me("Set_TwoColDot_ITI"),Integer)
        End Get
        Set
            Me("Set_TwoColDot_ITI") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property Set_TwoColDot_Timeout() As String
        Get
            Return CType(Me("Set_TwoColDot_Timeout"),String)
        End Get
        Set
            Me("Set_TwoColDot_Timeout") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("300")>  _
    Public Property Set_ThreeColDot_Size() As String
        Get
            Return CType(Me("Set_ThreeColDot_Size"),String)
        End Get
        Set
            Me("Set_ThreeColDot_Size") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("4")>  _
    Public Property Set_ThreeColDot_TrialNum() As String
        Get
            Return CType(Me("Set_ThreeColDot_TrialNum"),String)
        End Get
        Set
            Me("Set_ThreeColDot_TrialNum") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("3000")>  _
    Public Property Set_ThreeColDot_ITI() As Integer
        Get
            Return CType(Me("Set_ThreeColDot_ITI"),Integer)
        End Get
        Set
            Me("Set_ThreeColDot_ITI") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property Set_ThreeColDot_Timeout() As String
        Get
            Return CType(Me("Set_ThreeColDot_Timeout"),String)
        End Get
        Set
            Me("Set_ThreeColDot_Timeout") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property G4Count() As Integer
        Get
            Return CType(Me("G4Count"),Integer)
        End Get
        Set
            Me("G4Count") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property Crowdsize1() As String
        Get
            Return CType(Me("Crowdsize1"),String)
        End Get
        Set
            Me("Crowdsize1") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property Crowdsize2() As String
        Get
            Return CType(Me("Crowdsize2"),String)
        End Get
        Set
            Me("Crowdsize2") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property Crowdsize3() As String
        Get
            Return CType(Me("Crowdsize3"),String)
        End Get
        Set
            Me("Crowdsize3") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property Crowdsize4() As String
        Get
            Return CType(Me("Crowdsize4"),String)
        End Get
        Set
            Me("Crowdsize4") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property Crowdsize5() As String
        Get
            Return CType(Me("Crowdsize5"),String)
        End Get
        Set
            Me("Crowdsize5") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property Crowdsize6() As String
        Get
            Return CType(Me("Crowdsize6"),String)
        End Get
        Set
            Me("Crowdsize6") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property Crowdsize7() As String
        Get
            Return CType(Me("Crowdsize7"),String)
        End Get
        Set
            Me("Crowdsize7") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property Crowdsize8() As String
        Get
            Return CType(Me("Crowdsize8"),String)
        End Get
        Set
            Me("Crowdsize8") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property QueName1() As String
        Get
            Return CType(Me("QueName1"),String)
        End Get
        Set
            Me("QueName1") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property QueName2() As String
        Get
            Return CType(Me("QueName2"),String)
        End Get
        Set
            Me("QueName2") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property QueName3() As String
        Get
            Return CType(Me("QueName3"),String)
        End Get
        Set
            Me("QueName3") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property QueName4() As String
        Get
            Return CType(Me("QueName4"),String)
        End Get
        Set
            Me("QueName4") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property QueName5() As String
        Get
            Return CType(Me("QueName5"),String)
        End Get
        Set
            Me("QueName5") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property QueName6() As String
        Get
            Return CType(Me("QueName6"),String)
        End Get
        Set
            Me("QueName6") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property QueTrialNum1() As String
        Get
            Return CType(Me("QueTrialNum1"),String)
        End Get
        Set
            Me("QueTrialNum1") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property QueTrialNum2() As String
        Get
            Return CType(Me("QueTrialNum2"),String)
        End Get
        Set
            Me("QueTrialNum2") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property QueTrialNum3() As String
        Get
            Return CType(Me("QueTrialNum3"),String)
        End Get
        Set
            Me("QueTrialNum3") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property QueTrialNum4() As String
        Get
            Return CType(Me("QueTrialNum4"),String)
        End Get
        Set
            Me("QueTrialNum4") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property QueTrialNum5() As String
        Get
            Return CType(Me("QueTrialNum5"),String)
        End Get
        Set
            Me("QueTrialNum5") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property QueTrialNum6() As String
        Get
            Return CType(Me("QueTrialNum6"),String)
        End Get
        Set
            Me("QueTrialNum6") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property GQueCount() As Integer
        Get
            Return CType(Me("GQueCount"),Integer)
        End Get
        Set
            Me("GQueCount") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property Weather1() As String
        Get
            Return CType(Me("Weather1"),String)
        End Get
        Set
            Me("Weather1") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property Weather2() As String
        Get
            Return CType(Me("Weather2"),String)
        End Get
        Set
            Me("Weather2") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property Weather3() As String
        Get
            Return CType(Me("Weather3"),String)
        End Get
        Set
            Me("Weather3") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property Weather4() As String
        Get
            Return CType(Me("Weather4"),String)
        End Get
        Set
            Me("Weather4") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property Weather5() As String
        Get
            Return CType(Me("Weather5"),String)
        End Get
        Set
            Me("Weather5") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property Weather6() As String
        Get
            Return CType(Me("Weather6"),String)
        End Get
        Set
            Me("Weather6") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property Weather7() As String
        Get
            Return CType(Me("Weather7"),String)
        End Get
        Set
            Me("Weather7") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property Weather8() As String
        Get
            Return CType(Me("Weather8"),String)
        End Get
        Set
            Me("Weather8") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property G5Count() As Integer
        Get
            Return CType(Me("G5Count"),Integer)
        End Get
        Set
            Me("G5Count") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property pt1_foldername() As String
        Get
            Return CType(Me("pt1_foldername"),String)
        End Get
        Set
            Me("pt1_foldername") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property pt1_trialnum() As String
        Get
            Return CType(Me("pt1_trialnum"),String)
        End Get
        Set
            Me("pt1_trialnum") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
    Public Property pt1_ITI() As Integer
        Get
            Return CType(Me("pt1_ITI"),Integer)
        End Get
        Set
            Me("pt1_ITI") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property pt1_arrangement() As String
        Get
            Return CType(Me("pt1_arrangement"),String)
        End Get
        Set
            Me("pt1_arrangement") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property pt1_Backcolor() As String
        Get
            Return CType(Me("pt1_Backcolor"),String)
        End Get
        Set
            Me("pt1_Backcolor") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property pt1_CompIndex() As Integer
        Get
            Return CType(Me("pt1_CompIndex"),Integer)
        End Get
        Set
            Me("pt1_CompIndex") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property pt1_A1() As String
        Get
            Return CType(Me("pt1_A1"),String)
        End Get
        Set
            Me("pt1_A1") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property pt1_A2() As String
        Get
            Return CType(Me("pt1_A2"),String)
        End Get
        Set
            Me("pt1_A2") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property pt1_A3() As String
        Get
            Return CType(Me("pt1_A3"),String)
        End Get
        Set
            Me("pt1_A3") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property pt1_A4() As String
        Get
            Return CType(Me("pt1_A4"),String)
        End Get
        Set
            Me("pt1_A4") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property pt1_B1() As String
        Get
            Return CType(Me("pt1_B1"),String)
        End Get
        Set
            Me("pt1_B1") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property pt1_B2() As String
        Get
            Return CType(Me("pt1_B2"),String)
        End Get
        Set
            Me("pt1_B2") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property pt1_B3() As String
        Get
            Return CType(Me("pt1_B3"),String)
        End Get
        Set
            Me("pt1_B3") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property pt1_B4() As String
        Get
            Return CType(Me("pt1_B4"),String)
        End Get
        Set
            Me("pt1_B4") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property pt1_slot() As String
        Get
            Return CType(Me("pt1_slot"),String)
        End Get
        Set
            Me("pt1_slot") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property pt1_loopcount() As Integer
        Get
            Return CType(Me("pt1_loopcount"),Integer)
        End Get
        Set
            Me("pt1_loopcount") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property pt1_ABProduct() As Integer
        Get
            Return CType(Me("pt1_ABProduct"),Integer)
        End Get
        Set
            Me("pt1_ABProduct") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property pt2_foldername() As String
        Get
            Return CType(Me("pt2_foldername"),String)
        End Get
        Set
            Me("pt2_foldername") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property pt2_trialnum() As String
        Get
            Return CType(Me("pt2_trialnum"),String)
        End Get
        Set
            Me("pt2_trialnum") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
    Public Property pt2_ITI() As Integer
        Get
            Return CType(Me("pt2_ITI"),Integer)
        End Get
        Set
            Me("pt2_ITI") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property pt2_arrangement() As String
        Get
            Return CType(Me("pt2_arrangement"),String)
        End Get
        Set
            Me("pt2_arrangement") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property pt2_Backcolor() As String
        Get
            Return CType(Me("pt2_Backcolor"),String)
        End Get
        Set
            Me("pt2_Backcolor") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property pt2_CompIndex() As Integer
        Get
            Return CType(Me("pt2_CompIndex"),Integer)
        End Get
        Set
            Me("pt2_CompIndex") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property pt2_A1() As String
        Get
            Return CType(Me("pt2_A1"),String)
        End Get
        Set
            Me("pt2_A1") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property pt2_A2() As String
        Get
            Return CType(Me("pt2_A2"),String)
        End Get
        Set
            Me("pt2_A2") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property pt2_A3() As String
        Get
            Return CType(Me("pt2_A3"),String)
        End Get
        Set
            Me("pt2_A3") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property pt2_A4() As String
        Get
            Return CType(Me("pt2_A4"),String)
        End Get
        Set
            Me("pt2_A4") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property pt2_B1() As String
        Get
            Return CType(Me("pt2_B1"),String)
        End Get
        Set
            Me("pt2_B1") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property pt2_B2() As String
        Get
            Return CType(Me("pt2_B2"),String)
        End Get
        Set
            Me("pt2_B2") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property pt2_B3() As String
        Get
            Return CType(Me("pt2_B3"),String)
        End Get
        Set
            Me("pt2_B3") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property pt2_B4() As String
        Get
            Return CType(Me("pt2_B4"),String)
        End Get
        Set
            Me("pt2_B4") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property pt2_slot() As String
        Get
            Return CType(Me("pt2_slot"),String)
        End Get
        Set
            Me("pt2_slot") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property pt2_loopcount() As Integer
        Get
            Return CType(Me("pt2_loopcount"),Integer)
        End Get
        Set
            Me("pt2_loopcount") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property pt2_ABProduct() As Integer
        Get
            Return CType(Me("pt2_ABProduct"),Integer)
        End Get
        Set
            Me("pt2_ABProduct") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property pt3_foldername() As String
        Get
            Return CType(Me("pt3_foldername"),String)
        End Get
        Set
            Me("pt3_foldername") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property pt3_trialnum() As String
        Get
            Return CType(Me("pt3_trialnum"),String)
        End Get
        Set
            Me("pt3_trialnum") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
    Public Property pt3_ITI() As Integer
        Get
            Return CType(Me("pt3_ITI"),Integer)
        End Get
        Set
            Me("pt3_ITI") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property pt3_arrangement() As String
        Get
            Return CType(Me("pt3_arrangement"),String)
        End Get
        Set
            Me("pt3_arrangement") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property pt3_BackCOlor() As String
        Get
            Return CType(Me("pt3_BackCOlor"),String)
        End Get
        Set
            Me("pt3_BackCOlor") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property pt3_CompIndex() As Integer
        Get
            Return CType(Me("pt3_CompIndex"),Integer)
        End Get
        Set
            Me("pt3_CompIndex") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property pt3_A1() As String
        Get
            Return CType(Me("pt3_A1"),String)
        End Get
        Set
            Me("pt3_A1") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property pt3_A2() As String
        Get
            Return CType(Me("pt3_A2"),String)
        End Get
        Set
            Me("pt3_A2") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property pt3_A3() As String
        Get
            Return CType(Me("pt3_A3"),String)
        End Get
        Set
            Me("pt3_A3") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property pt3_A4() As String
        Get
            Return CType(Me("pt3_A4"),String)
        End Get
        Set
            Me("pt3_A4") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property pt3_B1() As String
        Get
            Return CType(Me("pt3_B1"),String)
        End Get
        Set
            Me("pt3_B1") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property pt3_B2() As String
        Get
            Return CType(Me("pt3_B2"),String)
        End Get
        Set
            Me("pt3_B2") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property pt3_B3() As String
        Get
            Return CType(Me("pt3_B3"),String)
        End Get
        Set
            Me("pt3_B3") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property pt3_B4() As String
        Get
            Return CType(Me("pt3_B4"),String)
        End Get
        Set
            Me("pt3_B4") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property pt3_slot() As String
        Get
            Return CType(Me("pt3_slot"),String)
        End Get
        Set
            Me("pt3_slot") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property pt3_loopcount() As Integer
        Get
            Return CType(Me("pt3_loopcount"),Integer)
        End Get
        Set
            Me("pt3_loopcount") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property pt3_ABProduct() As Integer
        Get
            Return CType(Me("pt3_ABProduct"),Integer)
        End Get
        Set
            Me("pt3_ABProduct") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
    Public Property pt3_recipient() As Integer
        Get
            Return CType(Me("pt3_recipient"),Integer)
        End Get
        Set
            Me("pt3_recipient") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property SoundPath1() As String
        Get
            Return CType(Me("SoundPath1"),String)
        End Get
        Set
            Me("SoundPath1") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property SoundPath2() As String
        Get
            Return CType(Me("SoundPath2"),String)
        End Get
        Set
            Me("SoundPath2") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property SoundPath0() As String
        Get
            Return CType(Me("SoundPath0"),String)
        End Get
        Set
            Me("SoundPath0") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("A")>  _
    Public Property prefFC_stateindex() As String
        Get
            Return CType(Me("prefFC_stateindex"),String)
        End Get
        Set
            Me("prefFC_stateindex") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Location6")>  _
    Public Property Location6() As String
        Get
            Return CType(Me("Location6"),String)
        End Get
        Set
            Me("Location6") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Location7")>  _
    Public Property Location7() As String
        Get
            Return CType(Me("Location7"),String)
        End Get
        Set
            Me("Location7") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Location8")>  _
    Public Property Location8() As String
        Get
            Return CType(Me("Location8"),String)
        End Get
        Set
            Me("Location8") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Location9")>  _
    Public Property Location9() As String
        Get
            Return CType(Me("Location9"),String)
        End Get
        Set
            Me("Location9") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Location10")>  _
    Public Property Location10() As String
        Get
            Return CType(Me("Location10"),String)
        End Get
        Set
            Me("Location10") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Location11")>  _
    Public Property Location11() As String
        Get
            Return CType(Me("Location11"),String)
        End Get
        Set
            Me("Location11") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Location12")>  _
    Public Property Location12() As String
        Get
            Return CType(Me("Location12"),String)
        End Get
        Set
            Me("Location12") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Location13")>  _
    Public Property Location13() As String
        Get
            Return CType(Me("Location13"),String)
        End Get
        Set
            Me("Location13") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Location14")>  _
    Public Property Location14() As String
        Get
            Return CType(Me("Location14"),String)
        End Get
        Set
            Me("Location14") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Location15")>  _
    Public Property Location15() As String
        Get
            Return CType(Me("Location15"),String)
        End Get
        Set
            Me("Location15") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("CrowdAct1")>  _
    Public Property CrowdAct1() As String
        Get
            Return CType(Me("CrowdAct1"),String)
        End Get
        Set
            Me("CrowdAct1") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("CrowdAct2")>  _
    Public Property CrowdAct2() As String
        Get
            Return CType(Me("CrowdAct2"),String)
        End Get
        Set
            Me("CrowdAct2") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("CrowdAct3")>  _
    Public Property CrowdAct3() As String
        Get
            Return CType(Me("CrowdAct3"),String)
        End Get
        Set
            Me("CrowdAct3") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("CrowdAct4")>  _
    Public Property CrowdAct4() As String
        Get
            Return CType(Me("CrowdAct4"),String)
        End Get
        Set
            Me("CrowdAct4") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("CrowdAct5")>  _
    Public Property CrowdAct5() As String
        Get
            Return CType(Me("CrowdAct5"),String)
        End Get
        Set
            Me("CrowdAct5") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("CrowdAct6")>  _
    Public Property CrowdAct6() As String
        Get
            Return CType(Me("CrowdAct6"),String)
        End Get
        Set
            Me("CrowdAct6") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("CrowdAct7")>  _
    Public Property CrowdAct7() As String
        Get
            Return CType(Me("CrowdAct7"),String)
        End Get
        Set
            Me("CrowdAct7") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("CrowdAct8")>  _
    Public Property CrowdAct8() As String
        Get
            Return CType(Me("CrowdAct8"),String)
        End Get
        Set
            Me("CrowdAct8") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property G6Count() As Integer
        Get
            Return CType(Me("G6Count"),Integer)
        End Get
        Set
            Me("G6Count") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("A")>  _
    Public Property pt2_stateindex() As String
        Get
            Return CType(Me("pt2_stateindex"),String)
        End Get
        Set
            Me("pt2_stateindex") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("A")>  _
    Public Property pt3_stateindex() As String
        Get
            Return CType(Me("pt3_stateindex"),String)
        End Get
        Set
            Me("pt3_stateindex") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("60")>  _
    Public Property Temperature() As Integer
        Get
            Return CType(Me("Temperature"),Integer)
        End Get
        Set
            Me("Temperature") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property Sound1Name() As String
        Get
            Return CType(Me("Sound1Name"),String)
        End Get
        Set
            Me("Sound1Name") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property Sound2Name() As String
        Get
            Return CType(Me("Sound2Name"),String)
        End Get
        Set
            Me("Sound2Name") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property Sound0Name() As String
        Get
            Return CType(Me("Sound0Name"),String)
        End Get
        Set
            Me("Sound0Name") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property MTS1_Delay() As Integer
        Get
            Return CType(Me("MTS1_Delay"),Integer)
        End Get
        Set
            Me("MTS1_Delay") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property MTS1_Timeout() As Integer
        Get
            Return CType(Me("MTS1_Timeout"),Integer)
        End Get
        Set
            Me("MTS1_Timeout") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("3000")>  _
    Public Property MTS1_ITI() As Integer
        Get
            Return CType(Me("MTS1_ITI"),Integer)
        End Get
        Set
            Me("MTS1_ITI") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property MTS1_Placement() As String
        Get
            Return CType(Me("MTS1_Placement"),String)
        End Get
        Set
            Me("MTS1_Placement") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property MTS1_FRCount() As String
        Get
            Return CType(Me("MTS1_FRCount"),String)
        End Get
        Set
            Me("MTS1_FRCount") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property MTS1_BackColor() As String
        Get
            Return CType(Me("MTS1_BackColor"),String)
        End Get
        Set
            Me("MTS1_BackColor") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property MTS1_StimPath() As String
        Get
            Return CType(Me("MTS1_StimPath"),String)
        End Get
        Set
            Me("MTS1_StimPath") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
    Public Property MTS1_StimActive() As Boolean
        Get
            Return CType(Me("MTS1_StimActive"),Boolean)
        End Get
        Set
            Me("MTS1_StimActive") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property MTS1_Seq() As String
        Get
            Return CType(Me("MTS1_Seq"),String)
        End Get
        Set
            Me("MTS1_Seq") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property MTS1_SeqPath() As String
        Get
            Return CType(Me("MTS1_SeqPath"),String)
        End Get
        Set
            Me("MTS1_SeqPath") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property MTS1_SeqFolder() As String
        Get
            Return CType(Me("MTS1_SeqFolder"),String)
        End Get
        Set
            Me("MTS1_SeqFolder") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property MTS1_CBSelected() As String
        Get
            Return CType(Me("MTS1_CBSelected"),String)
        End Get
        Set
            Me("MTS1_CBSelected") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property MTS1_TrialNum() As Integer
        Get
            Return CType(Me("MTS1_TrialNum"),Integer)
        End Get
        Set
            Me("MTS1_TrialNum") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property MTS2_Delay() As Integer
        Get
            Return CType(Me("MTS2_Delay"),Integer)
        End Get
        Set
            Me("MTS2_Delay") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property MTS2_Timeout() As Integer
        Get
            Return CType(Me("MTS2_Timeout"),Integer)
        End Get
        Set
            Me("MTS2_Timeout") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("3000")>  _
    Public Property MTS2_ITI() As Integer
        Get
            Return CType(Me("MTS2_ITI"),Integer)
        End Get
        Set
            Me("MTS2_ITI") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property MTS2_Placement() As String
        Get
            Return CType(Me("MTS2_Placement"),String)
        End Get
        Set
            Me("MTS2_Placement") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property MTS2_FRCount() As String
        Get
            Return CType(Me("MTS2_FRCount"),String)
        End Get
        Set
            Me("MTS2_FRCount") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property MTS2_BackColor() As String
        Get
            Return CType(Me("MTS2_BackColor"),String)
        End Get
        Set
            Me("MTS2_BackColor") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property MTS2_StimPath() As String
        Get
            Return CType(Me("MTS2_StimPath"),String)
        End Get
        Set
            Me("MTS2_StimPath") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
    Public Property MTS2_StimActive() As Boolean
        Get
            Return CType(Me("MTS2_StimActive"),Boolean)
        End Get
        Set
            Me("MTS2_StimActive") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property MTS2_Seq() As String
        Get
            Return CType(Me("MTS2_Seq"),String)
        End Get
        Set
            Me("MTS2_Seq") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property MTS2_SeqPath() As String
        Get
            Return CType(Me("MTS2_SeqPath"),String)
        End Get
        Set
            Me("MTS2_SeqPath") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property MTS2_SeqFolder() As String
        Get
            Return CType(Me("MTS2_SeqFolder"),String)
        End Get
        Set
            Me("MTS2_SeqFolder") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property MTS2_CBSelected() As String
        Get
            Return CType(Me("MTS2_CBSelected"),String)
        End Get
        Set
            Me("MTS2_CBSelected") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property MTS2_TrialNum() As Integer
        Get
            Return CType(Me("MTS2_TrialNum"),Integer)
        End Get
        Set
            Me("MTS2_TrialNum") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property PrefTest4_TrialNum() As Integer
        Get
            Return CType(Me("PrefTest4_TrialNum"),Integer)
        End Get
        Set
            Me("PrefTest4_TrialNum") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property PrefTest4_Schedule() As String
        Get
            Return CType(Me("PrefTest4_Schedule"),String)
        End Get
        Set
            Me("PrefTest4_Schedule") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property PrefTest4_Dist() As String
        Get
            Return CType(Me("PrefTest4_Dist"),String)
        End Get
        Set
            Me("PrefTest4_Dist") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property PrefTest4_Placement() As String
        Get
            Return CType(Me("PrefTest4_Placement"),String)
        End Get
        Set
            Me("PrefTest4_Placement") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property PrefTest4_BackColor() As String
        Get
            Return CType(Me("PrefTest4_BackColor"),String)
        End Get
        Set
            Me("PrefTest4_BackColor") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("3000")>  _
    Public Property PrefTest4_ITI() As Integer
        Get
            Return CType(Me("PrefTest4_ITI"),Integer)
        End Get
        Set
            Me("PrefTest4_ITI") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property PrefTest4_StimPath() As String
        Get
            Return CType(Me("PrefTest4_StimPath"),String)
        End Get
        Set
            Me("PrefTest4_StimPath") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property PrefTest4_SeqPath() As String
        Get
            Return CType(Me("PrefTest4_SeqPath"),String)
        End Get
        Set
            Me("PrefTest4_SeqPath") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property PrefTest4_SeqFolder() As String
        Get
            Return CType(Me("PrefTest4_SeqFolder"),String)
        End Get
        Set
            Me("PrefTest4_SeqFolder") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property PrefTest4_AorM() As String
        Get
            Return CType(Me("PrefTest4_AorM"),String)
        End Get
        Set
            Me("PrefTest4_AorM") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
    Public Property PrefTest4_StimActive() As Boolean
        Get
            Return CType(Me("PrefTest4_StimActive"),Boolean)
        End Get
        Set
            Me("PrefTest4_StimActive") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property PrefTest4_Seq() As String
        Get
            Return CType(Me("PrefTest4_Seq"),String)
        End Get
        Set
            Me("PrefTest4_Seq") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property PrefTest4_CBSelected() As String
        Get
            Return CType(Me("PrefTest4_CBSelected"),String)
        End Get
        Set
            Me("PrefTest4_CBSelected") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property PrefTest4_AGStimNum() As String
        Get
            Return CType(Me("PrefTest4_AGStimNum"),String)
        End Get
        Set
            Me("PrefTest4_AGStimNum") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property PrefTest5_TrialNum() As String
        Get
            Return CType(Me("PrefTest5_TrialNum"),String)
        End Get
        Set
            Me("PrefTest5_TrialNum") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property PrefTest5_Schedule() As String
        Get
            Return CType(Me("PrefTest5_Schedule"),String)
        End Get
        Set
            Me("PrefTest5_Schedule") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property PrefTest5_Dist() As String
        Get
            Return CType(Me("PrefTest5_Dist"),String)
        End Get
        Set
            Me("PrefTest5_Dist") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property PrefTest5_Placement() As String
        Get
            Return CType(Me("PrefTest5_Placement"),String)
        End Get
        Set
            Me("PrefTest5_Placement") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property PrefTest5_BackColor() As String
        Get
            Return CType(Me("PrefTest5_BackColor"),String)
        End Get
        Set
            Me("PrefTest5_BackColor") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("3000")>  _
    Public Property PrefTest5_ITI() As Integer
        Get
            Return CType(Me("PrefTest5_ITI"),Integer)
        End Get
        Set
            Me("PrefTest5_ITI") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property PrefTest5_StimPath() As String
        Get
            Return CType(Me("PrefTest5_StimPath"),String)
        End Get
        Set
            Me("PrefTest5_StimPath") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property PrefTest5_SeqPath() As String
        Get
            Return CType(Me("PrefTest5_SeqPath"),String)
        End Get
        Set
            Me("PrefTest5_SeqPath") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property PrefTest5_SeqFolder() As String
        Get
            Return CType(Me("PrefTest5_SeqFolder"),String)
        End Get
        Set
            Me("PrefTest5_SeqFolder") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property PrefTest5_AorM() As String
        Get
            Return CType(Me("PrefTest5_AorM"),String)
        End Get
        Set
            Me("PrefTest5_AorM") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property PrefTest5_Seq() As String
        Get
            Return CType(Me("PrefTest5_Seq"),String)
        End Get
        Set
            Me("PrefTest5_Seq") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property PrefTest5_CBSelected() As String
        Get
            Return CType(Me("PrefTest5_CBSelected"),String)
        End Get
        Set
            Me("PrefTest5_CBSelected") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property PrefTest5_AGStimNum() As String
        Get
            Return CType(Me("PrefTest5_AGStimNum"),String)
        End Get
        Set
            Me("PrefTest5_AGStimNum") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
    Public Property PrefTest5_StimActive() As Boolean
        Get
            Return CType(Me("PrefTest5_StimActive"),Boolean)
        End Get
        Set
            Me("PrefTest5_StimActive") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property ES1Path() As String
        Get
            Return CType(Me("ES1Path"),String)
        End Get
        Set
            Me("ES1Path") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property ES2Path() As String
        Get
            Return CType(Me("ES2Path"),String)
        End Get
        Set
            Me("ES2Path") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property ES3Path() As String
        Get
            Return CType(Me("ES3Path"),String)
        End Get
        Set
            Me("ES3Path") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property ES4Path() As String
        Get
            Return CType(Me("ES4Path"),String)
        End Get
        Set
            Me("ES4Path") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property ES5Path() As String
        Get
            Return CType(Me("ES5Path"),String)
        End Get
        Set
            Me("ES5Path") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property ES6Path() As String
        Get
            Return CType(Me("ES6Path"),String)
        End Get
        Set
            Me("ES6Path") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property ES7Path() As String
        Get
            Return CType(Me("ES7Path"),String)
        End Get
        Set
            Me("ES7Path") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property ES8Path() As String
        Get
            Return CType(Me("ES8Path"),String)
        End Get
        Set
            Me("ES8Path") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property ES9Path() As String
        Get
            Return CType(Me("ES9Path"),String)
        End Get
        Set
            Me("ES9Path") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property ES10Path() As String
        Get
            Return CType(Me("ES10Path"),String)
        End Get
        Set
            Me("ES10Path") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property ES11Path() As String
        Get
            Return CType(Me("ES11Path"),String)
        End Get
        Set
            Me("ES11Path") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property ES12Path() As String
        Get
            Return CType(Me("ES12Path"),String)
        End Get
        Set
            Me("ES12Path") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property ES13Path() As String
        Get
            Return CType(Me("ES13Path"),String)
        End Get
        Set
            Me("ES13Path") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property ES14Path() As String
        Get
            Return CType(Me("ES14Path"),String)
        End Get
        Set
            Me("ES14Path") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property ES15Path() As String
        Get
            Return CType(Me("ES15Path"),String)
        End Get
        Set
            Me("ES15Path") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property ES16Path() As String
        Get
            Return CType(Me("ES16Path"),String)
        End Get
        Set
            Me("ES16Path") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property PrefTest4_MTL() As String
        Get
            Return CType(Me("PrefTest4_MTL"),String)
        End Get
        Set
            Me("PrefTest4_MTL") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property PrefTest5_MTL() As String
        Get
            Return CType(Me("PrefTest5_MTL"),String)
        End Get
        Set
            Me("PrefTest5_MTL") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property pt1_MTL() As String
        Get
            Return CType(Me("pt1_MTL"),String)
        End Get
        Set
            Me("pt1_MTL") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property pt2_MTL() As String
        Get
            Return CType(Me("pt2_MTL"),String)
        End Get
        Set
            Me("pt2_MTL") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property m1() As String
        Get
            Return CType(Me("m1"),String)
        End Get
        Set
            Me("m1") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property m1_StimAPath() As String
        Get
            Return CType(Me("m1_StimAPath"),String)
        End Get
        Set
            Me("m1_StimAPath") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property m1_StimBPath() As String
        Get
            Return CType(Me("m1_StimBPath"),String)
        End Get
        Set
            Me("m1_StimBPath") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property m1_StimCPath() As String
        Get
            Return CType(Me("m1_StimCPath"),String)
        End Get
        Set
            Me("m1_StimCPath") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property m1_StimDPath() As String
        Get
            Return CType(Me("m1_StimDPath"),String)
        End Get
        Set
            Me("m1_StimDPath") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property m1_StimEPath() As String
        Get
            Return CType(Me("m1_StimEPath"),String)
        End Get
        Set
            Me("m1_StimEPath") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property m1_StimFPath() As String
        Get
            Return CType(Me("m1_StimFPath"),String)
        End Get
        Set
            Me("m1_StimFPath") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property m1_StimGPath() As String
        Get
            Return CType(Me("m1_StimGPath"),String)
        End Get
        Set
            Me("m1_StimGPath") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property m1_StimHPath() As String
        Get
            Return CType(Me("m1_StimHPath"),String)
        End Get
        Set
            Me("m1_StimHPath") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property m1_StimCardpath() As String
        Get
            Return CType(Me("m1_StimCardpath"),String)
        End Get
        Set
            Me("m1_StimCardpath") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property TTT1_TrialNum() As String
        Get
            Return CType(Me("TTT1_TrialNum"),String)
        End Get
        Set
            Me("TTT1_TrialNum") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("3000")>  _
    Public Property TTT1_ITI() As Integer
        Get
            Return CType(Me("TTT1_ITI"),Integer)
        End Get
        Set
            Me("TTT1_ITI") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property TTT2_TrialNum() As String
        Get
            Return CType(Me("TTT2_TrialNum"),String)
        End Get
        Set
            Me("TTT2_TrialNum") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("3000")>  _
    Public Property TTT2_ITI() As Integer
        Get
            Return CType(Me("TTT2_ITI"),Integer)
        End Get
        Set
            Me("TTT2_ITI") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property TTT3_TrialNum() As String
        Get
            Return CType(Me("TTT3_TrialNum"),String)
        End Get
        Set
            Me("TTT3_TrialNum") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("3000")>  _
    Public Property TTT3_ITI() As String
        Get
            Return CType(Me("TTT3_ITI"),String)
        End Get
        Set
            Me("TTT3_ITI") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property m1_TrialNum() As String
        Get
            Return CType(Me("m1_TrialNum"),String)
        End Get
        Set
            Me("m1_TrialNum") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("3000")>  _
    Public Property m1_ITI() As String
        Get
            Return CType(Me("m1_ITI"),String)
        End Get
        Set
            Me("m1_ITI") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
    Public Property m1_CardNum() As Integer
        Get
            Return CType(Me("m1_CardNum"),Integer)
        End Get
        Set
            Me("m1_CardNum") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Subject13")>  _
    Public Property Subject13() As String
        Get
            Return CType(Me("Subject13"),String)
        End Get
        Set
            Me("Subject13") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Subject14")>  _
    Public Property Subject14() As String
        Get
            Return CType(Me("Subject14"),String)
        End Get
        Set
            Me("Subject14") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Subject15")>  _
    Public Property Subject15() As String
        Get
            Return CType(Me("Subject15"),String)
        End Get
        Set
            Me("Subject15") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Subject16")>  _
    Public Property Subject16() As String
        Get
            Return CType(Me("Subject16"),String)
        End Get
        Set
            Me("Subject16") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Subject17")>  _
    Public Property Subject17() As String
        Get
            Return CType(Me("Subject17"),String)
        End Get
        Set
            Me("Subject17") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Subject18")>  _
    Public Property Subject18() As String
        Get
            Return CType(Me("Subject18"),String)
        End Get
        Set
            Me("Subject18") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Subject19")>  _
    Public Property Subject19() As String
        Get
            Return CType(Me("Subject19"),String)
        End Get
        Set
            Me("Subject19") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Subject20")>  _
    Public Property Subject20() As String
        Get
            Return CType(Me("Subject20"),String)
        End Get
        Set
            Me("Subject20") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property ES17Path() As String
        Get
            Return CType(Me("ES17Path"),String)
        End Get
        Set
            Me("ES17Path") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property ES18Path() As String
        Get
            Return CType(Me("ES18Path"),String)
        End Get
        Set
            Me("ES18Path") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property ES19Path() As String
        Get
            Return CType(Me("ES19Path"),String)
        End Get
        Set
            Me("ES19Path") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property ES20Path() As String
        Get
            Return CType(Me("ES20Path"),String)
        End Get
        Set
            Me("ES20Path") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property Throwaway() As String
        Get
            Return CType(Me("Throwaway"),String)
        End Get
        Set
            Me("Throwaway") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property Set_TwoNumDot_FCR() As String
        Get
            Return CType(Me("Set_TwoNumDot_FCR"),String)
        End Get
        Set
            Me("Set_TwoNumDot_FCR") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property DotProbe_Stim1FilePath() As String
        Get
            Return CType(Me("DotProbe_Stim1FilePath"),String)
        End Get
        Set
            Me("DotProbe_Stim1FilePath") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property DotProbe_Stim2FilePath() As String
        Get
            Return CType(Me("DotProbe_Stim2FilePath"),String)
        End Get
        Set
            Me("DotProbe_Stim2FilePath") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property DotProbe_SeqFilePath() As String
        Get
            Return CType(Me("DotProbe_SeqFilePath"),String)
        End Get
        Set
            Me("DotProbe_SeqFilePath") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
    Public Property DotProbe_DotSize() As Integer
        Get
            Return CType(Me("DotProbe_DotSize"),Integer)
        End Get
        Set
            Me("DotProbe_DotSize") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("300")>  _
    Public Property DotProbe_Duration() As Integer
        Get
            Return CType(Me("DotProbe_Duration"),Integer)
        End Get
        Set
            Me("DotProbe_Duration") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("2000")>  _
    Public Property DotProbe_ITI() As Integer
        Get
            Return CType(Me("DotProbe_ITI"),Integer)
        End Get
        Set
            Me("DotProbe_ITI") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property PrefTest_SoundA() As String
        Get
            Return CType(Me("PrefTest_SoundA"),String)
        End Get
        Set
            Me("PrefTest_SoundA") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property PrefTest_SoundB() As String
        Get
            Return CType(Me("PrefTest_SoundB"),String)
        End Get
        Set
            Me("PrefTest_SoundB") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property PrefTest_SoundC() As String
        Get
            Return CType(Me("PrefTest_SoundC"),String)
        End Get
        Set
            Me("PrefTest_SoundC") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property PrefTest_SoundD() As String
        Get
            Return CType(Me("PrefTest_SoundD"),String)
        End Get
        Set
            Me("PrefTest_SoundD") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
    Public Property PrefTest_ITIColorBox() As Boolean
        Get
            Return CType(Me("PrefTest_ITIColorBox"),Boolean)
        End Get
        Set
            Me("PrefTest_ITIColorBox") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property PrefTest_ITIColorA() As String
        Get
            Return CType(Me("PrefTest_ITIColorA"),String)
        End Get
        Set
            Me("PrefTest_ITIColorA") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property PrefTest_ITIColorB() As String
        Get
            Return CType(Me("PrefTest_ITIColorB"),String)
        End Get
        Set
            Me("PrefTest_ITIColorB") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property PrefTest_ITIColorC() As String
        Get
            Return CType(Me("PrefTest_ITIColorC"),String)
        End Get
        Set
            Me("PrefTest_ITIColorC") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property PrefTest_ITIColorD() As String
        Get
            Return CType(Me("PrefTest_ITIColorD"),String)
        End Get
        Set
            Me("PrefTest_ITIColorD") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("1000")>  _
    Public Property PrefTest_ITIA() As Integer
        Get
            Return CType(Me("PrefTest_ITIA"),Integer)
        End Get
        Set
            Me("PrefTest_ITIA") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("1000")>  _
    Public Property PrefTest_ITIB() As Integer
        Get
            Return CType(Me("PrefTest_ITIB"),Integer)
        End Get
        Set
            Me("PrefTest_ITIB") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("1000")>  _
    Public Property PrefTest_ITIC() As Integer
        Get
            Return CType(Me("PrefTest_ITIC"),Integer)
        End Get
        Set
            Me("PrefTest_ITIC") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("1000")>  _
    Public Property PrefTest_ITID() As Integer
        Get
            Return CType(Me("PrefTest_ITID"),Integer)
        End Get
        Set
            Me("PrefTest_ITID") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
    Public Property DotProbe_Stim1Active() As Boolean
        Get
            Return CType(Me("DotProbe_Stim1Active"),Boolean)
        End Get
        Set
            Me("DotProbe_Stim1Active") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
    Public Property DotProbe_Stim2Active() As Boolean
        Get
            Return CType(Me("DotProbe_Stim2Active"),Boolean)
        End Get
        Set
            Me("DotProbe_Stim2Active") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property DotProbe_CBSelected() As String
        Get
            Return CType(Me("DotProbe_CBSelected"),String)
        End Get
        Set
            Me("DotProbe_CBSelected") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property DotProbe_TrialNum() As String
        Get
            Return CType(Me("DotProbe_TrialNum"),String)
        End Get
        Set
            Me("DotProbe_TrialNum") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property DotProbe_SeqFilePathFull() As String
        Get
            Return CType(Me("DotProbe_SeqFilePathFull"),String)
        End Get
        Set
            Me("DotProbe_SeqFilePathFull") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
    Public Property BlueLight() As Boolean
        Get
            Return CType(Me("BlueLight"),Boolean)
        End Get
        Set
            Me("BlueLight") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("-")>  _
    Public Property PelletState() As String
        Get
            Return CType(Me("PelletState"),String)
        End Get
        Set
            Me("PelletState") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
    Public Property Pelletgo() As Boolean
        Get
            Return CType(Me("Pelletgo"),Boolean)
        End Get
        Set
            Me("Pelletgo") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
    Public Property buzzgo() As Boolean
        Get
            Return CType(Me("buzzgo"),Boolean)
        End Get
        Set
            Me("buzzgo") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
    Public Property CursorViz() As Boolean
        Get
            Return CType(Me("CursorViz"),Boolean)
        End Get
        Set
            Me("CursorViz") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("4")>  _
    Public Property Set_ThreeNumDot_TrialNum() As String
        Get
            Return CType(Me("Set_ThreeNumDot_TrialNum"),String)
        End Get
        Set
            Me("Set_ThreeNumDot_TrialNum") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("3000")>  _
    Public Property Set_ThreeNumDot_ITI() As Integer
        Get
            Return CType(Me("Set_ThreeNumDot_ITI"),Integer)
        End Get
        Set
            Me("Set_ThreeNumDot_ITI") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("300")>  _
    Public Property Set_ThreeNumDot_Size() As String
        Get
            Return CType(Me("Set_ThreeNumDot_Size"),String)
        End Get
        Set
            Me("Set_ThreeNumDot_Size") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("4")>  _
    Public Property Set_FourColDot_TrialNum() As String
        Get
            Return CType(Me("Set_FourColDot_TrialNum"),String)
        End Get
        Set
            Me("Set_FourColDot_TrialNum") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("3000")>  _
    Public Property Set_FourColDot_ITI() As Integer
        Get
            Return CType(Me("Set_FourColDot_ITI"),Integer)
        End Get
        Set
            Me("Set_FourColDot_ITI") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("300")>  _
    Public Property Set_FourColDot_Size() As String
        Get
            Return CType(Me("Set_FourColDot_Size"),String)
        End Get
        Set
            Me("Set_FourColDot_Size") = value
        End Set
    End Property
End Class

Namespace My

    ''' <summary>
    ''' Makes My.Settings resolve to the one shared MySettings instance.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.ApeTouch.MySettings
            Get
                Return Global.ApeTouch.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
