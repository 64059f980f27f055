' Defines a tree of user-owned folder and file items that supports edit snapshots, sorting and
' status text. DOBase holds identity, name and date fields and snapshots them on BeginEdit so
' CancelEdit can restore them. DOBaseUser adds owner and sharing fields and the ordering used by
' sorts, and DOBranchUser and DoLeafUser supply the folder and file behaviour. Assigning a
' DOBranchUser's Children takes a flat list, in which each folder is followed by its descendants,
' and moves descendants under their folders by ParentID; later list changes mark the cached file
' list and status text for rebuild. DOBaseUserFlat instances carry ParentID, Lineage and
' IsShareAll values that SetValuesInChild copies onto tree nodes by ID, and DOListViewItemComparer
' sorts list view rows through the items held in their Tag.
Imports System.ComponentModel
Imports HWSCommon


''' <summary>
''' Abstract base for every tree item. Property setters report changes through PropertyChanged
''' except while an edit is open, and the m_ fields further down hold the snapshot that CancelEdit
''' restores.
''' </summary>
<Serializable()> Public MustInherit Class DOBase
    Implements ComponentModel.IEditableObject, System.ICloneable


#Region "friend file properties"


#End Region

#Region "Clone"
    ''' <summary>
    ''' Builds a new instance of the runtime type, and copies only the base fields.
    ''' Overrides rely on this when they cast the result to their own type.
    ''' </summary>
    Protected Overridable Function Clone() As Object Implements System.ICloneable.Clone
        ' Activator needs a public parameterless constructor on the runtime type. That constructor
        ' runs first, so its defaults, such as a DOBranchUser's empty Children, are already in
        ' place before the values copied below overwrite the fields set here.
        Dim d As DOBase = CType(System.Activator.CreateInstance(Me.GetType()), DOBase)
        d.ID = ID
        d.ParentID = ParentID
        d.DisplayName = DisplayName
        d.Keywords = Keywords
        d.Lineage = Lineage
        d.ShortcutID = ShortcutID
        d.DtCreate = DtCreate
        d.DtModify = DtModify
        Return d
    End Function
#End Region

#Region "Events"
    ''' <summary>
    ''' Raised by OnPropertyChanged, which stays silent while IsEditing is True.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler
#End Region
#Region "Properties"
    Public Enum SortCols
        Name
        Type
        CreatedBy
        IsShared
        CreateDate
        ModifyDate
    End Enum
    ''' <summary>
    ''' Sort key read by CompareTo. CompareWithCritiera sets it on the item doing the comparing, so
    ''' a direct CompareTo call uses whatever key was set last, which is Name until one is set.
    ''' </summary>
    Protected Property Criteria() As SortCols
    ''' <summary>
    ''' The escaped slashes are literal, so dates print with '/' whatever the culture's date
    ''' separator, as a two-digit day, a two-digit month and a four-digit year.
    ''' </summary>
    Public C_FMT As String = "dd\/MM\/yyyy"
    ''' <summary>
    ''' Column labels that GetSortEnum and GetSortStr translate to and from SortCols; the "Owner"
    ''' label maps to CreatedBy, which CompareTo sorts by OwnerName.
    ''' </summary>
    Public Shared C_NAME As String = "Name"
    Public Shared C_TYPE As String = "Type"
    Public Shared C_SHARED As String = "Shared"
    Public Shared C_OWNER As String = "Owner"
    Public Shared C_DTCREATE As String = "Created"
    Public Shared C_DTMODIFY As String = "Modified"
    Public Property DtCreate() As Date
        Get
            Return _createdt
        End Get
        Set(ByVal Value As Date)
            _createdt = Value
            Me.OnPropertyChanged("DtCreate")
        End Set
    End Property
    Public Property DtModify() As Date
        Get
            Return _modifydt
        End Get
        Set(ByVal Value As Date)
            _modifydt = Value
            Me.OnPropertyChanged("DtModify")
        End Set
    End Property
    ''' <summary>
    ''' Date.MinValue marks an unset date and shows as an empty string. The constructor leaves
    ''' DtModify at that value, so a new item shows no modify date.
    ''' </summary>
    Public ReadOnly Property DtCreateStr() As String
        Get
            If DtCreate = Date.MinValue Then
                Return ""
            End If
            Return DtCreate.ToString(C_FMT)
        End Get
    End Property
    Public ReadOnly Property DtModifyStr() As String
        Get
            If DtModify = Date.MinValue Then
                Return ""
            End If
            Return DtModify.ToString(C_FMT)
        End Get
    End Property
    Private _id As Integer
    Public Property ID() As Integer
        Get
            Return Me._id
        End Get
        Set(ByVal Value As Integer)
            Me._id = Value
            Me.OnPropertyChanged("ID")
        End Set
    End Property
    Private _Parentid As Integer
    Public Property ParentID() As Integer
        Get
            Return Me._Parentid
        End Get
        Set(ByVal Value As Integer)
            Me._Parentid = Value
            Me.OnPropertyChanged("ParentID")
        End Set
    End Property
    Private _displayName As String
    Public Overridable Property DisplayName() As String
        Get
            Return Me._displayName
        End Get
        Set(ByVal Value As String)
            Try
                ' Proper-cases the name, so "annual REPORT" becomes "Annual Report", then cuts it
                ' to 255 characters. If anything here throws, the raw value is stored unconverted
                ' and uncut.
                Value = StrConv(Value, VbStrConv.ProperCase)
                If Not Value Is Nothing Then
                    If Value.Length > 255 Then
                        Value = Value.Substring(0, 255)
                    End If
                End If
                Me._displayName = Value
            Catch ex As Exception
                Me._displayName = Value
            End Try
            Me.OnPropertyChanged("DisplayName")
        End Set
    End Property
    Private _keywords As String
    Public Property Keywords() As String
        Get
            Return Me._keywords
        End Get
        Set(ByVal Value As String)
            Me._keywords = Value
            Me.OnPropertyChanged("Keywords")
        End Set
    End Property
    Private _shortcutid As Integer
    Public Property ShortcutID() As Integer
        Get
            Return Me._shortcutid
        End Get
        Set(ByVal Value As Integer)
            Me._shortcutid = Value
            Me.OnPropertyChanged("ShortcutID")
        End Set
    End Property
    ''' <summary>
    ''' IsFolder and IsLeaf depend on the subclass's Type, so a shortcut still reports its
    ''' underlying folder or file type as well.
    ''' </summary>
    Public ReadOnly Property IsFolder() As Boolean
        Get
            Return Type = eType.Folder
        End Get
    End Property
    Public ReadOnly Property IsLeaf() As Boolean
        Get
            Return Type = eType.File
        End Get
    End Property
    ''' <summary>
    ''' Any positive ShortcutID marks a shortcut; zero and negative values do not.
    ''' </summary>
    Public ReadOnly Property IsShortcut() As Boolean
        Get
            Return Me._shortcutid > 0
        End Get
    End Property
    Private _isediting As Boolean
    ''' <summary>
    ''' True between BeginEdit and EndEdit or CancelEdit. It suppresses PropertyChanged and stops a
    ''' second BeginEdit from overwriting the snapshot.
    ''' </summary>
    Protected Property IsEditing() As Boolean
        Get
            Return _isediting
        End Get
        Set(ByVal Value As Boolean)
            _isediting = Value
        End Set
    End Property

    Public Enum eType
        Folder
        File
    End Enum
    Private _lineage As String
    ''' <summary>
    ''' Unlike the other setters, this one raises no PropertyChanged. IsParent reads Lineage as a
    ''' prefix, and an empty Lineage marks the root level in DOBranchUser's child sorting.
    ''' </summary>
    Public Property Lineage() As String
        Get
            Return _lineage
        End Get
        Set(ByVal Value As String)
            _lineage = Value
        End Set
    End Property
    Private _createdt, _modifydt As Date

    ''' <summary>
    ''' -1 is the unsaved marker that the constructor sets.
    ''' </summary>
    Public ReadOnly Property IsNew() As Boolean
        Get
            Return ID = -1
        End Get
    End Property
#End Region
#Region "methods"

    Public MustOverride Function CompareWithCritiera(ByVal c As SortCols, ByVal child As DOBase) As Integer

    ''' <summary>
    ''' Starts with ID and ParentID at -1, meaning new and without a parent. DtModify starts at
    ''' Date.MinValue, which displays blank, and DtCreate starts at the current time.
    ''' </summary>
    Protected Sub New()
        Me.ParentID = -1
        Me.ID = -1
        Me.DtModify = New Date
        Me.DtCreate = Now
    End Sub
    Protected Overridable Sub OnPropertyChanged(ByVal propname As String)
        If Me.IsEditing = False Then
            RaiseEvent PropertyChanged(Me, New ComponentModel.PropertyChangedEventArgs(propname))
        End If
    End Sub
#Region "IEditableObject support"
    Private m_id As Integer
    Private m_Parentid As Integer
    Private m_displayName As String
    Private m_keywords As String
    Private m_lineage As String
    Private m_shortcutid As Integer
    Private m_createdt, m_modifydt As Date

    ''' <summary>
    ''' Only the first BeginEdit of an edit takes a snapshot. Further calls before EndEdit or
    ''' CancelEdit keep the original values.
    ''' </summary>
    Public Overridable Sub BeginEdit() Implements ComponentModel.IEditableObject.BeginEdit
        If Me.IsEditing = False Then
            Me.IsEditing = True
            Me.m_id = Me._id
            Me.m_Parentid = Me._Parentid
            Me.m_displayName = Me._displayName
            Me.m_keywords = Me._keywords
            Me.m_lineage = Me._lineage
            Me.m_shortcutid = Me._shortcutid
            Me.m_createdt = Me._createdt
            Me.m_modifydt = Me._modifydt
        End If
    End Sub

    ''' <summary>
    ''' Writes the snapshot straight into the backing fields, so the restored values raise no
    ''' PropertyChanged events.
    ''' </summary>
    Public Overridable Sub CancelEdit() Implements ComponentModel.IEditableObject.CancelEdit
        If Me.IsEditing = True Then
            Me._id = Me.m_id
            Me._Parentid = Me.m_Parentid
            Me._displayName = Me.m_displayName
            Me._keywords = Me.m_keywords
            Me._lineage = Me.m_lineage
            Me._shortcutid = Me.m_shortcutid
            Me._createdt = Me.m_createdt
            Me._modifydt = Me.m_modifydt
            Me.IsEditing = False
        End If
    End Sub

    ''' <summary>
    ''' Keeps the current values by clearing the flag. The snapshot is left in place and is
    ''' overwritten by the next BeginEdit.
    ''' </summary>
    Public Sub EndEdit() Implements ComponentModel.IEditableObject.EndEdit
        Me.IsEditing = False
    End Sub

    ''' <summary>
    ''' An unmatched string falls through with no Return, so the function gives the enum's default
    ''' value, Name.
    ''' </summary>
    Public Shared Function GetSortEnum(ByVal s As String) As SortCols
        Select Case s
            Case C_NAME
                Return SortCols.Name
            Case C_TYPE
                Return SortCols.Type
            Case C_SHARED
                Return SortCols.IsShared
            Case C_OWNER
                Return SortCols.CreatedBy
            Case C_DTMODIFY
                Return SortCols.ModifyDate
            Case C_DTCREATE
                Return SortCols.CreateDate
            Case Else
        End Select
    End Function

    ''' <summary>
    ''' An unmatched value falls through with no Return and gives Nothing.
    ''' </summary>
    Public Shared Function GetSortStr(ByVal c As SortCols) As String
        Select Case c
            Case SortCols.Name
                Return C_NAME
            Case SortCols.Type
                Return C_TYPE
            Case SortCols.IsShared
                Return C_SHARED
            Case SortCols.CreatedBy
                Return C_OWNER
            Case SortCols.ModifyDate
                Return C_DTMODIFY
            Case SortCols.CreateDate
                Return C_DTCREATE
            Case Else
        End Select
    End Function

