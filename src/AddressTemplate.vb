''' <summary>
''' Binds a TX Text Control editor to a letter template by keeping the template's name, record IDs
''' and user-defined entries, and placing merge fields into the editor. DisplayField describes one
''' field a user can insert. AddField asks it for a TemplateField through GetTemplateField, then
''' adds that field's GetField result to the editor's hyperlink collection or its text-field
''' collection, as DisplayField.TextFieldLocation decides. loadSettings sets inch units and turns a
''' page that is wider than tall into a Landscape flag. The constructor is Protected, so instances
''' come only from derived classes.
''' </summary>
Public Class Document
    Private mTextControl As TXTextControl.TextControl
    ''' <summary>
    ''' Created up front, so RecordIDs returns Nothing only if a caller assigns Nothing.
    ''' </summary>
    Private mRecordIds As New RecordIDs
    ''' <summary>
    ''' UserDefineds hands out this list by reference and has no setter, so callers add and remove
    ''' entries on it directly.
    ''' </summary>
    Private mUserDefineds As New ArrayList
    Private mName As String

    Private misSuppress As Boolean
    Public Event FindID(ByVal sender As IFieldMerger, ByVal rd As returndata)
    Public Event AddresseeChanged As EventHandler
    Public Property Addressee() _
    As AddBook

    ''' <summary>
    ''' Derived classes can override this to intercept or extend the event; the base version only
    ''' forwards to FindID listeners.
    ''' </summary>
    Protected Overridable Sub OnFindID(ByVal sender As IFieldMerger, ByVal rd As returndata)
        RaiseEvent FindID(sender, rd)
    End Sub

    Protected Overridable Sub OnAddresseeChanged(ByVal e As EventArgs)
        RaiseEvent AddresseeChanged(Me, e)
    End Sub

    ''' <summary>
    ''' The flag is held for callers; nothing in this class acts on it.
    ''' </summary>
    Public Property IsSuppress() As Boolean
        Get
            Return misSuppress
        End Get
        Set(ByVal Value As Boolean)
            misSuppress = Value
        End Set
    End Property


    ''' <summary>
    ''' The body is empty, so fields keep their initialisers, and code outside the class hierarchy
    ''' cannot create a Document directly.
    ''' </summary>
    Protected Sub New()


    End Sub

    Public ReadOnly Property UserDefineds() As ArrayList
        Get
            Return mUserDefineds
        End Get
    End Property

    Public Property RecordIDs() As RecordIDs
        Get
            Return mRecordIds
        End Get
        Set(ByVal Value As RecordIDs)
            mRecordIds = Value
        End Set

    End Property


    Public Property TextControl() As TXTextControl.TextControl
        Get
            Return mTextControl
        End Get
        Set(ByVal Value As TXTextControl.TextControl)
            mTextControl = Value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return mName
        End Get
        Set(ByVal Value As String)
            mName = Value
        End Set
    End Property



    ''' <summary>
    ''' User-defined fields are skipped, so nothing reaches the editor for them, even though
    ''' TextFieldLocation would class them as hyperlinks. Every other type becomes a TemplateField,
    ''' and its underlying TX field goes into HypertextLinks or TextFields. TextControl must be set
    ''' first.
    ''' </summary>
    Public Overridable Function AddField(ByVal disp As DisplayField) As Boolean
        'add templatefields will display the templatefield in the document
        'the TemplateField is a simpler version of TXTextControl.TextField
        'We shall use the textfield until we have diverted from the simpler method of using the field's tag
        If disp.LetterFieldType <> LetterFieldType.UserDefined Then
            Dim tfield As TemplateField = disp.GetTemplateField()
            'determine the correct type IE : will read saved text
            If disp.TextFieldLocation = TextFieldLocation.Hyperlink Then
                TextControl.HypertextLinks.Add(tfield.GetField)
            Else
                TextControl.TextFields.Add(tfield.GetField)
            End If
        End If
    End Function

    ''' <summary>
    ''' Each call builds a new LoadSettings, so a caller can change its copy without affecting
    ''' others; images are loaded along with the text.
    ''' </summary>
    Public Shared Function GetSettings() As TXTextControl.LoadSettings
        Dim mLoadSettings As New TXTextControl.LoadSettings()
        mLoadSettings.LoadImages = True
        Return mLoadSettings
    End Function

    ''' <summary>
    ''' TextControl must be set before this is called. A page wider than tall is stored as a
    ''' portrait-sized page plus the Landscape flag: an 11 x 8.5 page becomes Landscape = True with
    ''' PageSize 8.5 x 11. A square page, or one already taller than wide, is left alone.
    ''' </summary>
    Public Sub loadSettings(ByVal LoadSettings As TXTextControl.LoadSettings)
        TextControl.PageUnit = TXTextControl.MeasuringUnit.Inch

        ' check if page size is landscape
        If (TextControl.PageSize.Width > TextControl.PageSize.Height) Then

            ' set landscape property is true
            TextControl.Landscape = True

            ' exchange width with height value
            TextControl.PageSize = New TXTextControl.PageSize( _
             TextControl.PageSize.Height, TextControl.PageSize.Width)

        End If

    End Sub
