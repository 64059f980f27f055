Imports System.Collections.Generic
Imports System.Text

Namespace Global.GPC.SMShared

    ''' <summary>
    ''' The practice's secure-messaging settings: the facility it sends as, its HPIO and the GUID
    ''' that identifies it in referral IDs. SMSetting holds the settings of this practice, read once
    ''' from the settings store (SMSettingDB, an XML text); with nothing stored a new GUID is drawn.
    ''' </summary>
    Public Class SMSettings
        Public Property SendingFacilityName As String
        Public Property SendingHPIO As String
        Public Property GUID As System.Guid = System.Guid.NewGuid()

        Private Shared _SMSetting As SMSettings

        Public Shared ReadOnly Property SMSetting As SMSettings
            Get
                If _SMSetting Is Nothing Then
                    Dim ms As IO.MemoryStream = AllDataObjects.SMSettingDB.GetSMSetting()
                    If ms.Length > 0 Then
                        Dim xs As New Xml.Serialization.XmlSerializer(GetType(SMSettings))
                        _SMSetting = CType(xs.Deserialize(ms), SMSettings)
                    Else
                        _SMSetting = New SMSettings
                    End If
                End If
                Return _SMSetting
            End Get
        End Property
    End Class

    Namespace Common.Enums

        Public Enum Country
            Australia = 0
        End Enum

        ''' <summary>
        ''' RF1-1, referral status (HL7 table 0283): a completed referral is sent as accepted (A).
        ''' </summary>
        Public Enum ReferralStatus
            ReferralCompleted = 0
        End Enum

        ''' <summary>
        ''' RF1-2, referral priority (HL7 table 0280): routine (R).
        ''' </summary>
        Public Enum ReferralPriority
            Routine = 0
        End Enum

        ''' <summary>
        ''' The type of a referral; RF1-3 (HL7 table 0281) sends a general referral as medical (Med).
        ''' </summary>
        Public Enum ReferralType
            GeneralReferral = 0
        End Enum

        ''' <summary>
        ''' RF1-5, referral category (HL7 table 0284): Both stands for inpatient or outpatient
        ''' care and is sent as ambulatory (A).
        ''' </summary>
        Public Enum ReferralCategory
            Both = 0
        End Enum

    End Namespace

    Namespace HL7Model

        ''' <summary>
        ''' PRD-1, the role of a provider in a referral (HL7 table 0286): the referring family GP
        ''' (RP), the provider referred to (RT) and a provider sent a copy (CP).
        ''' </summary>
        Public Enum ProviderRole
            FamilyGPRole = 0
            ToRole = 1
            CopyToRole = 2
        End Enum

        ''' <summary>
        ''' HL7 v2 encoding: fields are separated by |, components by ^, repetitions by ~ and
        ''' subcomponents by &amp;; a separator or \ inside a value is written as an escape.
        ''' </summary>
        Friend NotInheritable Class HL7Text
            Private Sub New()
            End Sub

            Public Shared Function Esc(ByVal value As String) As String
                If String.IsNullOrEmpty(value) Then Return ""
                Dim sb As New StringBuilder
                For Each c As Char In value
                    Select Case c
                        Case "\"c : sb.Append("\E\")
                        Case "|"c : sb.Append("\F\")
                        Case "^"c : sb.Append("\S\")
                        Case "&"c : sb.Append("\T\")
                        Case "~"c : sb.Append("\R\")
                        Case Else : sb.Append(c)
                    End Select
                Next
                Return sb.ToString()
            End Function

            Public Shared Function Unesc(ByVal value As String) As String
                If String.IsNullOrEmpty(value) Then Return value
                Return System.Text.RegularExpressions.Regex.Replace(value, "\\([EFSTR])\\", Function(m As System.Text.RegularExpressions.Match) "\|^&~".Chars("EFSTR".IndexOf(m.Groups(1).Value)).ToString())
            End Function

            ''' <summary>
            ''' Joins the parts with the separator and drops the empty parts at the end.
            ''' </summary>
            Public Shared Function Join(ByVal sep As String, ByVal ParamArray parts() As String) As String
                Dim n As Integer = parts.Length
                While n > 0 AndAlso String.IsNullOrEmpty(parts(n - 1))
                    n -= 1
                End While
                Dim sb As New StringBuilder
                For i As Integer = 0 To n - 1
                    If i > 0 Then sb.Append(sep)
                    sb.Append(parts(i))
                Next
                Return sb.ToString()
            End Function

            Public Shared Function DateText(ByVal d As Nullable(Of Date)) As String
                If Not d.HasValue Then Return ""
                Return d.Value.ToString("yyyyMMdd")
            End Function
        End Class

        ''' <summary>
        ''' Hierarchic designator: namespace ID ^ universal ID ^ universal ID type.
        ''' </summary>
        Public Class HD
            Public Property NamespaceID As String
            Public Property UniversalID As String
            Public Property UniversalIDType As String

            Public Function ToHL7String() As String
                Return HL7Text.Join("^", HL7Text.Esc(NamespaceID), HL7Text.Esc(UniversalID), HL7Text.Esc(UniversalIDType))
            End Function

            ''' <summary>
            ''' Reads the components from HL7 text; escaped tells whether the text carries HL7
            ''' escapes to be undone.
            ''' </summary>
            Public Sub FromHL7String(ByVal text As String, ByVal escaped As Boolean)
                Dim parts() As String = If(text, "").Split("^"c)
                Dim get_ = Function(i As Integer) As String
                               If i >= parts.Length Then Return Nothing
                               Return If(escaped, HL7Text.Unesc(parts(i)), parts(i))
                           End Function
                NamespaceID = get_(0)
                UniversalID = get_(1)
                UniversalIDType = get_(2)
            End Sub
        End Class

        ''' <summary>
        ''' Person name: family ^ given ^ middle ^ suffix ^ prefix ^ degree ^ name type (L, legal).
        ''' </summary>
        Public Class XPN
            Public Property FamilyName As String
            Public Property GivenName As String
            Public Property Prefix As String

            Public Function ToHL7String() As String
                Return HL7Text.Join("^", HL7Text.Esc(FamilyName), HL7Text.Esc(GivenName), "", "", HL7Text.Esc(Prefix), "", "L")
            End Function
        End Class

        ''' <summary>
        ''' Address: street ^ second line ^ city ^ state ^ postcode ^ country.
        ''' </summary>
        Public Class XAD
            Public Property StreetAddress As String
            Public Property SecondStreetAddressLine As String
            Public Property City As String
            Public Property State As String
            Public Property PostCode As String
            Public Property Country As Common.Enums.Country

            Public Function ToHL7String() As String
                Return HL7Text.Join("^", HL7Text.Esc(StreetAddress), HL7Text.Esc(SecondStreetAddressLine), HL7Text.Esc(City), _
                                    HL7Text.Esc(State), HL7Text.Esc(PostCode), "AUS")
            End Function
        End Class

        ''' <summary>
        ''' Message header of a referral (REF^I12), HL7 2.3.1.
        ''' </summary>
        Public Class MSH
            Public Property SendingApplication As HD
            Public Property SendingFacility As HD
            Public Property ReceivingFacility As HD
            Public Property MessageControlId As String

            Public Function ToHL7String() As String
                Return "MSH|^~\&|" & Field(SendingApplication) & "|" & Field(SendingFacility) & "||" & Field(ReceivingFacility) & _
                    "|" & Now.ToString("yyyyMMddHHmmss") & "||REF^I12^REF_I12|" & HL7Text.Esc(MessageControlId) & "|P|2.3.1"
            End Function

            Private Shared Function Field(ByVal h As HD) As String
                If h Is Nothing Then Return ""
                Return h.ToHL7String()
            End Function
        End Class

        ''' <summary>
        ''' Referral information. OriginatingReferralID is already in its component form.
        ''' </summary>
        Public Class RF1
            Public Property ReferralStatus As Common.Enums.ReferralStatus
            Public Property ReferralPriority As Common.Enums.ReferralPriority
            Public Property ReferralType As Common.Enums.ReferralType
            Public Property ReferralCategory As Common.Enums.ReferralCategory
            Public Property OriginatingReferralID As String
            Public Property EffectiveDate As Nullable(Of Date)

            Private Shared ReadOnly StatusCodes() As String = {"A"}
            Private Shared ReadOnly PriorityCodes() As String = {"R"}
            Private Shared ReadOnly TypeCodes() As String = {"Med"}
            Private Shared ReadOnly CategoryCodes() As String = {"A"}

            Public Function ToHL7String() As String
                Return "RF1|" & StatusCodes(ReferralStatus) & "|" & PriorityCodes(ReferralPriority) & "|" & TypeCodes(ReferralType) & _
                    "||" & CategoryCodes(ReferralCategory) & "|" & OriginatingReferralID & "|" & HL7Text.DateText(EffectiveDate)
            End Function
        End Class

        ''' <summary>
        ''' Provider data: role | name | address | location | communication | preferred method |
        ''' identifiers | start date. IdentifierList is already in its component form.
        ''' </summary>
        Public Class PRD
            Public Property ProviderRole As ProviderRole
            Public Property ProviderName As XPN
            Public Property ProviderAddress As XAD
            Public Property ProviderCommunication As New List(Of Telecom)
            Public Property IdentifierList As String
            Public Property StartDate As Nullable(Of Date)

            Private Shared ReadOnly RoleCodes() As String = {"RP", "RT", "CP"}

            Public Function ToHL7String() As String
                Dim comm As New List(Of String)
                For Each t As Telecom In ProviderCommunication
                    comm.Add(TelecomText(t))
                Next
                Return "PRD|" & RoleCodes(ProviderRole) & "|" & If(ProviderName Is Nothing, "", ProviderName.ToHL7String()) & _
                    "|" & If(ProviderAddress Is Nothing, "", ProviderAddress.ToHL7String()) & "||" & String.Join("~", comm.ToArray()) & _
                    "||" & IdentifierList & "|" & HL7Text.DateText(StartDate)
            End Function

            ''' <summary>
            ''' A telecom as XTN: ^use^equipment^e-mail for an address, ^use^equipment^^^^number
            ''' for a number.
            ''' </summary>
            Private Shared Function TelecomText(ByVal t As Telecom) As String
                Select Case t.TelecomType
                    Case TelecomType.Email
                        Return "^NET^Internet^" & HL7Text.Esc(t.Value)
                    Case TelecomType.Facsimile
                        Return "^WPN^FX^^^^" & HL7Text.Esc(t.Value)
                    Case TelecomType.CellPhone
                        Return "^PRN^CP^^^^" & HL7Text.Esc(t.Value)
                    Case TelecomType.PrimaryHome
                        Return "^PRN^PH^^^^" & HL7Text.Esc(t.Value)
                    Case Else
                        Return "^WPN^PH^^^^" & HL7Text.Esc(t.Value)
                End Select
            End Function
        End Class

    End Namespace

End Namespace
