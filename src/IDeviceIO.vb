Public Interface IDeviceIO
    'Writing to device
    Property Device() As DvHandler

    ''' <summary>
    ''' CreateContent builds the text that Write then stores under filenm; GetResult is the read
    ''' side.
    ''' </summary>
    Function CreateContent(ByVal obj As Object) As String
    Function Write(ByVal filenm As String, ByVal content As String) As Boolean 'for writing object to a file for driver, example: write object as a hl7 message to a file

    'Reading from device
    Function GetResult() As Object

End Interface
