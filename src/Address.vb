''' <summary>
''' Holds the parts of a postal address, marks itself dirty when a part changes, and formats the
''' parts as text. Each setter stores a value only when StrComp finds it different ignoring case,
''' and isDirty then stays set until clearDirty is called. FullAddress, FulAddressLine and
''' GetAddress join the non-blank parts in the order addr1, addr2, suburb, state, pCode, each with
''' its own separators, and none of them includes country.
''' </summary>
<Serializable()> Public Class Address

#Region "Member Variables"

    Private m_addr1 As String
    Private m_addr2 As String
    Private m_suburb As String
    Private m_pCode As String
    Private m_state As String
    Private m_country As String
    Private m_isDirty As Boolean
#End Region


#Region "Property Procedures"

    'Need to stop warnings when converting from
    'Null Databases
    'StrComp implicitly converts Variants and Object
    'To Strings where possible
    '--------------------------
    Public Property addr1() As String
        Get
            Return m_addr1
        End Get
        Set(ByVal Value As String)
            ' StrComp returns 0 for equal strings, so the If passes only on a difference; with
            ' vbTextCompare a change of case alone, such as "main st" to "Main St", is neither
            ' stored nor marks the address dirty.
            If StrComp(Value, m_addr1, vbTextCompare) Then
                m_addr1 = Value
                m_isDirty = True
            End If
        End Set
    End Property

    Public Property addr2() As String
        Get
            Return m_addr2
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, m_addr2, vbTextCompare) Then
                m_addr2 = Value
                m_isDirty = True
            End If
        End Set
    End Property

    Public Property suburb() As String
        Get
            Return m_suburb
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, m_suburb, vbTextCompare) Then
                m_suburb = Value
                m_isDirty = True
            End If
        End Set
    End Property

    Public Property pCode() As String
        Get
            Return m_pCode
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, m_pCode, vbTextCompare) Then
                m_pCode = Value
                m_isDirty = True
            End If
        End Set
    End Property

    Public Property state() As String
        Get
            Return m_state
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, m_state, vbTextCompare) Then
                m_state = Value
                m_isDirty = True
            End If
        End Set
    End Property

    Public Property country() As String
        Get
            Return m_country
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, m_country, vbTextCompare) Then
                m_country = Value
                m_isDirty = True
            End If
        End Set
    End Property

    <Runtime.Serialization.IgnoreDataMember()> Public ReadOnly Property FullAddress() As String
        Get
            ' ret starts as Nothing, so when every part is blank the property returns Nothing
            ' rather than an empty string; state and pCode share the last line, for example "NSW
            ' 2000".
            Dim ret As String
            If Not HWSCommon.MdlCommon.IsBlank(addr1) Then
                ret = addr1 & vbLf
            End If
            If Not HWSCommon.MdlCommon.IsBlank(addr2) Then
                ret &= addr2 & vbLf
            End If
            If Not HWSCommon.MdlCommon.IsBlank(suburb) Then
                ret &= suburb & vbLf
            End If
            If Not HWSCommon.MdlCommon.IsBlank(state) Then
                ret &= state & " "
            End If

            If Not HWSCommon.MdlCommon.IsBlank(pCode) Then
                ret &= pCode
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' With addr1 "1 Main St", suburb "Hill", state "NSW" and pCode "2000" this yields "1 Main St,
    ''' Hill, NSW 2000"; a blank pCode leaves a trailing space after the state.
    ''' </summary>
    <Runtime.Serialization.IgnoreDataMember()> Public ReadOnly Property FulAddressLine() As String
        Get
            Dim ret As String
            If Not HWSCommon.MdlCommon.IsBlank(addr1) Then
                ret = addr1 & ", "
            End If

            If Not HWSCommon.MdlCommon.IsBlank(addr2) Then
                ret &= addr2 & ", "
            End If

            If Not HWSCommon.MdlCommon.IsBlank(suburb) Then
                ret &= suburb & ", "
            End If

            If Not HWSCommon.MdlCommon.IsBlank(state) Then
                ret &= state & " "
            End If

            If Not HWSCommon.MdlCommon.IsBlank(pCode) Then
                ret &= pCode
            End If
            Return ret
        End Get
    End Property

    <Runtime.Serialization.IgnoreDataMember()> Public ReadOnly Property isDirty() As Boolean
        Get
            Return m_isDirty
        End Get
    End Property

    ''' <summary>
    ''' Only this method lowers the flag; the setters can only raise it.
    ''' </summary>
    Public Sub clearDirty()
        m_isDirty = False
    End Sub

#End Region

#Region "Methods"
    ''' <summary>
    ''' Unlike FullAddress, lines end in vbCrLf and the result is never Nothing; Trim treats a
    ''' Nothing part as blank, so it is skipped.
    ''' </summary>
    Public Function GetAddress() As String
        Dim fullAddress As New System.Text.StringBuilder
        If Trim(addr1) <> "" Then
            fullAddress.Append(Me.addr1)
            fullAddress.Append(vbCrLf)
        End If
        If Trim(addr2) <> "" Then
            fullAddress.Append(Me.addr2)
            fullAddress.Append(vbCrLf)
        End If
        If Trim(suburb) <> "" Then
            fullAddress.Append(Me.suburb)
            fullAddress.Append(vbCrLf)
        End If
        If Trim(state) <> "" Then
            fullAddress.Append(Me.state)
            fullAddress.Append(" ")
        End If
        If Trim(pCode) <> "" Then
            fullAddress.Append(Me.pCode)
        End If
        ' Trimming drops the separator left after the last part present, so "1 Main St" & vbCrLf
        ' becomes "1 Main St" and a trailing "NSW " becomes "NSW".
        Return fullAddress.ToString.Trim.Trim(New Char() {ControlChars.Cr})
    End Function
#End Region

End Class