#End Region

#End Region
    Public MustOverride Property Filename() As String
    Public MustOverride ReadOnly Property Type() As eType
    Public MustOverride ReadOnly Property TypeString() As String
    Public MustOverride ReadOnly Property Extension() As String
    Public MustOverride WriteOnly Property SetDirty() As Boolean
    Public MustOverride ReadOnly Property IsSystem() As Boolean
End Class

''' <summary>
''' Adds owner and sharing state and the IComparable ordering: non-shortcuts come before shortcuts,
''' folders before files, and items in the same group are then ordered by the Criteria key.
''' </summary>
Public MustInherit Class DOBaseUser
    Inherits DOBase
    Implements IComparable

#Region "properties"
    Private _ownerid As Integer
    ''' <summary>
    ''' Raises PropertyChanged only when the value actually changes. The constructor's -1 makes
    ''' IsSystem True until an owner is assigned.
    ''' </summary>
    Public Property OwnerID() As Integer
        Get
            Return Me._ownerid
        End Get
        Set(ByVal Value As Integer)
            If Me._ownerid <> Value Then
                Me._ownerid = Value
                Me.OnPropertyChanged("OwnerID")
            End If
        End Set
    End Property
    Private _ownername As String
    Public Property OwnerName() As String
        Get
            Return Me._ownername
        End Get
        Set(ByVal Value As String)
            ' VB string comparison treats Nothing and "" as equal, so switching between them is
            ' ignored. The stored name is proper-cased, or kept raw if the conversion throws.
            If Me._ownername <> Value Then
                Try
                    Me._ownername = StrConv(Value, VbStrConv.ProperCase)
                Catch ex As Exception
                    Me._ownername = Value
                End Try
                Me.OnPropertyChanged("OwnerName")
            End If
        End Set
    End Property
    Private _isShareAll As Boolean
    Private _old_isShareAll As Boolean
    ''' <summary>
    ''' Each real change keeps the previous value in _old_isShareAll, which the edit snapshot also
    ''' saves and restores.
    ''' </summary>
    Public Property IsShareAll() As Boolean
        Get
            Return _isShareAll
        End Get
        Set(ByVal Value As Boolean)
            If _isShareAll <> Value Then
                Me._old_isShareAll = Me._isShareAll
                _isShareAll = Value
                OnPropertyChanged("IsShareAll")
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property IsSystem() As Boolean
        Get
            Return OwnerID = -1
        End Get
    End Property
