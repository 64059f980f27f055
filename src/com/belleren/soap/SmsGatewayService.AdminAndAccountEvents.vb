' Declares the completion events for a SOAP web service client built on SoapHttpClientProtocol,
' one public event per remote operation. The operations cover administration, account
' verification, user details and CLIs, credit limits and sub-user credits, SMS reply campaigns,
' and product or version queries. Each event has its own delegate type, so a caller subscribes
' with AddHandler or WithEvents only to the operation it started. Nothing in this file raises the
' events. Option Strict Off permits late binding and implicit narrowing conversions here.
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.belleren.soap
	
	Partial Public Class SmsGatewayService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' The numeric suffix is part of the name as it stands. This event and its delegate type
        ''' are distinct from any unsuffixed event.
        ''' </summary>
        Public Event AdminApproveTransaction1Completed As AdminApproveTransaction1CompletedEventHandler

        Public Event AdminCancelTransactionCompleted As AdminCancelTransactionCompletedEventHandler

        Public Event AdminUserAccountNameCompleted As AdminUserAccountNameCompletedEventHandler

        Public Event UserMobileVerifiedCompleted As UserMobileVerifiedCompletedEventHandler

        Public Event UserEmailVerifiedCompleted As UserEmailVerifiedCompletedEventHandler

        ''' <summary>
        ''' The Verify events are separate from the UserEmailVerified and UserMobileVerified events
        ''' above, each with its own delegate type. A handler attached to one pair is not called for
        ''' the other.
        ''' </summary>
        Public Event VerifyUserEmailAddressCompleted As VerifyUserEmailAddressCompletedEventHandler

        Public Event VerifyUserMobileNumberCompleted As VerifyUserMobileNumberCompletedEventHandler

        ''' <summary>
        ''' Each of the three existence checks has its own event, so a subscriber can tell which
        ''' check finished without inspecting the result.
        ''' </summary>
        Public Event AdminUserExistsCompleted As AdminUserExistsCompletedEventHandler

        Public Event AdminEmailExistsCompleted As AdminEmailExistsCompletedEventHandler

        Public Event AdminContactNumberExistsCompleted As AdminContactNumberExistsCompletedEventHandler

        Public Event AdminDeleteUserCompleted As AdminDeleteUserCompletedEventHandler

        Public Event AdminSendQueuedMessageCompleted As AdminSendQueuedMessageCompletedEventHandler

        Public Event AdminSendEmailCompleted As AdminSendEmailCompletedEventHandler

        Public Event GatewayVersionCompleted As GatewayVersionCompletedEventHandler

        Public Event GetProductVersionCompleted As GetProductVersionCompletedEventHandler

        Public Event GetProductBroadcastCompleted As GetProductBroadcastCompletedEventHandler

        Public Event ErrorMessageCompleted As ErrorMessageCompletedEventHandler

        Public Event AddProductErrorCompleted As AddProductErrorCompletedEventHandler

        Public Event GetSmsReplyCampaignsCompleted As GetSmsReplyCampaignsCompletedEventHandler

        Public Event GetSmsReplyCampaignsAndNumbersCompleted As GetSmsReplyCampaignsAndNumbersCompletedEventHandler

        Public Event GetSmsRepliesListCompleted As GetSmsRepliesListCompletedEventHandler

        ''' <summary>
        ''' This is a separate event from GetSmsRepliesListCompleted, with a different delegate
        ''' type, so a handler on one receives nothing from the other.
        ''' </summary>
        Public Event GetSmsRepliesList1Completed As GetSmsRepliesList1CompletedEventHandler

        Public Event GetSmsRepliesCompleted As GetSmsRepliesCompletedEventHandler

        ''' <summary>
        ''' GetSmsReplies1Completed and GetSmsRepliesCompleted are distinct events in the same way.
        ''' </summary>
        Public Event GetSmsReplies1Completed As GetSmsReplies1CompletedEventHandler

        ''' <summary>
        ''' The low and upper limits each have their own get and set events, four in all. A caller
        ''' that sets a limit and then reads it back must subscribe to both events involved.
        ''' </summary>
        Public Event GetUserLowLimitCompleted As GetUserLowLimitCompletedEventHandler

        Public Event GetUserUpperLimitCompleted As GetUserUpperLimitCompletedEventHandler

        Public Event SetUserLowLimitCompleted As SetUserLowLimitCompletedEventHandler

        Public Event SetUserUpperLimitCompleted As SetUserUpperLimitCompletedEventHandler

        Public Event DeleteQueuedMessageCompleted As DeleteQueuedMessageCompletedEventHandler

        Public Event SendAccountDetailsCompleted As SendAccountDetailsCompletedEventHandler

        Public Event SetUserPasswordCompleted As SetUserPasswordCompletedEventHandler

        Public Event SetUserEmailCompleted As SetUserEmailCompletedEventHandler

        Public Event GetUserEmailCompleted As GetUserEmailCompletedEventHandler

        Public Event GetSubUserDetailsCompleted As GetSubUserDetailsCompletedEventHandler

        Public Event GetParentAccountCompleted As GetParentAccountCompletedEventHandler

        Public Event ValidParentAccountCompleted As ValidParentAccountCompletedEventHandler

        Public Event GetUserDetailsCompleted As GetUserDetailsCompletedEventHandler

        Public Event GetUserCLIsCompleted As GetUserCLIsCompletedEventHandler

        Public Event GetUserDefaultCLICompleted As GetUserDefaultCLICompletedEventHandler

        Public Event SetUserDefaultCLICompleted As SetUserDefaultCLICompletedEventHandler

        Public Event AddUserCLICompleted As AddUserCLICompletedEventHandler

        Public Event SetUserCLIsCompleted As SetUserCLIsCompletedEventHandler

        Public Event SetUserDetailsCompleted As SetUserDetailsCompletedEventHandler

        Public Event GetUserAccountNameCompleted As GetUserAccountNameCompletedEventHandler

        Public Event GetUserPermissionCompleted As GetUserPermissionCompletedEventHandler

        ''' <summary>
        ''' The three validity checks, for user, admin and gateway admin accounts, raise separate
        ''' events.
        ''' </summary>
        Public Event ValidUserAccountCompleted As ValidUserAccountCompletedEventHandler

        Public Event ValidAdminAccountCompleted As ValidAdminAccountCompletedEventHandler

        Public Event ValidGwAdminAccountCompleted As ValidGwAdminAccountCompletedEventHandler

        ''' <summary>
        ''' Adding and deleting sub-user credits use separate events, so one handler does not see
        ''' both outcomes unless it is attached to each.
        ''' </summary>
        Public Event AddCreditsSubUserCompleted As AddCreditsSubUserCompletedEventHandler

        Public Event DeleteCreditsSubUserCompleted As DeleteCreditsSubUserCompletedEventHandler

        Public Event SetAccountActiveCompleted As SetAccountActiveCompletedEventHandler

    End Class

End Namespace
