Imports SearchObject
Imports GPC.Interfaces

''' <summary>
''' Each setter marks the request dirty, except the upload and result fields. String setters that
''' compare first mark it dirty only when the text actually differs.
''' </summary>
Public Class PathologyRequest
    Implements ISearchableObjectProvider

    ''' <summary>
    ''' Stays -1 for a request built with New() until setId assigns the stored ID.
    ''' </summary>
    Private mvarID As Integer = -1
    Private mvarDate As DateTime = DateTime.MinValue
    Private mvarTime As DateTime = DateTime.MinValue
    Private mvarPathology As Pathology
    Private mvarPatient As PatientDetails
    Private mvarDoctor As StaffDetails
    Private mvarRequests As RequestsCollection
    Private mvarObservations As ObservationsCollection
    Private mvarNotes As String
    Private mvarIdentified As String
    Private mvarIsNew As Boolean = True
    Private mvarIsDirty As Boolean = False
    Private mvarCopies As RequestCopies
    Private mvarUrgent As Boolean = False
    Private mvarExempt As Boolean = False
    Private _MDTests As String
    Private _MDPathName As String
    Private _IsMDData As Boolean = False
    Private mvarIsDB As Boolean = False
    Private mvarTextRequest As String
    Private mvarUploadStatus As String
    Private mvarResultStatus As String
    Private mvarUploadMessageID As String
    Private mvarUploadSeqNo As String
    Private mvarUploadPlacerGroupNo As String
    Private mvarEorderBarcode As String


    ''' <summary>
    ''' A fresh request starts new but not dirty, so it only counts as changed once a property is
    ''' set.
    ''' </summary>
    Public Sub New()
        mvarIsNew = True
        mvarIsDirty = False
    End Sub

    ''' <summary>
    ''' Represents an existing record, so it is neither new nor dirty until a property is set.
    ''' </summary>
    Public Sub New(ByVal id As Integer)
        mvarIsNew = False
        mvarID = id
        mvarIsDirty = False
    End Sub

    ''' <summary>
    ''' The MDTests datafield on the request
    ''' </summary>
    ''' <value>A semi-colon delimited string containing test ids of individual tests requested</value>
    ''' <returns>String</returns>
    Public Property MDTests() As String
        Get
            Return _MDTests
        End Get
        Set(ByVal Value As String)
            _MDTests = Value
            mvarIsDirty = True
        End Set
    End Property

    Public Property IsMDData() As Boolean
        Get
            Return _IsMDData
        End Get
        Set(ByVal Value As Boolean)
            _IsMDData = Value
            mvarIsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' The Pathologist name stored in this datafield, can be blank for IsMDData=False
    ''' </summary>
    ''' <value>Stored in MDPathName MD field, will overwrite this value if set on bound record</value>
    ''' <returns>String</returns>
    Public Property MDPathName() As String
        Get
            Return _MDPathName
        End Get
        Set(ByVal Value As String)
            _MDPathName = Value
            mvarIsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Unique ID
    ''' </summary>
    Public ReadOnly Property ID() As Integer
        Get
            Return mvarID
        End Get
    End Property

    ''' <summary>
    ''' Date of request
    ''' </summary>
    Public Property RequestDate() As Date
        Get
            Return mvarDate
        End Get
        Set(ByVal Value As Date)
            mvarDate = Value
            mvarIsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Time of request
    ''' </summary>
    Public Property RequestTime() As Date
        Get
            Return mvarTime
        End Get
        Set(ByVal Value As Date)
            mvarTime = Value
            mvarIsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Is the patient identified?
    ''' </summary>
    Public Property isIdentified() As String
        Get
            Return mvarIdentified
        End Get
        Set(ByVal Value As String)
            ' StrComp with CompareMethod.Text ignores case and treats Nothing as "". Changing
            ' "yes" to "YES", or Nothing to "", keeps the old value and leaves the dirty flag as
            ' it was.
            If StrComp(Value, isIdentified, CompareMethod.Text) <> 0 Then
                mvarIdentified = Value
                mvarIsDirty = True
            End If
        End Set
    End Property


    ''' <summary>
    ''' Pathology for this request
    ''' </summary>
    Public Property RequestPathology() As Pathology
        Get
            Return mvarPathology
        End Get
        Set(ByVal Value As Pathology)
            mvarPathology = Value
            mvarIsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' The doctor requesting the pathology
    ''' </summary>
    Public Property RequestingDoctor() As StaffDetails
        Get
            Return mvarDoctor
        End Get
        Set(ByVal Value As StaffDetails)
            mvarDoctor = Value
            mvarIsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' The patient on whom the pathology is being requested
    ''' </summary>
    Public Property RequestedPatient() As PatientDetails
        Get
            Return mvarPatient
        End Get
        Set(ByVal Value As PatientDetails)
            mvarPatient = Value
            mvarIsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' The collection of requests on this request (Tests on the pathology)
    ''' </summary>
    Public Property SelectedRequests() As RequestsCollection
        Get
            Return mvarRequests
        End Get
        Set(ByVal Value As RequestsCollection)
            mvarRequests = Value
            mvarIsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' The collection of copies on this request (Recipients)
    ''' </summary>
    Public Property Copies() As RequestCopies
        Get
            Return mvarCopies
        End Get
        Set(ByVal Value As RequestCopies)
            mvarCopies = Value
            mvarIsDirty = True
        End Set
    End Property

    Public Property SelectedObservations() As ObservationsCollection
        Get
            Return mvarObservations
        End Get
        Set(ByVal Value As ObservationsCollection)
            mvarObservations = Value
            mvarIsDirty = True
        End Set
    End Property

    Public Property Notes() As String
        Get
            Return mvarNotes
        End Get
        Set(ByVal Value As String)
            ' Same case-insensitive check as isIdentified, so a change of case alone is not
            ' stored.
            If StrComp(Value, Notes, CompareMethod.Text) <> 0 Then
                mvarNotes = Value
                mvarIsDirty = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The code of the pathology
    ''' </summary>
    Public ReadOnly Property PathologyCode() As String
        Get
            ' Requires RequestPathology to be set, unlike PathologyName, which returns "" when it
            ' is Nothing.
            Return RequestPathology.Code
        End Get
    End Property

    ''' <summary>
    ''' Shall the request be shown (and marked) as urgent?
    ''' </summary>
    Public Property isUrgent() As Boolean
        Get
            Return mvarUrgent
        End Get
        Set(ByVal Value As Boolean)
            mvarUrgent = Value
            mvarIsDirty = True
        End Set
    End Property


    ''' <summary>
    ''' If this parameter is true, then the Rule3 functionality has been overriden and patient is exempt.
    ''' </summary>
    Public Property IsRule3Exempt() As Boolean
        Get
            Return mvarExempt
        End Get
        Set(ByVal Value As Boolean)
            mvarExempt = Value
            mvarIsDirty = True
        End Set
    End Property

    Public Property IsDB() As Boolean
        Get
            Return mvarIsDB
        End Get
        Set(ByVal Value As Boolean)
            mvarIsDB = Value
            mvarIsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' If text based requests are enable via Setting TextBasedPathologyRequests
    ''' </summary>
    Public Property TextRequest() As String
        Get
            Return mvarTextRequest
        End Get
        Set(ByVal Value As String)
            ' Compares against the field directly; a change of case alone is ignored, as in Notes.
            If StrComp(Value, mvarTextRequest, CompareMethod.Text) <> 0 Then
                mvarTextRequest = Value
                mvarIsDirty = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The Provider Upload Status for a eOrders enabled provider
    ''' </summary>
    ''' <returns>Pending,Error,Completed</returns>
    Public Property UploadStatus() As String
        Get
            Return mvarUploadStatus
        End Get
        Set(ByVal Value As String)
            ' This setter and the upload and result setters below never mark the request dirty.
            ' Changing only these fields leaves the dirty state unchanged.
            mvarUploadStatus = Value
        End Set
    End Property

    Public Property ResultStatus() As String
        Get
            Return mvarResultStatus
        End Get
        Set(ByVal Value As String)
            mvarResultStatus = Value
        End Set
    End Property

    Public Property UploadMessageID() As String
        Get
            Return mvarUploadMessageID
        End Get
        Set(ByVal Value As String)
            mvarUploadMessageID = Value
        End Set
    End Property

    Public Property UploadSeqNo() As String
        Get
            Return mvarUploadSeqNo
        End Get
        Set(ByVal Value As String)
            mvarUploadSeqNo = Value
        End Set
    End Property

    Public Property UploadPlacerGroupNo() As String
        Get
            Return mvarUploadPlacerGroupNo
        End Get
        Set(ByVal Value As String)
            mvarUploadPlacerGroupNo = Value
        End Set
    End Property

    Public Property EorderBarcode() As String
        Get
            Return mvarEorderBarcode
        End Get
        Set(ByVal Value As String)
            mvarEorderBarcode = Value
        End Set
    End Property

    Public ReadOnly Property PatientID() As Integer
        Get
            ' Requires RequestedPatient to be set.
            Return RequestedPatient.ID
        End Get
    End Property

    Public ReadOnly Property PatientName() As String
        Get
            Return RequestedPatient.concatName()
        End Get
    End Property

    Public ReadOnly Property PathologyName() As String
        Get
            ' When IsMDData is True, MDPathName is returned even if RequestPathology is also set.
            If IsMDData = True Then Return MDPathName
            If RequestPathology Is Nothing Then Return ""
            Return RequestPathology.Name
        End Get
    End Property


    Public ReadOnly Property DoctorName() As String
        Get
            ' Requires RequestingDoctor to be set, as DoctorCode does.
            Return RequestingDoctor.StaffName
        End Get
    End Property

    Public ReadOnly Property DoctorCode() As String
        Get
            Return RequestingDoctor.Key
        End Get
    End Property

    ''' <summary>
    ''' Marks this item as dirty
    ''' All commit()'s of this item will save if this is set, 
    ''' </summary>
    Public Sub makeDirty()
        mvarIsDirty = True
    End Sub

    ''' <summary>
    ''' Indicates this object has not yet been saved to the database
    ''' All commit()'s of this item will attempt to insert if this is set
    ''' </summary>
    Public Sub makeNew()
        mvarIsNew = True
    End Sub

    ''' <summary>
    ''' Clears the new status of this item.
    ''' Recommend only sub classes use this.
    ''' </summary>
    ''' <remarks>Used to insert data into the array when first creating the object rather than
    ''' hitting the database.  It allows creation of a full object in code when passed into an update procedure
    ''' that recognizes that it may be updating in the DB, and not inserting.</remarks>
    Public Sub clearNew()
        mvarIsNew = False
    End Sub

    ''' <summary>
    ''' Clears the dirty status of this object
    ''' </summary>
    Public Sub clearDirty()
        mvarIsDirty = False
    End Sub

    ''' <summary>
    ''' Used if this record has been commited - sets its id.
    ''' Should only be called if you"ve used MakeNew() prior.
    ''' </summary>
    ''' <param name="id">The Id to set it to</param>
    ''' <remarks>Internal method only - do not use outside this assembly</remarks>
    Friend Sub setId(ByVal id As Integer)
        ' Only the ID changes; the caller must clear the new and dirty flags separately with
        ' clearNew and clearDirty.
        mvarID = id
    End Sub


    Public Function getSearchableObject(ByVal typ As System.Type) As SearchObject.ISearchableObject Implements SearchObject.ISearchableObjectProvider.getSearchableObject
        ' Returns a new factory on each call, whatever type is passed in.
        Return New PathologyRequestFactory()
    End Function
End Class