#End Region

    Public Overrides ReadOnly Property Type() As eType
        Get
            Return GetChildType()
        End Get
    End Property
    Public Overrides ReadOnly Property TypeString() As String
        Get
            ' The shortcut test runs before the folder test, so a shortcut to a folder shows
            ' "Shortcut". A folder shows the enum name "Folder", and a file shows the subclass's
            ' GetTypeString.
            If IsShortcut Then
                Return "Shortcut"
            ElseIf IsFolder Then
                Return Type.ToString

            Else
                Return GetTypeString

            End If
        End Get
    End Property
    Public Overrides ReadOnly Property Extension() As String
        Get
            ' Appends the Boolean texts so that each combination of extension, sharing and
            ' shortcut yields its own string. For example, a shared, non-shortcut file named
            ' "a.pdf" gives "pdfTrueFalse", and a plain folder gives "FolderFalseFalse".
            Return Me.GetExtension & Me.IsShareAll.ToString & Me.IsShortcut.ToString
        End Get
    End Property

    Public MustOverride ReadOnly Property GetChildType() As eType
    Public MustOverride ReadOnly Property GetExtension() As String
    Public MustOverride Property GetTypeString() As String
    Public MustOverride Function IsParent(ByVal child As DOBaseUser) As Boolean
    Public Overrides WriteOnly Property SetDirty() As Boolean
        Set(ByVal Value As Boolean)
        End Set
    End Property
    ''' <summary>
    ''' Starting at -1 marks the item as a system item until an owner is assigned.
    ''' </summary>
    Protected Sub New()
        Me.OwnerID = -1
    End Sub
#Region "IEditableObject support"
    Private m_ownerid As Integer
    Private m_ownername As String
    Private m_isShareAll As Boolean
    Private mold_isShareAll As Boolean

    ''' <summary>
    ''' Checks IsEditing before calling the base, because the base sets the flag to True. The owner
    ''' fields are then copied only on the first BeginEdit.
    ''' </summary>
    Public Overrides Sub BeginEdit()
        If Me.IsEditing = False Then
            MyBase.BeginEdit()
            Me.m_ownerid = Me._ownerid
            Me.m_ownername = Me._ownername
            Me.m_isShareAll = Me._isShareAll
            Me.mold_isShareAll = Me._old_isShareAll
        End If
    End Sub

    ''' <summary>
    ''' Restores the owner fields while IsEditing is still True; the base call then restores its own
    ''' fields and clears the flag last.
    ''' </summary>
    Public Overrides Sub CancelEdit()
        If Me.IsEditing = True Then
            Me._ownerid = Me.m_ownerid
            Me._ownername = Me.m_ownername
            Me._isShareAll = Me.m_isShareAll
            Me._old_isShareAll = Me.mold_isShareAll
            MyBase.CancelEdit()
        End If
    End Sub
    ''' <summary>
    ''' Stores the key on this item, not on child, because CompareTo reads Criteria from the item it
    ''' is called on.
    ''' </summary>
    Public Overrides Function CompareWithCritiera(ByVal c As SortCols, ByVal child As DOBase) As Integer
        Criteria = c
        Return CompareTo(child)

    End Function

#End Region

    Public Overloads Overrides Property Filename() As String
        Get

        End Get
        Set(ByVal Value As String)

        End Set
    End Property
    ''' <summary>
    ''' Ordering: a non-shortcut comes before a shortcut and a folder before a file. Only items in
    ''' the same group are compared by the Criteria key, either as strings or as dates.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
        Try
            Dim d As DOBaseUser = CType(obj, DOBaseUser)
            Dim strval As String
            Dim strcompval As String
            Dim dateval As Date
            Dim dateCompVal As Date
            Dim isdate As Boolean
            Select Case Criteria
                Case SortCols.CreatedBy
                    strval = OwnerName
                    strcompval = d.OwnerName
                Case SortCols.IsShared
                    ' IIf yields 1 or 0, which are stored as the strings "1" and "0", so
                    ' non-shared items sort before shared ones.
                    strval = IIf(IsShareAll = True, 1, 0)
                    strcompval = IIf(d.IsShareAll = True, 1, 0)
                Case SortCols.Name
                    strval = DisplayName
                    strcompval = d.DisplayName
                Case SortCols.Type
                    strval = TypeString
                    strcompval = d.TypeString
                Case SortCols.CreateDate
                    isdate = True
                    dateval = Me.DtCreate
                    dateCompVal = d.DtCreate
                Case SortCols.ModifyDate
                    isdate = True
                    dateval = Me.DtModify
                    dateCompVal = d.DtModify
            End Select
            ' Two shortcuts are compared by key whatever their folder or file type. A shortcut
            ' compared with a non-shortcut returns 1.
            If IsShortcut Then
                If d.IsShortcut Then
                    If isdate = False Then
                        Return strval.CompareTo(strcompval)
                    Else
                        Return dateval.CompareTo(dateCompVal)
                    End If
                Else
                    Return 1
                End If
            Else
                ' Worked cases: file against shortcut gives -1, file against folder 1, folder
                ' against shortcut -1, and folder against file -1. File against file and folder
                ' against folder use the key.
                Select Case Type
                    Case eType.File
                        If d.IsShortcut Then
                            Return -1
                        Else

                            Select Case d.Type
                                Case eType.File
                                    If isdate = False Then
                                        Return strval.CompareTo(strcompval)
                                    Else
                                        Return dateval.CompareTo(dateCompVal)
                                    End If
                                Case eType.Folder
                                    Return 1
                            End Select
                        End If
                    Case eType.Folder
                        If d.IsShortcut Then
                            Return -1
                        Else
                            Select Case d.Type
                                Case eType.File
                                    Return -1
                                Case eType.Folder

                                    If isdate = False Then
                                        Return strval.CompareTo(strcompval)
                                    Else
                                        Return dateval.CompareTo(dateCompVal)
                                    End If
                            End Select
                        End If
                End Select
            End If
        Catch ex As Exception
            ' Any exception gives -1, for example when obj is not a DOBaseUser or when this item's
            ' string key is Nothing.
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' The base copy already creates the runtime type, so the cast holds. This adds the owner and
    ''' sharing fields, whose setters run again, so OwnerName is proper-cased once more.
    ''' </summary>
    Protected Overrides Function Clone() As Object
        Dim d As DOBaseUser
        d = CType(MyBase.Clone, DOBaseUser)
        d.ID = ID
        d.OwnerID = OwnerID
        d.OwnerName = OwnerName
        d.IsShareAll = IsShareAll
        Return d
    End Function

