''' <summary>
''' Enums for electronic address kinds, address books, and email direction, message type and status.
''' </summary>
Public Enum ElectronicAddressType
    email
    sms
End Enum
Public Enum AddressBookType
    Local
    Practitioner
    Practice
End Enum
Public Enum EmailDirection
    None = 0
    ''' <summary>
    ''' Square brackets let the keyword In serve as a member name; its value is 1.
    ''' </summary>
    [In] = 1
    Out = 2
End Enum
Public Enum EmailMsgType
    None = 0
    ORU = 1
    REF = 2
    ACK = 3
    MDM = 4
    Other = 90
End Enum
Public Enum EmailStatus
    None = 0
    Sent = 1
    AckError = 2
    AckReceived = 3
    Received = 4
    ReceivedError = 5
    ReceivedRejected = 6
    AckUnknown = 7
    Duplicate = 100
End Enum
