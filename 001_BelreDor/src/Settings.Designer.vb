<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "10.0.0.0"), _
 Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
Friend NotInheritable Class Settings
    Inherits Global.System.Configuration.ApplicationSettingsBase

    Private Shared defaultInstance As Settings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New Settings), Settings)

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Sub New()
        MyBase.New()
    End Sub

#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
    Private Shared addedHandler As Boolean

    Private Shared addedHandlerLockObject As New Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
        If My.Application.SaveMySettingsOnExit Then
            My.Settings.Save()
        End If
    End Sub
#End If
#End Region

    Public Shared ReadOnly Property [Default]() As Settings
        Get

#If _MyType = "WindowsForms" Then
                   If Not addedHandler Then
                        SyncLock addedHandlerLockObject
                            If Not addedHandler Then
                                AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                                addedHandler = True
                            End If
                        End SyncLock
                    End If
#End If
            Return defaultInstance
        End Get
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("""""")> _
    Public Property ComPort() As String
        Get
            Return CType(Me("ComPort"), String)
        End Get
        Set(ByVal value As String)
            Me("ComPort") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("9600")> _
    Public Property BitRate() As Integer
        Get
            Return CType(Me("BitRate"), Integer)
        End Get
        Set(ByVal value As Integer)
            Me("BitRate") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("None")> _
    Public Property Handshaking() As Global.System.IO.Ports.Handshake
        Get
            Return CType(Me("Handshaking"), Global.System.IO.Ports.Handshake)
        End Get
        Set(ByVal value As Global.System.IO.Ports.Handshake)
            Me("Handshaking") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("False")> _
    Public Property OpenComPortOnStartup() As Boolean
        Get
            Return CType(Me("OpenComPortOnStartup"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me("OpenComPortOnStartup") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> _
    Public Property InterfaceType() As Boolean
        Get
            Return CType(Me("InterfaceType"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me("InterfaceType") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> _
    Public Property TxRxMonitor() As Boolean
        Get
            Return CType(Me("TxRxMonitor"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me("TxRxMonitor") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> _
    Public Property ErrorRep() As Boolean
        Get
            Return CType(Me("ErrorRep"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me("ErrorRep") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("3")> _
    Public Property NumOfErrors() As Integer
        Get
            Return CType(Me("NumOfErrors"), Integer)
        End Get
        Set(ByVal value As Integer)
            Me("NumOfErrors") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("250")> _
    Public Property PVSampleInt() As Integer
        Get
            Return CType(Me("PVSampleInt"), Integer)
        End Get
        Set(ByVal value As Integer)
            Me("PVSampleInt") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("1")> _
    Public Property LogSampleInt() As Integer
        Get
            Return CType(Me("LogSampleInt"), Integer)
        End Get
        Set(ByVal value As Integer)
            Me("LogSampleInt") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("2000")> _
    Public Property RxTimeOut() As Integer
        Get
            Return CType(Me("RxTimeOut"), Integer)
        End Get
        Set(ByVal value As Integer)
            Me("RxTimeOut") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("1")> _
    Public Property PIlogMask() As Integer
        Get
            Return CType(Me("PIlogMask"), Integer)
        End Get
        Set(ByVal value As Integer)
            Me("PIlogMask") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> _
    Public Property PIlogHeader() As Boolean
        Get
            Return CType(Me("PIlogHeader"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me("PIlogHeader") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "<ArrayOfString xmlns:xsi=""http://www.w3.org/2001/XMLSchema-inst"& _ 
        "ance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema"">" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  <string>1,11,DPM #1,1</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  <string>2,12,DPM #2,0</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  <strin"& _ 
        "g>3,13,DPM #3,0</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  <string>4,14,DPM #4,0</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "</ArrayOfString>")> _
    Public Property RS485Bus() As Global.System.Collections.Specialized.StringCollection
        Get
            Return CType(Me("RS485Bus"), Global.System.Collections.Specialized.StringCollection)
        End Get
        Set(ByVal value As Global.System.Collections.Specialized.StringCollection)
            Me("RS485Bus") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "<ArrayOfString xmlns:xsi=""http://www.w3.org/2001/XMLSchema-inst"& _ 
        "ance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema"">" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  <string>1,0,50.0</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  <string>1,1,50.0</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  <strin"& _ 
        "g>0,2,0.0</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  <string>0,3,0.0</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  <string>0,4,0.0</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  <string>0,5,0.0</string>" & _ 
        Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  <string>0,6,0.0</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  <string>0,7,0.0</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "</ArrayOfString>")> _
    Public Property DefMixtureConf() As Global.System.Collections.Specialized.StringCollection
        Get
            Return CType(Me("DefMixtureConf"), Global.System.Collections.Specialized.StringCollection)
        End Get
        Set(ByVal value As Global.System.Collections.Specialized.StringCollection)
            Me("DefMixtureConf") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("document")> _
    Public Property LTCalibration() As String
        Get
            Return CType(Me("LTCalibration"), String)
        End Get
        Set(ByVal value As String)
            Me("LTCalibration") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("0")> _
    Public Property MyTest() As Integer
        Get
            Return CType(Me("MyTest"), Integer)
        End Get
        Set(ByVal value As Integer)
            Me("MyTest") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("COM4")> _
    Public Property UtilComPort() As String
        Get
            Return CType(Me("UtilComPort"), String)
        End Get
        Set(ByVal value As String)
            Me("UtilComPort") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("9600")> _
    Public Property UtilBitRate() As Integer
        Get
            Return CType(Me("UtilBitRate"), Integer)
        End Get
        Set(ByVal value As Integer)
            Me("UtilBitRate") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("None")> _
    Public Property UtilHandshaking() As Global.System.IO.Ports.Handshake
        Get
            Return CType(Me("UtilHandshaking"), Global.System.IO.Ports.Handshake)
        End Get
        Set(ByVal value As Global.System.IO.Ports.Handshake)
            Me("UtilHandshaking") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("False")> _
    Public Property UtilOpenComPortOnStartup() As Boolean
        Get
            Return CType(Me("UtilOpenComPortOnStartup"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me("UtilOpenComPortOnStartup") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> _
    Public Property UtilInterfaceType() As Boolean
        Get
            Return CType(Me("UtilInterfaceType"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me("UtilInterfaceType") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> _
    Public Property UtilTxRxMonitor() As Boolean
        Get
            Return CType(Me("UtilTxRxMonitor"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me("UtilTxRxMonitor") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("False")> _
    Public Property UtilErrorRep() As Boolean
        Get
            Return CType(Me("UtilErrorRep"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me("UtilErrorRep") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("1")> _
    Public Property UtilNumOfErrors() As Integer
        Get
            Return CType(Me("UtilNumOfErrors"), Integer)
        End Get
        Set(ByVal value As Integer)
            Me("UtilNumOfErrors") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("250")> _
    Public Property UtilPVSampleInt() As Integer
        Get
            Return CType(Me("UtilPVSampleInt"), Integer)
        End Get
        Set(ByVal value As Integer)
            Me("UtilPVSampleInt") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("2000")> _
    Public Property UtilRxTimeOut() As Integer
        Get
            Return CType(Me("UtilRxTimeOut"), Integer)
        End Get
        Set(ByVal value As Integer)
            Me("UtilRxTimeOut") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("1")> _
    Public Property UtiDevAddress() As Integer
        Get
            Return CType(Me("UtiDevAddress"), Integer)
        End Get
        Set(ByVal value As Integer)
            Me("UtiDevAddress") = value
        End Set
    End Property

    <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "<ArrayOfString xmlns:xsi=""http://www.w3.org/2001/XMLSchema-inst"& _ 
        "ance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema"">" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFLK_KEY_PLACEHOLDER_01</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFLK_KEY_PLACEHOLDER_02</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFLK_KEY_PLACEHOLDER_03</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFLK_KEY_PLACEHOLDER_04</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFLK_KEY_PLACEHOLDER_05</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFLK_KEY_PLACEHOLDER_06</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFLK_KEY_PLACEHOLDER_07</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFLK_KEY_PLACEHOLDER_08</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFLK_KEY_PLACEHOLDER_09</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFLK_KEY_PLACEHOLDER_10</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFLK_KEY_PLACEHOLDER_11</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFLK_KEY_PLACEHOLDER_12</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFLK_KEY_PLACEHOLDER_13</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFLK_KEY_PLACEHOLDER_14</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFLK_KEY_PLACEHOLDER_15</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFLK_KEY_PLACEHOLDER_16</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFLK_KEY_PLACEHOLDER_17</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFLK_KEY_PLACEHOLDER_18</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFLK_KEY_PLACEHOLDER_19</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFLK_KEY_PLACEHOLDER_20</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFLK_KEY_PLACEHOLDER_21</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFLK_KEY_PLACEHOLDER_22</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFLK_KEY_PLACEHOLDER_23</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFLK_KEY_PLACEHOLDER_24</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFLK_KEY_PLACEHOLDER_25</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFLK_KEY_PLACEHOLDER_26</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFLK_KEY_PLACEHOLDER_27</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFLK_KEY_PLACEHOLDER_28</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFLK_KEY_PLACEHOLDER_29</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFLK_KEY_PLACEHOLDER_30</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFLK_KEY_PLACEHOLDER_31</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "</ArrayOfString>")> _
    Public ReadOnly Property AFLKString() As Global.System.Collections.Specialized.StringCollection
        Get
            Return CType(Me("AFLKString"), Global.System.Collections.Specialized.StringCollection)
        End Get
    End Property

    <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "<ArrayOfString xmlns:xsi=""http://www.w3.org/2001/XMLSchema-inst"& _ 
        "ance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema"">" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFAC_KEY_PLACEHOLDER_01</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFAC_KEY_PLACEHOLDER_02</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFAC_KEY_PLACEHOLDER_03</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFAC_KEY_PLACEHOLDER_04</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFAC_KEY_PLACEHOLDER_05</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFAC_KEY_PLACEHOLDER_06</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFAC_KEY_PLACEHOLDER_07</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFAC_KEY_PLACEHOLDER_08</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFAC_KEY_PLACEHOLDER_09</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFAC_KEY_PLACEHOLDER_10</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFAC_KEY_PLACEHOLDER_11</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFAC_KEY_PLACEHOLDER_12</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFAC_KEY_PLACEHOLDER_13</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFAC_KEY_PLACEHOLDER_14</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFAC_KEY_PLACEHOLDER_15</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFAC_KEY_PLACEHOLDER_16</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFAC_KEY_PLACEHOLDER_17</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFAC_KEY_PLACEHOLDER_18</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFAC_KEY_PLACEHOLDER_19</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFAC_KEY_PLACEHOLDER_20</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFAC_KEY_PLACEHOLDER_21</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFAC_KEY_PLACEHOLDER_22</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFAC_KEY_PLACEHOLDER_23</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFAC_KEY_PLACEHOLDER_24</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFAC_KEY_PLACEHOLDER_25</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFAC_KEY_PLACEHOLDER_26</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFAC_KEY_PLACEHOLDER_27</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFAC_KEY_PLACEHOLDER_28</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFAC_KEY_PLACEHOLDER_29</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFAC_KEY_PLACEHOLDER_30</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "  <string>AFAC_KEY_PLACEHOLDER_31</string>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "</ArrayOfString>")> _
    Public ReadOnly Property AFACString() As Global.System.Collections.Specialized.StringCollection
        Get
            Return CType(Me("AFACString"), Global.System.Collections.Specialized.StringCollection)
        End Get
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("2001-01-01")> _
    Public Property AFendDateTime() As Date
        Get
            Return CType(Me("AFendDateTime"), Date)
        End Get
        Set(ByVal value As Date)
            Me("AFendDateTime") = value
        End Set
    End Property
End Class

Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Module MySettingsProperty
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.BelreDor.Settings
            Get
                Return Global.BelreDor.Settings.Default
            End Get
        End Property
    End Module
End Namespace