End Class

''' <summary>
''' Value holder without folder or file behaviour. GetChildType and GetExtension throw
''' NotSupportedException, so Type, IsFolder, IsLeaf and Extension throw as well. SetValuesInChild
''' reads only its ParentID, Lineage and IsShareAll.
''' </summary>
Public Class DOBaseUserFlat
    Inherits DOBaseUser

    Private _filename As String
    Public Overrides Property Filename() As String
        Get
            Return _filename
        End Get
        Set(ByVal Value As String)
            _filename = Value
        End Set
    End Property
    Public Overrides WriteOnly Property SetDirty() As Boolean
        Set(ByVal Value As Boolean)
        End Set
    End Property
    Public Overrides ReadOnly Property GetChildType() As eType
        Get
            Throw New NotSupportedException
        End Get
    End Property
    Public Overrides ReadOnly Property GetExtension() As String
        Get
            Throw New NotSupportedException
        End Get
    End Property
    Public Overrides Property GetTypeString() As String
        Get

        End Get
        Set(ByVal Value As String)

        End Set
    End Property
    Public Overrides Function IsParent(ByVal child As DOBaseUser) As Boolean
        Return False
    End Function
End Class

''' <summary>
''' Folder node that holds a ColBaseUser of children. The collection's ListChanged event marks the
''' cached file list and the status text as stale.
''' </summary>
Public Class DOBranchUser
    Inherits DOBaseUser
#Region "properties"
    Private _children As ColBaseUser
    Private _childChanged As Boolean
    ''' <summary>
    ''' Setting True also clears _strstatus. This lets StatusDisplay notice the change even after
    ''' FilesOnly has reset the flag.
    ''' </summary>
    Private Property HasChildChanged() As Boolean
        Get
            Return _childChanged
        End Get
        Set(ByVal Value As Boolean)
            _childChanged = Value
            If Value Then
                _strstatus = Nothing
            End If
        End Set
    End Property
    Public Property Children() As ColBaseUser
        Get
            Return Me._children
        End Get
        Set(ByVal Value As ColBaseUser)
            ' Unhooks the old collection before replacing it, so that collection no longer marks
            ' this folder as changed.
            If Me.Children Is Nothing = False Then
                RemoveHandler Me._children.ListChanged, AddressOf ChildColChanged
            End If
            Me._children = Value
            If Me.Children Is Nothing = False Then
                AddHandler Me._children.ListChanged, AddressOf ChildColChanged
            End If

            ' Resets the root-level counter, rearranges the new collection from a flat list into
            ' the tree, and only then flags the change.
            Me.topLevel = 0
            Me.SortChildren(0, Me)
            HasChildChanged = True
        End Set
    End Property
    Private _filesonly As ArrayList
    ''' <summary>
    ''' Covers direct child files only, not files inside subfolders. The list is rebuilt and sorted
    ''' only after a change, and Sort uses each item's CompareTo with its current Criteria. Reading
    ''' this property resets HasChildChanged.
    ''' </summary>
    Public ReadOnly Property FilesOnly() As ArrayList
        Get
            If Me._filesonly Is Nothing Then
                Me._filesonly = New ArrayList
            End If
            If HasChildChanged Then
                Me._filesonly.Clear()
                For Each d As DOBaseUser In Me.Children
                    If d.IsLeaf Then
                        Me._filesonly.Add(d)
                    End If
                Next
                Me._filesonly.Sort()
                HasChildChanged = False
            End If
            Return _filesonly
        End Get

    End Property
    Private Sub ChildColChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs)
        HasChildChanged = True
    End Sub
    ''' <summary>
    ''' A Nothing collection and an empty collection both count as empty.
    ''' </summary>
    Public ReadOnly Property IsEmpty()
        Get
            Return Me.Children Is Nothing OrElse Me.Children.Count = 0
        End Get
    End Property
    Public Overrides ReadOnly Property GetChildType() As eType
        Get
            Return eType.Folder
        End Get
    End Property
    Public Overrides ReadOnly Property GetExtension() As String
        Get
            Return Me.GetChildType.ToString
        End Get
    End Property
#End Region
    Public Overloads Overrides Property Filename() As String
        Get
            Return ""
        End Get
        Set(ByVal Value As String)

        End Set
    End Property

    Public Overrides Property GetTypeString() As String
        Get
            Return ""
        End Get
        Set(ByVal Value As String)

        End Set
    End Property
    ''' <summary>
    ''' Sets the child-changed flag when True is passed; False leaves it, so a pending rebuild
    ''' of the cached file list and status still happens.
    ''' </summary>
    Public Overrides WriteOnly Property SetDirty() As Boolean
        Set(ByVal Value As Boolean)
            If Value Then
                HasChildChanged = True
            End If
            MyBase.SetDirty = False
        End Set
    End Property
    Public Sub New()
        Me.Children = New ColBaseUser
    End Sub
    Public ReadOnly Property StatusDisplay()
        Get
            ' Recounts when the flag is set or the text was cleared. Every child that is not a
            ' file counts as a folder, so 5 children of which 3 are files give "Contains 2 Folder
            ' and 3 Files.".
            If HasChildChanged OrElse Me._strstatus = "" OrElse Me._strstatus = Nothing Then
                Dim cnt As Integer = Me.FilesOnly.Count
                Me._strstatus = String.Format("Contains {0} Folder and {1} Files.", Me.Children.Count - cnt, cnt)
            End If
            Return Me._strstatus
        End Get
    End Property
    Public Sub SetValuesInChild(ByVal childrows As Hashtable)
        Me.SetValuesInChild(Me, childrows)
    End Sub
    ''' <summary>
    ''' Walks the tree from parent and looks up each child by ID in childrows. The keys must equal
    ''' the Integer IDs, and the values must be DOBaseUserFlat or the cast throws. A child without
    ''' an entry is skipped, and if it is a folder its subtree is not visited.
    ''' </summary>
    Public Sub SetValuesInChild(ByVal parent As DOBranchUser, ByVal childrows As Hashtable)
        Dim p As DOBaseUserFlat
        For Each d As DOBaseUser In parent.Children
            p = CType(childrows(d.ID), DOBaseUserFlat)
            If Not p Is Nothing Then
                With p
                    d.ParentID = .ParentID
                    d.Lineage = .Lineage
                    d.IsShareAll = .IsShareAll
                    d.SetDirty = False
                End With
                If d.IsFolder Then
                    Me.SetValuesInChild(CType(d, DOBranchUser), childrows)
                End If
            End If
        Next
    End Sub

    Private _filestosort As ColBaseUser
    Private _strstatus As String
    Private topLevel As Integer
    ''' <summary>
    ''' Expects Children in flat order, with each folder followed by its descendants. At the root,
    ''' where lastParent has an empty Lineage, each item stays and is counted in topLevel. After a
    ''' folder, the recursion moves each following item whose ParentID matches that folder's ID into
    ''' the folder, recursing into subfolders. It returns the index of the first item that does not
    ''' match, so the caller can try its own folder. Moving an item removes it, so i then already
    ''' points at the next item.
    ''' </summary>
    Private Function SortChildren(ByVal i As Integer, ByVal lastParent As DOBranchUser) As Integer
        ' Stops once the root holds only the items already counted as top level. With zero or one
        ' child, nothing is rearranged.
        While Me.Children.Count > 1 AndAlso Me.Children.Count <> Me.topLevel
            Try

                Dim d As DOBaseUser = Me.Children(i)
                If lastParent.Lineage Is Nothing OrElse lastParent.Lineage = "" Then
                    'top level,add top dogs, then recurse to their children

                    i += 1
                    Me.topLevel += 1
                    If Me.Children.Count = i Then
                        Exit While
                    End If
                    If d.IsFolder Then
                        i = Me.SortChildren(i, CType(d, DOBranchUser))
                    End If
                    Continue While
                ElseIf lastParent.ID = d.ParentID Then
                    lastParent.Children.Add(d)
                    Me.Children.Remove(d)
                    If d.IsFolder = True Then
                        i = Me.SortChildren(i, CType(d, DOBranchUser))
                    End If
                Else
                    ' This item is not a child of this folder, so the index goes back to an outer
                    ' level, which can claim the item.
                    Return i
                End If
            Catch ex As Exception
                ' Any failure while reading or moving an item ends this level and returns i.
                Return i
            End Try
        End While
    End Function
    ''' <summary>
    ''' This is a plain prefix test on Lineage strings. A folder with an empty Lineage therefore
    ''' counts as parent of every child, and the child's Lineage must not be Nothing.
    ''' </summary>
    Public Overrides Function IsParent(ByVal child As DOBaseUser) As Boolean
        Return child.Lineage.StartsWith(Lineage)
    End Function
    ''' <summary>
    ''' Hides rather than overrides the inherited Clone, so only a call through a DOBranchUser
    ''' reference copies the children; ICloneable.Clone still resolves to the inherited field copy.
    ''' Folders are copied recursively and files through DoLeafUser's Clone, into the new instance's
    ''' own collection.
    ''' </summary>
    Public Function Clone() As Object
        Dim d, c As DOBranchUser
        Dim dfu As DoLeafUser
        d = CType(MyBase.Clone(), DOBranchUser)
        For Each dx As DOBaseUser In Me.Children
            If dx.IsFolder Then
                c = CType(dx, DOBranchUser)
                d.Children.Add(CType(c.Clone, DOBaseUser))
            ElseIf dx.IsLeaf = True Then
                dfu = CType(dx, DoLeafUser)
                d.Children.Add(CType(dfu.Clone(), DOBaseUser))
            End If
        Next
        Return d
    End Function
    'we need to collect all file from all children
    Public ReadOnly Property TotalCount() As Integer
        Get
            Return Me.getCount(Me)

        End Get
    End Property
    ''' <summary>
    ''' Adds one for each file and recurses into every non-file child, using the function name as
    ''' the running total. For example, two files plus a folder holding three files give 5.
    ''' </summary>
    Private Function getCount(ByVal p As DOBranchUser) As Integer
        For Each d As DOBaseUser In p.Children
            If d.IsLeaf Then
                getCount += 1
            Else
                getCount += Me.getCount(CType(d, DOBranchUser))
            End If
        Next
    End Function

