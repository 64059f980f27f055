''' <summary>
''' Result of GenerateHL7. ReferralToHL7 fills only MessageControlID and ReferralID and leaves the
''' rest at their defaults.
''' </summary>
Public Class HL7Data
    Public MessageControlID As String
    Public ReferralID As String
    Public SequenceNo As Integer
    Public PlacerGroupNoOnly As String        ' Is OBR.18 minus OBR.03
    Public PlacerGroupNoFull As String    ' Is OBR.18 including OBR.03
    Public DateOfTransmition As String      'Not supported
    Public ReceiveFacility As String            'transitional response/result parsed response

    Public ReceiveApp As String
    Public PlacerFacility As String

    Public HL7String As String
    Public GenerateComplete As Boolean
    Public FileDropComplete As Boolean    'File dropped into hl7 sent folder
    Public PlacerOrderNumber As String
    Public FillerOrderNumber As String    'Normally will be the same as PlacerOrderNumber
End Class