End Class


Public Class DisplayField
    Private mDisplayName As String
    Private mDBDataType As DBDataType
    Private mLetterFieldType As LetterFieldType
    Private mDataType As FieldDataType
    ''' <summary>
    ''' Starts empty. The setter may replace it with Nothing, which GetTemplateField allows for.
    ''' </summary>
    Private mItemList As New ArrayList(0)
    Private mUniqueProviderName As String
    Private mDBFieldName As String
    Private mFieldMerger As IComplexFieldMerger
    Private mCasing As LetterCasing = LetterCasing.nOCaSing
    Private mObjFieldName As String

    Public Property ObjFieldName() As String
        Get
            Return mObjFieldName
        End Get
        Set(ByVal Value As String)
            mObjFieldName = Value
        End Set
    End Property


    Public Property DBFieldName() As String
        Get
            Return mDBFieldName
        End Get
        Set(ByVal Value As String)
            mDBFieldName = Value
        End Set
    End Property

    Public Property UniqueProviderName() As String
        Get
            Return mUniqueProviderName
        End Get
        Set(ByVal Value As String)
            mUniqueProviderName = Value
        End Set
    End Property

    Public Property DisplayName() As String
        Get
            Return mDisplayName
        End Get
        Set(ByVal Value As String)
            mDisplayName = Value
        End Set
    End Property

    Public Property DBDataType() As DBDataType
        Get
            Return mDBDataType
        End Get
        Set(ByVal Value As DBDataType)
            mDBDataType = Value
        End Set
    End Property

    Public Property LetterFieldType() As LetterFieldType
        Get
            Return mLetterFieldType
        End Get
        Set(ByVal Value As LetterFieldType)
            mLetterFieldType = Value
        End Set
    End Property

    Public Property DataType() As FieldDataType
        Get
            Return mDataType
        End Get
        Set(ByVal Value As FieldDataType)
            mDataType = Value
        End Set
    End Property

    Public Property ItemList() As ArrayList
        Get
            Return mItemList
        End Get
        Set(ByVal Value As ArrayList)
            mItemList = Value
        End Set
    End Property

    ''' <summary>
    ''' Counters, measurements, user-defined fields and summary links count as hyperlinks; every
    ''' other type is a plain text field. AddField uses this to pick the editor collection.
    ''' </summary>
    Public ReadOnly Property TextFieldLocation() As TextFieldLocation
        Get
            If Me.LetterFieldType = LetterFieldType.Counter OrElse Me.LetterFieldType = LetterFieldType.Measurement OrElse Me.LetterFieldType = LetterFieldType.UserDefined OrElse Me.LetterFieldType = LetterFieldType.SummaryLink Then
                Return TextFieldLocation.Hyperlink
            Else
                Return TextFieldLocation.TextField
            End If
        End Get
    End Property

    Public Property FieldMerger() As IComplexFieldMerger
        Get
            Return mFieldMerger
        End Get
        Set(ByVal Value As IComplexFieldMerger)
            mFieldMerger = Value
        End Set
    End Property

    Public Property Casing() As LetterCasing
        Get
            Return mCasing
        End Get
        Set(ByVal Value As LetterCasing)
            mCasing = Value
        End Set
    End Property

    ''' <summary>
    ''' Copies every setting into a new TemplateField. FieldText shows the placeholder as provider
    ''' and name inside double angle brackets: provider "Patient" and name "Surname" give
    ''' "&lt;&lt;Patient:Surname&gt;&gt;". ItemList is cloned shallowly, so adding to or removing
    ''' from the template's list leaves this list unchanged while the items are shared. A Nothing
    ''' list leaves the template's own default in place.
    ''' </summary>
    Public Function GetTemplateField() As TemplateField
        Dim tfield As New TemplateField
        tfield.DisplayName = DisplayName
        tfield.FieldText = "<<" & UniqueProviderName & ":" & DisplayName & ">>"
        tfield.LetterFieldType = LetterFieldType
        tfield.DataType = DataType
        tfield.DBFieldName = DBFieldName
        tfield.ObjFieldName = ObjFieldName
        tfield.FieldMerger = FieldMerger
        If Not ItemList Is Nothing Then
            tfield.ItemList = ItemList.Clone
        End If
        tfield.UniqueProviderName = UniqueProviderName
        tfield.DBDataType = DBDataType
        tfield.Casing = Casing
        Return tfield
    End Function

End Class