End Class

''' <summary>
''' File node: its type is File, its display name drops the extension, and its extension comes from
''' Filename.
''' </summary>
Public Class DoLeafUser
    Inherits DOBaseUser
#Region "properties"
    Public Overrides WriteOnly Property SetDirty() As Boolean
        Set(ByVal Value As Boolean)
            MyBase.SetDirty = Value
        End Set
    End Property
    Public Overrides ReadOnly Property GetChildType() As eType
        Get
            Return eType.File
        End Get
    End Property
    Public Overrides Property DisplayName() As String
        Get
            Return MyBase.DisplayName
        End Get
        Set(ByVal Value As String)
            ' Cuts from the last dot, so "q3 summary.xlsx" becomes "q3 summary" before the base
            ' setter proper-cases and trims it. Value must not be Nothing, since IndexOf is called
            ' on it first.
            If Value.IndexOf(".") > -1 Then
                Value = Value.Substring(0, Value.LastIndexOf("."))
            End If
            MyBase.DisplayName = Value
        End Set
    End Property

    Public Overrides ReadOnly Property GetExtension() As String
        Get
            Try
                ' Returns the text after the last dot, so "a.b.pdf" gives "pdf". With no dot,
                ' LastIndexOf gives -1 and the whole name is returned. A Nothing Filename throws,
                ' and the result is then "".
                Return Me.Filename.Substring(Me.Filename.LastIndexOf(".") + 1)
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property
    Private _typestr As String
    Public Overrides Property GetTypeString() As String
        Get
            Return _typestr
        End Get
        Set(ByVal Value As String)
            Me._typestr = Value
            Me.OnPropertyChanged("GetTypeString")
        End Set
    End Property

    Private _filename As String
    Public Overrides Property Filename() As String
        Get
            Return Me._filename
        End Get
        Set(ByVal Value As String)
            Me._filename = Value
            Me.OnPropertyChanged("Filename")
        End Set
    End Property
