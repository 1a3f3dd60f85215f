Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("icrp_sup.Resources", GetType(Resources).Assembly)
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
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property Button_Advanced() As String
            Get
                Return ResourceManager.GetString("Button_Advanced", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Button_QuickStart() As String
            Get
                Return ResourceManager.GetString("Button_QuickStart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Button_Register3() As String
            Get
                Return ResourceManager.GetString("Button_Register3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Button_Register4() As String
            Get
                Return ResourceManager.GetString("Button_Register4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Confirm() As String
            Get
                Return ResourceManager.GetString("Confirm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DefaultChannelName() As String
            Get
                Return ResourceManager.GetString("DefaultChannelName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Failed() As String
            Get
                Return ResourceManager.GetString("Failed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_Action10() As String
            Get
                Return ResourceManager.GetString("Item_Action10", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_Action11() As String
            Get
                Return ResourceManager.GetString("Item_Action11", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_Action12() As String
            Get
                Return ResourceManager.GetString("Item_Action12", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_Action13() As String
            Get
                Return ResourceManager.GetString("Item_Action13", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_Action20() As String
            Get
                Return ResourceManager.GetString("Item_Action20", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_Action21() As String
            Get
                Return ResourceManager.GetString("Item_Action21", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_Action22() As String
            Get
                Return ResourceManager.GetString("Item_Action22", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_Action23() As String
            Get
                Return ResourceManager.GetString("Item_Action23", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_Action60() As String
            Get
                Return ResourceManager.GetString("Item_Action60", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_Action61() As String
            Get
                Return ResourceManager.GetString("Item_Action61", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_Action62() As String
            Get
                Return ResourceManager.GetString("Item_Action62", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Item_Action63() As String
            Get
                Return ResourceManager.GetString("Item_Action63", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Label_BlinkOnNewsCheckBox_Long() As String
            Get
                Return ResourceManager.GetString("Label_BlinkOnNewsCheckBox_Long", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Label_Channel() As String
            Get
                Return ResourceManager.GetString("Label_Channel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Label_InterruptChannel() As String
            Get
                Return ResourceManager.GetString("Label_InterruptChannel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_AlertRegistration() As String
            Get
                Return ResourceManager.GetString("Message_AlertRegistration", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_AlertUnder15Minutes() As String
            Get
                Return ResourceManager.GetString("Message_AlertUnder15Minutes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_ConfirmDeleteAllChannels() As String
            Get
                Return ResourceManager.GetString("Message_ConfirmDeleteAllChannels", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_ConfirmDeleteOneChannel() As String
            Get
                Return ResourceManager.GetString("Message_ConfirmDeleteOneChannel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_EmptyChannelURL1() As String
            Get
                Return ResourceManager.GetString("Message_EmptyChannelURL1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_EmptyChannelURL2() As String
            Get
                Return ResourceManager.GetString("Message_EmptyChannelURL2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_ExceedSizeLimit() As String
            Get
                Return ResourceManager.GetString("Message_ExceedSizeLimit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_FailedToAutoSaveXML() As String
            Get
                Return ResourceManager.GetString("Message_FailedToAutoSaveXML", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_FailedToGetProxySettings() As String
            Get
                Return ResourceManager.GetString("Message_FailedToGetProxySettings", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_FailedToLoadXML() As String
            Get
                Return ResourceManager.GetString("Message_FailedToLoadXML", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_FailedToLoadXML1() As String
            Get
                Return ResourceManager.GetString("Message_FailedToLoadXML1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_FailedToLoadXML2() As String
            Get
                Return ResourceManager.GetString("Message_FailedToLoadXML2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_FailedToSaveXML() As String
            Get
                Return ResourceManager.GetString("Message_FailedToSaveXML", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_InvalidChannelURL1() As String
            Get
                Return ResourceManager.GetString("Message_InvalidChannelURL1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_InvalidChannelURL2() As String
            Get
                Return ResourceManager.GetString("Message_InvalidChannelURL2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_InvalidChannelURLNotHTTP() As String
            Get
                Return ResourceManager.GetString("Message_InvalidChannelURLNotHTTP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_InvalidCharInChannelName() As String
            Get
                Return ResourceManager.GetString("Message_InvalidCharInChannelName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_InvalidGateway() As String
            Get
                Return ResourceManager.GetString("Message_InvalidGateway", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_InvalidNameServer() As String
            Get
                Return ResourceManager.GetString("Message_InvalidNameServer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_InvalidNewIPAddress() As String
            Get
                Return ResourceManager.GetString("Message_InvalidNewIPAddress", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_InvalidProxyAddress() As String
            Get
                Return ResourceManager.GetString("Message_InvalidProxyAddress", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_InvalidSubnetMask() As String
            Get
                Return ResourceManager.GetString("Message_InvalidSubnetMask", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Message_UnselectedIPAddress() As String
            Get
                Return ResourceManager.GetString("Message_UnselectedIPAddress", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RSS_Empty() As String
            Get
                Return ResourceManager.GetString("RSS_Empty", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RSS_FailedToGet() As String
            Get
                Return ResourceManager.GetString("RSS_FailedToGet", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RSS_NoMessageToShow() As String
            Get
                Return ResourceManager.GetString("RSS_NoMessageToShow", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RSS_Preview() As String
            Get
                Return ResourceManager.GetString("RSS_Preview", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Status_Cancel() As String
            Get
                Return ResourceManager.GetString("Status_Cancel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Status_Ready() As String
            Get
                Return ResourceManager.GetString("Status_Ready", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Status_Reboot() As String
            Get
                Return ResourceManager.GetString("Status_Reboot", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Status_RebootFailed() As String
            Get
                Return ResourceManager.GetString("Status_RebootFailed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Status_Search() As String
            Get
                Return ResourceManager.GetString("Status_Search", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Status_SearchFailed() As String
            Get
                Return ResourceManager.GetString("Status_SearchFailed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Status_SetModeIn() As String
            Get
                Return ResourceManager.GetString("Status_SetModeIn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Status_SetModeInFailed() As String
            Get
                Return ResourceManager.GetString("Status_SetModeInFailed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Status_Write() As String
            Get
                Return ResourceManager.GetString("Status_Write", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Status_WriteFailed() As String
            Get
                Return ResourceManager.GetString("Status_WriteFailed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property String1() As String
            Get
                Return ResourceManager.GetString("String1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UnknownNetworkInterface() As String
            Get
                Return ResourceManager.GetString("UnknownNetworkInterface", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
