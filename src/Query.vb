' Holds one saved query with change tracking. Each settable property except HasDetails raises
' PropertyChanged and sets the dirty flag only when the value really changes, and text is compared
' case-insensitively. IsNew starts true and IsDirty starts false. Friend methods let code in the
' same assembly reset these flags and assign the ID and the shared login ID. The DbShares and
' UpdShares lists are handed out as they are, and changing their contents does not mark the query
' dirty.
Imports System.ComponentModel


Public Class Query

    ''' <summary>
    ''' Stays -1 until setID assigns an ID.
    ''' </summary>
    Private mvarQryID As Integer = -1
    Private mvarCreatedByID As Integer = -1
    Private mvarQueryType As Enumerations.QueryType
    Private mvarCreatedByName As String
    Private mvarQryName As String
    Private mvarQryDescription As String
    ''' <summary>
    ''' Stored as text and converted to Integer by ShareLoginID on every read.
    ''' </summary>
    Private mvarShareLoginID As String = -1
    Private mvarShouldDisplay As Boolean
    Private mvarHasDetails As Boolean
    Private mvarIsDirty As Boolean = False
    Private mvarIsNew As Boolean = True
    Private mvarCreatedDate As Date = Date.MinValue
    Private mvarQryJoins As Integer = -1
    Private mvarQryRating As Integer = -1
    Private mvarQryShared As Boolean = True
    Private mvarQryText As String = ""
    Private mvarQryLayout As String = ""
    ''' <summary>
    ''' Both lists start empty and are returned by reference, so callers fill them directly.
    ''' </summary>
    Private mvarDbShares As New ArrayList()
    Private mvarUpdShares As New ArrayList()

    Public ReadOnly Property DbShares() As ArrayList
        Get
            Return mvarDbShares
        End Get
    End Property
    Public ReadOnly Property UpdShares() As ArrayList
        Get
            Return mvarUpdShares
        End Get
    End Property

    Public Property CreatedDate() As Date
        Get
            Return mvarCreatedDate
        End Get
        Set(ByVal Value As Date)
            If Value <> Me.CreatedDate Then
                mvarCreatedDate = Value
                OnPropertyChangedMethod("CreatedDate")
                mvarIsDirty = True
            End If
        End Set
    End Property
    Public Property QryJoins() As Integer
        Get
            Return mvarQryJoins
        End Get
        Set(ByVal Value As Integer)
            If Value <> Me.QryJoins Then
                mvarQryJoins = Value
                OnPropertyChangedMethod("QryJoins")
                mvarIsDirty = True
            End If
        End Set
    End Property
    Public Property QryRating() As Integer
        Get
            Return mvarQryRating
        End Get
        Set(ByVal Value As Integer)
            If Value <> Me.QryRating Then
                mvarQryRating = Value
                OnPropertyChangedMethod("QryRating")
                mvarIsDirty = True
            End If
        End Set
    End Property
    Public Property QryShared() As Boolean
        Get
            Return mvarQryShared
        End Get
        Set(ByVal Value As Boolean)
            If Me.QryShared <> Value Then
                mvarQryShared = Value
                OnPropertyChangedMethod("QryShared")
                mvarIsDirty = True

            End If
        End Set
    End Property
    Public Property QryText() As String
        Get
            Return mvarQryText
        End Get
        Set(ByVal Value As String)
            ' The comparison ignores case, so changing "abc" to "ABC" raises no event, leaves the
            ' dirty flag alone, and keeps the old casing.
            If StrComp(Value, mvarQryText, vbTextCompare) <> 0 Then
                mvarQryText = Value
                OnPropertyChangedMethod("QryText")
                mvarIsDirty = True
            End If
        End Set
    End Property
    Public Property QryLayout() As String
        Get
            QryLayout = mvarQryLayout
        End Get
        Set(ByVal Value As String)
            ' The change check runs on the raw value before trimming. The text is then trimmed,
            ' and anything before the first "<" is dropped. For example, "  xx<layout/>" trims to
            ' "xx<layout/>", where "<" is at index 2, so "<layout/>" is stored.
            If StrComp(Value, mvarQryLayout, vbTextCompare) <> 0 Then
                Value = Trim(Value)
                Dim i As Integer
                If Trim(Value) <> "" Then
                    i = Value.IndexOf("<")
                    ' A value that starts with "<" (index 0) or has none (-1) is kept whole.
                    If i > 0 Then
                        Value = Value.Substring(i)
                    End If
                End If

                mvarQryLayout = Value
                OnPropertyChangedMethod("QryLayout")
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public ReadOnly Property QryID() As Integer
        Get
            QryID = mvarQryID
        End Get
    End Property
    Public Property CreatedById() As Integer
        Get
            Return mvarCreatedByID
        End Get
        Set(ByVal Value As Integer)
            If mvarCreatedByID <> Value Then
                mvarCreatedByID = Value
                OnPropertyChangedMethod("CreatedByID")
                mvarIsDirty = True
            End If
        End Set

    End Property

    Public Property QueryType() As Enumerations.QueryType
        Get
            Return mvarQueryType
        End Get
        Set(ByVal Value As Enumerations.QueryType)
            If mvarQueryType <> Value Then
                mvarQueryType = Value
                OnPropertyChangedMethod("QueryType")
                mvarIsDirty = True
            End If

        End Set
    End Property

    Public Property CreatedByName() As String
        Get
            Return mvarCreatedByName
        End Get
        Set(ByVal Value As String)
            ' Compares against the current value through the getter; as with the other text
            ' properties, case-only changes are ignored.
            If StrComp(Value, CreatedByName, vbTextCompare) <> 0 Then
                mvarCreatedByName = Value
                OnPropertyChangedMethod("CreatedByName")
                mvarIsDirty = True
            End If
        End Set

    End Property

    Public Property QryName() As String
        Get
            Return mvarQryName
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, QryName, vbTextCompare) <> 0 Then
                mvarQryName = Value
                OnPropertyChangedMethod("QryName")
                mvarIsDirty = True
            End If
        End Set
    End Property

    Public Property QryDescription() As String
        Get
            Return mvarQryDescription
        End Get
        Set(ByVal Value As String)
            If StrComp(Value, QryDescription, vbTextCompare) <> 0 Then
                mvarQryDescription = Value
                OnPropertyChangedMethod("QryDescription")
                mvarIsDirty = True
            End If
        End Set
    End Property
    Public ReadOnly Property ShareLoginID() As Integer
        Get
            Return CInt(mvarShareLoginID)
        End Get
    End Property
    Public Property ShouldDisplay() As Boolean
        Get
            Return mvarShouldDisplay
        End Get
        Set(ByVal Value As Boolean)
            If mvarShouldDisplay <> Value Then
                mvarShouldDisplay = Value
                OnPropertyChangedMethod("ShouldDisplay")
                mvarIsDirty = True
            End If


        End Set
    End Property

    ''' <summary>
    ''' Unlike the other setters, this raises PropertyChanged on every set, even with an unchanged
    ''' value, and never marks the query dirty.
    ''' </summary>
    Public Property HasDetails() As Boolean
        Get
            Return mvarHasDetails
        End Get
        Set(ByVal Value As Boolean)
            mvarHasDetails = Value
            OnPropertyChangedMethod("HasDetails")
        End Set
    End Property

    Public ReadOnly Property IsDirty() As Boolean
        Get
            Return mvarIsDirty
        End Get

    End Property
    Public ReadOnly Property IsNew() As Boolean
        Get
            Return mvarIsNew
        End Get
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler

    Friend Sub clearDirty()
        mvarIsDirty = False
    End Sub
    Friend Sub clearNew()
        mvarIsNew = False
    End Sub
    Friend Sub setNew()
        mvarIsNew = True
    End Sub
    ''' <summary>
    ''' Assigning a different ID counts as a change and marks the query dirty, but raises no
    ''' PropertyChanged.
    ''' </summary>
    Friend Sub setID(ByVal id As Integer)
        If mvarQryID <> id Then
            mvarQryID = id
            mvarIsDirty = True
        End If
    End Sub
    Friend Sub setSharedLoginID(ByVal id As Integer)
        If mvarShareLoginID <> id Then
            mvarShareLoginID = id
            mvarIsDirty = True
        End If

    End Sub

    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        OnPropertyChanged(New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Overridable so that a derived class can act on every property change before or instead of
    ''' raising the event.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal e As PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(Me, e)
    End Sub

    ''' <summary>
    ''' Each setter used here marks the new object dirty when it changes a default, so the dirty
    ''' flag is copied last to overwrite that, and IsNew is copied through the field. The clone
    ''' starts with empty DbShares and UpdShares lists.
    ''' </summary>
    Public Function clone() As Query
        clone = New Query
        clone.CreatedById = CreatedById
        clone.CreatedByName = CreatedByName
        clone.CreatedDate = CreatedDate
        clone.HasDetails = HasDetails
        clone.mvarIsNew = IsNew
        clone.QryDescription = QryDescription
        clone.setID(QryID)
        clone.QryJoins = QryJoins
        clone.QryLayout = QryLayout
        clone.QryName = QryName
        clone.QryRating = QryRating
        clone.QryShared = QryShared
        clone.QryText = QryText
        clone.QueryType = QueryType
        clone.setSharedLoginID(ShareLoginID)
        clone.ShouldDisplay = ShouldDisplay
        clone.mvarIsDirty = IsDirty

    End Function
End Class