#Region "IEditableObject support"
    Private m_filename As String
    Private m_typestr As String

    ''' <summary>
    ''' Follows the base pattern: the snapshot is taken only on the first BeginEdit, and CancelEdit
    ''' restores this class's fields before the base clears IsEditing.
    ''' </summary>
    Public Overrides Sub BeginEdit()
        If Me.IsEditing = False Then
            MyBase.BeginEdit()
            Me.m_filename = Me._filename
            Me.m_typestr = Me._typestr
        End If
    End Sub

    Public Overrides Sub CancelEdit()
        If Me.IsEditing = True Then
            Me._filename = Me.m_filename
            Me._typestr = Me.m_typestr
            MyBase.CancelEdit()
        End If
    End Sub

#End Region
#End Region
    Public Overrides Function IsParent(ByVal child As DOBaseUser) As Boolean
        Return False

    End Function
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Hides the inherited Clone in the same way as DOBranchUser's, and adds the file name and type
    ''' text to the base copy.
    ''' </summary>
    Public Function Clone() As Object
        Dim d As DoLeafUser
        d = CType(MyBase.Clone(), DoLeafUser)
        d.Filename = Filename
        d.GetTypeString = GetTypeString
        Return d
    End Function

End Class
'Sort Function:
'1 by column clicked
Public Class DOListViewItemComparer
    Implements IComparer
    Private _c As DOBase.SortCols


    Public Sub New(ByVal c As DOBase.SortCols)
        _c = c
    End Sub
    ''' <summary>
    ''' Column labels that GetSortEnum does not recognise sort by Name.
    ''' </summary>
    Public Sub New(ByVal s As String)
        _c = DOBase.GetSortEnum(s)
    End Sub
    ''' <summary>
    ''' Both Tags must hold DOBaseUser items, or the casts throw here, outside CompareTo's error
    ''' handling. The key is set on x's item, and the result follows CompareTo's grouping.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim d1 As DOBaseUser = CType(CType(x, Windows.Forms.ListViewItem).Tag, DOBaseUser)
        Dim d2 As DOBaseUser = CType(CType(y, Windows.Forms.ListViewItem).Tag, DOBaseUser)
        Return d1.CompareWithCritiera(_c, d2)
    End Function

End Class
