' Acts as a SOAP-over-HTTP client for a remote SMS gateway service. It inherits all request
' sending from SoapHttpClientProtocol and points it at a fixed service URL on construction. The
' constructor, the shadowed Url property and the shadowed UseDefaultCredentials property share one
' flag, useDefaultCredentialsSetExplicitly, which records whether the caller chose the credential
' setting or the constructor chose it for a local-file-system URL. Only a setting chosen by the
' constructor is undone when the URL later moves from a local-file-system address to another kind.
' Each remote operation gets its own SendOrPostCallback field and, for those declared here, a
' matching public Completed event for asynchronous use.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.belleren.soap
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="SmsGatewaySoapBinding", [Namespace]:="http://soap.belleren.com/soap/services/SmsGateway")>  _
    Partial Public Class SmsGatewayService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each SendOrPostCallback field belongs to the operation named before OperationCompleted.
        ''' The delegate type takes a single Object state argument, which is the form that
        ''' SynchronizationContext.Post and the base class's asynchronous invocation accept for
        ''' delivering a completion.
        ''' </summary>
        Private AdminGetUserPermissionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AdminSetUserPermissionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AdminFixUserPermissionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AdminSetDefaultGatewayOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AdminGetDefaultGatewayOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AdminSwitchToBackupGatewayOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AdminCreateBPayReferenceOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AdminCreateNewUserOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AdminAddCreditsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AdminAdoptSubUserOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AdminAddSmsReplyCampaignOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AdminAddSmsReplyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AdminAddSmsReplyWithTelcoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AdminAddSmsReplyPremiumOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AdminVerifySerialOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AdminAddCreditsFromSerialOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AdminApproveTransactionOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Names ending in 1, here and for GetSmsRepliesList1 and GetSmsReplies1, get a field of
        ''' their own, separate from their unsuffixed counterparts, so the callbacks for each pair
        ''' stay independent.
        ''' </summary>
        Private AdminApproveTransaction1OperationCompleted As System.Threading.SendOrPostCallback
        
        Private AdminCancelTransactionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AdminUserAccountNameOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UserMobileVerifiedOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UserEmailVerifiedOperationCompleted As System.Threading.SendOrPostCallback
        
        Private VerifyUserEmailAddressOperationCompleted As System.Threading.SendOrPostCallback
        
        Private VerifyUserMobileNumberOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AdminUserExistsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AdminEmailExistsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AdminContactNumberExistsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AdminDeleteUserOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AdminSendQueuedMessageOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AdminSendEmailOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GatewayVersionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProductVersionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProductBroadcastOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ErrorMessageOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AddProductErrorOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSmsReplyCampaignsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSmsReplyCampaignsAndNumbersOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSmsRepliesListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSmsRepliesList1OperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSmsRepliesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSmsReplies1OperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserLowLimitOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserUpperLimitOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetUserLowLimitOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetUserUpperLimitOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteQueuedMessageOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SendAccountDetailsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetUserPasswordOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetUserEmailOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserEmailOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSubUserDetailsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetParentAccountOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ValidParentAccountOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserDetailsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserCLIsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserDefaultCLIOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetUserDefaultCLIOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AddUserCLIOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetUserCLIsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetUserDetailsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserAccountNameOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserPermissionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ValidUserAccountOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ValidAdminAccountOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ValidGwAdminAccountOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AddCreditsSubUserOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteCreditsSubUserOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetAccountActiveOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CreateSubUserWithCreditsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CreateSubUserOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteSubUserOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ListSubAccountsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SubAccountCreditsAvailableOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SubAccountGetUserAccountNameOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CreditsAvailableOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SendEmailOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SendPersonalizedEmailOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SendMultiPersonalizedMultiDestinationEmailOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SendSmsMultiDestinationMTOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SendSmsMultiDestinationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private QueuePersonalizedMultiDestinationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private QueueMultiPersonalizedMultiDestinationOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The new_ prefix is part of this field's name and sets it apart from
        ''' QueueMultiPersonalizedMultiDestinationOperationCompleted two fields above, which is a
        ''' separate field.
        ''' </summary>
        Private new_QueueMultiPersonalizedMultiDestinationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SendPersonalizedMultiDestinationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SendMultiPersonalizedMultiDestinationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private QueueSmsMultiDestinationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SendSmsFromOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SendSmsUnicodeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SendSmsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SendSmsWithGatewayOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SendCDMASmsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SendSmsWithWapPushOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SendMTSmsWithWapPushOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SendMTSmsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SendSmsAVMultiDestinationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SendMMSOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SendMultiPersonalizedSAVMultiDestinationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SendSAVOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DecryptSAVOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTotalCreditsUsedOperationCompleted As System.Threading.SendOrPostCallback
        
        Private QueueSmsFromOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SendSmsManualOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' makeCallFrom keeps the lowercase initial of its operation name. Visual Basic identifiers
        ''' are case-insensitive, so a field spelled MakeCallFromOperationCompleted could not sit
        ''' beside it in this class.
        ''' </summary>
        Private makeCallFromOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUsersContactNumOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Records whether UseDefaultCredentials reflects a deliberate choice (True) or one the
        ''' constructor made for a local-file-system URL (False). The Url setter reads it to decide
        ''' whether to revert that choice. Boolean fields start False, but the constructor assigns
        ''' this one on both branches.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' Assigning through Me.Url runs the shadowed setter below rather than setting the base
            ' property directly, so its local-to-remote check already runs here, while
            ' useDefaultCredentialsSetExplicitly still holds its initial False.
            Me.Url = "http://soap.belleren.com/soap/services/SmsGateway"
            ' Only a URL that the base class reports as a local-file-system web service turns
            ' default credentials on automatically. Any other URL leaves the inherited credential
            ' setting as it was.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' Goes through the shadowed property, whose setter also sets
                ' useDefaultCredentialsSetExplicitly to True as a side effect.
                Me.UseDefaultCredentials = true
                ' Must come after the assignment above, because it overwrites the True that the
                ' UseDefaultCredentials setter just stored. It marks this setting as automatic so
                ' that a later move to a non-local URL can switch it off. Swapping the two lines
                ' would leave the flag True and the credentials would stay on.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local starting URL the flag is set True even though no credential was
                ' assigned. The only other write to the flag also stores True, so the Url setter
                ' never resets credentials on such an instance.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows hides the base Url rather than overriding it. The credential check below
        ''' therefore runs only when the property is reached through a SmsGatewayService-typed
        ''' reference; an assignment through a SoapHttpClientProtocol-typed variable skips it.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three conditions must hold before credentials are dropped: the current URL
                ' is local, the credential setting came from the constructor, and the new URL is
                ' not local. For example, an instance constructed with a local URL (credentials
                ' on, flag False) and then given a remote URL has its credentials turned off. If
                ' the caller set UseDefaultCredentials in between, the flag is True and nothing
                ' changes.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly so the flag stays False. Going through
                    ' Me.UseDefaultCredentials would record this automatic reset as an explicit
                    ' choice.
                    MyBase.UseDefaultCredentials = false
                End If
                ' Assigned only after the check, because the check reads the old URL through
                ' MyBase.Url. Setting it first would compare the new URL against itself.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Also shadowed, so only assignments made through this class's type record the
        ''' explicit-choice flag that the Url setter depends on.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Any assignment counts as explicit here, including one that repeats the current
                ' value or one made by the constructor. The constructor clears the flag right
                ' afterwards when it wants the setting treated as automatic.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event AdminGetUserPermissionCompleted As AdminGetUserPermissionCompletedEventHandler
        
        '''<remarks/>
        Public Event AdminSetUserPermissionCompleted As AdminSetUserPermissionCompletedEventHandler
        
        '''<remarks/>
        Public Event AdminFixUserPermissionCompleted As AdminFixUserPermissionCompletedEventHandler
        
        '''<remarks/>
        Public Event AdminSetDefaultGatewayCompleted As AdminSetDefaultGatewayCompletedEventHandler
        
        '''<remarks/>
        Public Event AdminGetDefaultGatewayCompleted As AdminGetDefaultGatewayCompletedEventHandler
        
        '''<remarks/>
        Public Event AdminSwitchToBackupGatewayCompleted As AdminSwitchToBackupGatewayCompletedEventHandler
        
        '''<remarks/>
        Public Event AdminCreateBPayReferenceCompleted As AdminCreateBPayReferenceCompletedEventHandler
        
        '''<remarks/>
        Public Event AdminCreateNewUserCompleted As AdminCreateNewUserCompletedEventHandler
        
        '''<remarks/>
        Public Event AdminAddCreditsCompleted As AdminAddCreditsCompletedEventHandler
        
        '''<remarks/>
        Public Event AdminAdoptSubUserCompleted As AdminAdoptSubUserCompletedEventHandler
        
        '''<remarks/>
        Public Event AdminAddSmsReplyCampaignCompleted As AdminAddSmsReplyCampaignCompletedEventHandler
        
        '''<remarks/>
        Public Event AdminAddSmsReplyCompleted As AdminAddSmsReplyCompletedEventHandler
        
        '''<remarks/>
        Public Event AdminAddSmsReplyWithTelcoCompleted As AdminAddSmsReplyWithTelcoCompletedEventHandler
        
        '''<remarks/>
        Public Event AdminAddSmsReplyPremiumCompleted As AdminAddSmsReplyPremiumCompletedEventHandler
        
        '''<remarks/>
        Public Event AdminVerifySerialCompleted As AdminVerifySerialCompletedEventHandler
        
        '''<remarks/>
        Public Event AdminAddCreditsFromSerialCompleted As AdminAddCreditsFromSerialCompletedEventHandler
        
        '''<remarks/>
        Public Event AdminApproveTransactionCompleted As AdminApproveTransactionCompletedEventHandler
        
    End Class
    
End Namespace
