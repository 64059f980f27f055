' Holds one user-defined prescription product so it can be shown, edited in a data-bound grid,
' sorted and saved alongside preset products through the library's interfaces. Only a few
' properties keep real values: name, formulation type, strength, quantity, recipe, PBS status and
' repeats, prescription-only, user and deletion. Their setters update a backing field and raise
' both the persistence dirty flag and the edit-session dirty flag, while most other interface
' members return fixed empty or -1 values and ignore assignment. BeginEdit snapshots the backing
' fields, CancelEdit restores them or asks the list to drop an uncommitted row, and EndEdit
' commits and raises one PropertyChanged. The product class list stays empty until LoadClasses is
' called, which should happen after UserID is set.
Imports MIMS.Abbreviated
Imports MIMS.Abbreviated.Interfaces

Public Class MIMSOwnRx
    Implements IPackSize
    Implements IRef
    Implements IComparable
    Implements System.ComponentModel.IEditableObject

    Public Sub New()
        ' A freshly constructed object counts as being added, so a CancelEdit during its first
        ' edit session raises RemoveMe instead of restoring state.
        Me.mIsEditableNew = True
    End Sub

    ' Implementation
    Public Property AMTMPP() As String Implements IPackSize.AMTMPP
    ''' <summary>
    ''' These auto-properties, along with ControlledDrug, only store values. Setting them never
    ''' marks the object dirty, and SaveState does not capture them, so a cancelled grid edit leaves
    ''' their new values in place.
    ''' </summary>
    Public Property AMTTPP() As String Implements IPackSize.AMTTPP

    Public Property ControlledDrug() As Boolean Implements IDrugType.ControlledDrug
    ''' <summary>
    ''' Filled only through LoadClasses. Edits to the list do not touch IsDirty; callers signal them
    ''' through ClassesModified instead.
    ''' </summary>
    Friend mvarClasses As New ArrayList 'ArrayList of ProductClass	 
    Public ReadOnly Property Classes() As ArrayList
        Get
            Return Me.mvarClasses
        End Get
    End Property
    Public ReadOnly Property HasClasses() As Boolean
        Get
            Return Me.mHasClasses
        End Get
    End Property
    ''' <summary>
    ''' Passes the existing list instance to the data layer together with UserID rather than
    ''' replacing it, so Classes keeps returning the same object. HasClasses turns true only after
    ''' GetClasses returns, so it stays False if that call throws.
    ''' </summary>
    Public Sub LoadClasses()
        MIMSOwnRxDBLayer.GetClasses(Me.UserID, Me.mvarClasses)
        Me.mHasClasses = True
    End Sub
    Friend mClassesModified As Boolean = False
    ''' <summary>
    ''' Tracked apart from IsDirty and ignored by the edit snapshot. Whoever changes Classes must
    ''' set it, and whoever saves must clear it.
    ''' </summary>
    Public Property ClassesModified() As Boolean
        Get
            Return mClassesModified
        End Get
        Set(ByVal Value As Boolean)
            Me.mClassesModified = Value
        End Set
    End Property
    ''' <summary>
    ''' Here and in the similar members below, the getter returns a fixed placeholder and the setter
    ''' discards the value. Assigning to them has no effect and does not mark the object dirty.
    ''' </summary>
    Public Property ActiveIngredient() As String Implements IPresetProduct.ActiveIngredient
        Get
            Return ""
        End Get
        Set(ByVal Value As String)
        End Set
    End Property
    Public Property ActiveUnits() As String Implements IPresetProduct.ActiveUnits
        Get
            Return ""
        End Get
        Set(ByVal Value As String)
        End Set
    End Property
    Public Property ActiveCompName() As String
    Public Property Brand() As String Implements IPresetProduct.Brand
        Get
            Return ""
        End Get
        Set(ByVal Value As String)
        End Set
    End Property
    Public Property BrandPremiumPrice() As String Implements IPresetProduct.BrandPremiumPrice
        Get
            Return ""
        End Get
        Set(ByVal Value As String)
        End Set
    End Property
    Public Property BrandSubstitutionPermitted() As Boolean Implements IPresetProduct.BrandSubstitutionPermitted
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property
    Public Property DosageInfo() As String Implements IPresetProduct.DosageInfo
        Get
            Return ""
        End Get
        Set(ByVal Value As String)
        End Set
    End Property
    Public Property FormulationCode() As Integer Implements IPresetProduct.FormulationCode
        Get
            Return -1
        End Get
        Set(ByVal Value As Integer)
        End Set
    End Property
    Friend mvarFormulationType As String
    Public Property FormulationType() As String Implements IPresetProduct.FormulationType
        Get
            Return Me.mvarFormulationType
        End Get
        Set(ByVal Value As String)
            ' StrComp with CompareMethod.Text is case-insensitive, and it treats Nothing like an
            ' empty string. Changing "Tablet" to "tablet", or Nothing to "", therefore neither
            ' stores the new text nor marks the object dirty.
            If StrComp(Me.mvarFormulationType, Value, CompareMethod.Text) <> 0 Then
                Me.mvarFormulationType = Value
                ' Two flags are raised. mvarIsDirty tells the saving code the record changed.
                ' mIsEditableDirty tells EndEdit whether to notify bindings.
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
            End If
        End Set
    End Property
    Public Property IncludesDangerousDrugFee() As Boolean Implements IPresetProduct.IncludesDangerousDrugFee
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property
    Public Property IncludesDispensingFee() As Boolean Implements IPresetProduct.IncludesDispensingFee
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property
    Public Property IncludesS3RFee() As Boolean Implements IPresetProduct.IncludesS3RFee
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property
    Public ReadOnly Property IsAuthority() As Boolean Implements IPresetProduct.IsAuthority
        Get
            Dim s As String
            ' Trim turns a Nothing status into an empty string before UCase, so an unset PBSStatus
            ' yields False here rather than an exception.
            s = UCase(Trim(PBSStatus))
            Return s.IndexOf("AUTHORITY") >= 0
        End Get
    End Property
    Public ReadOnly Property IsPBS() As Boolean Implements IPresetProduct.IsPBS
        Get
            Dim s As String
            s = UCase(Trim(PBSStatus))
            ' Matches only the combined text. For example, "pbs/rpbs authority" makes IsPBS,
            ' IsRPBS and IsAuthority all True, while a plain "PBS" status makes IsPBS False.
            Return s.IndexOf("PBS/RPBS") >= 0
        End Get
    End Property
    Friend mvarIsPresOnly As Boolean = True
    ''' <summary>
    ''' This setter marks the object dirty like the others. SaveState and RestoreState still snapshot and
    ''' restore the value.
    ''' </summary>
    Public Property IsPresOnly() As Boolean Implements IPresetProduct.IsPresOnly
        Get
            Return Me.mvarIsPresOnly
        End Get
        Set(ByVal Value As Boolean)
            If Me.mvarIsPresOnly <> Value Then
                Me.mvarIsPresOnly = Value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
            End If
        End Set
    End Property
    Public ReadOnly Property IsRPBS() As Boolean Implements IPresetProduct.IsRPBS
        Get
            Dim s As String
            s = UCase(Trim(PBSStatus))
            ' Any status containing "RPBS", including the combined "PBS/RPBS" form, counts as
            ' RPBS.
            Return s.IndexOf("RPBS") >= 0
        End Get
    End Property
    Public ReadOnly Property IsUserDefined() As Boolean Implements IPresetProduct.IsUserDefined
        Get
            Return True
        End Get
    End Property
    Public Property MiscInfo() As String Implements IPresetProduct.MiscInfo
        Get
            Return ""
        End Get
        Set(ByVal Value As String)
        End Set
    End Property
    Public Property MoleculeName() As String Implements IPresetProduct.MoleculeName
        Get
            Return ""
        End Get
        Set(ByVal Value As String)
        End Set
    End Property
    ''' <summary>
    ''' Forwards to ProductName, which makes this the key CompareTo sorts by.
    ''' </summary>
    Public ReadOnly Property Name() As String Implements IPresetProduct.Name
        Get
            Return ProductName
        End Get
    End Property
    Public Property NoOfPacks() As Integer Implements IPresetProduct.NoOfPacks
        Get
            Return -1
        End Get
        Set(ByVal Value As Integer)
        End Set
    End Property
    Public ReadOnly Property NoOfPacksStr() As String Implements IPresetProduct.NoOfPacksStr
        Get
            ' NoOfPacks is fixed at -1 in this class, so the result is the empty string. A
            ' positive count would be converted implicitly from Integer to String.
            If Me.NoOfPacks > 0 Then
                Return Me.NoOfPacks
            Else
                Return ""
            End If
        End Get
    End Property
    Public Property PackSizeCode() As Integer Implements IPresetProduct.PackSizeCode
        Get
            Return -1
        End Get
        Set(ByVal Value As Integer)
        End Set
    End Property
    Public Property PackSort() As Integer Implements IPresetProduct.PackSort
        Get
            Return -1
        End Get
        Set(ByVal Value As Integer)
        End Set
    End Property
    Public Property PBSAuthorityCode() As Integer Implements IPresetProduct.PBSAuthorityCode
        Get
            Return -1
        End Get
        Set(ByVal Value As Integer)
        End Set
    End Property
    Public Property PBSCode() As String Implements IPresetProduct.PBSCode
        Get
            Return ""
        End Get
        Set(ByVal Value As String)
        End Set
    End Property
    Public Property PBSPrice() As String Implements IPresetProduct.PBSPrice
        Get
            Return ""
        End Get
        Set(ByVal Value As String)
        End Set
    End Property
    ''' <summary>
    ''' -1 is the "not set" value. Both it and 0 show as blank through PBSRepeatsAllowedStr.
    ''' </summary>
    Friend mvarPBSRepeatsAllowed As Integer = -1
    Public Property PBSRepeatsAllowed() As Integer Implements IPresetProduct.PBSRepeatsAllowed
        Get
            Return mvarPBSRepeatsAllowed
        End Get
        Set(ByVal Value As Integer)
            If mvarPBSRepeatsAllowed <> Value Then
                mvarPBSRepeatsAllowed = Value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
            End If
        End Set
    End Property
    Public ReadOnly Property PBSRepeatsAllowedStr() As String Implements IPresetProduct.PBSRepeatsAllowedStr
        Get
            ' For example, 3 is returned as "3" through implicit conversion, while 0 or the
            ' default -1 gives "".
            If Me.PBSRepeatsAllowed > 0 Then
                Return Me.PBSRepeatsAllowed
            Else
                Return ""
            End If
        End Get
    End Property
    Public Property PBSRestrictedCode() As Integer Implements IPresetProduct.PBSRestrictedCode
        Get
            Return -1
        End Get
        Set(ByVal Value As Integer)
        End Set
    End Property
    Friend mvarPBSStatus As String
    Public Property PBSStatus() As String Implements IPresetProduct.PBSStatus
        Get
            Return Me.mvarPBSStatus
        End Get
        Set(ByVal Value As String)
            If StrComp(Me.mvarPBSStatus, Value, CompareMethod.Text) <> 0 Then
                Me.mvarPBSStatus = Value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
            End If
        End Set
    End Property
    Public Property PerVolume() As String Implements IPresetProduct.PerVolume
        Get
            ' The Integer -1 is converted to the String "-1". Unlike the other string
            ' placeholders, which return "", this getter and Price return non-empty text.
            Return -1
        End Get
        Set(ByVal Value As String)
        End Set
    End Property
    Public ReadOnly Property PerVolumeStr() As String Implements IPresetProduct.PerVolumeStr
        Get
            Return ""
        End Get
    End Property
    Public Property PerVolumeUnits() As String Implements IPresetProduct.PerVolumeUnits
        Get
            Return ""
        End Get
        Set(ByVal Value As String)
        End Set
    End Property
    Public Property PregnancyCategory() As String Implements IPresetProduct.PregnancyCategory
        Get
            Return ""
        End Get
        Set(ByVal Value As String)
        End Set
    End Property
    Public Property Price() As String Implements IPresetProduct.Price
        Get
            Return -1
        End Get
        Set(ByVal Value As String)
        End Set
    End Property
    Public Property ProductCode() As Integer Implements IPresetProduct.ProductCode
        Get
            Return -1
        End Get
        Set(ByVal Value As Integer)
        End Set
    End Property
    Friend mvarProductName As String
    Public Property ProductName() As String Implements IPresetProduct.ProductName
        Get
            Return Me.mvarProductName
        End Get
        Set(ByVal Value As String)
            If StrComp(Me.mvarProductName, Value, CompareMethod.Text) <> 0 Then
                Me.mvarProductName = Value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
            End If
        End Set
    End Property
    Public Property PSType() As MIMS.Abbreviated.PSType Implements IPresetProduct.PSType
        Get
            ' Always reports OwnRx so that code handling mixed product lists can tell user
            ' products apart; assignments are ignored.
            Return MIMS.Abbreviated.PSType.OwnRx
        End Get
        Set(ByVal Value As MIMS.Abbreviated.PSType)
        End Set
    End Property
    Friend mvarQuantity As String
    ''' <summary>
    ''' Read-only for the interface. Edits go through QuantityW, which holds the change-tracking
    ''' logic. Strength and StrengthW follow the same pattern.
    ''' </summary>
    Public ReadOnly Property Quantity() As String Implements IPresetProduct.Quantity
        Get
            Return Me.QuantityW
        End Get
    End Property
    Public Property QuantityW() As String
        Get
            Return Me.mvarQuantity
        End Get
        Set(ByVal Value As String)
            If StrComp(Me.mvarQuantity, Value, CompareMethod.Text) <> 0 Then
                Me.mvarQuantity = Value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
            End If
        End Set
    End Property
    Public Property Reference() As String Implements IPresetProduct.Reference
        Get
            Return ""
        End Get
        Set(ByVal Value As String)
        End Set
    End Property
    Public Property Rx() As String Implements IPresetProduct.Rx
        Get
            Return ""
        End Get
        Set(ByVal Value As String)
        End Set
    End Property
    Public Property Section100AuthorityCode() As Integer Implements IPresetProduct.Section100AuthorityCode
        Get
            Return -1
        End Get
        Set(ByVal Value As Integer)
        End Set
    End Property
    Public Property SolventInfo() As String Implements IPresetProduct.SolventInfo
        Get
            Return ""
        End Get
        Set(ByVal Value As String)
        End Set
    End Property
    Public Property SpecialContribution() As String Implements IPresetProduct.SpecialContribution
        Get
            Return ""
        End Get
        Set(ByVal Value As String)
        End Set
    End Property
    Public Property SportCode() As String Implements IPresetProduct.SportCode
        Get
            Return ""
        End Get
        Set(ByVal Value As String)
        End Set
    End Property
    Friend mvarStrength As String
    Public ReadOnly Property Strength() As String Implements IPresetProduct.Strength
        Get
            Return Me.StrengthW
        End Get
    End Property
    Public Property StrengthW() As String
        Get
            Return Me.mvarStrength
        End Get
        Set(ByVal Value As String)
            If StrComp(Me.mvarStrength, Value, CompareMethod.Text) <> 0 Then
                Me.mvarStrength = Value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
            End If
        End Set
    End Property
    Public Property TherapeuticGroupPremiumCode() As Integer Implements IPresetProduct.TherapeuticGroupPremiumCode
        Get
            Return -1
        End Get
        Set(ByVal Value As Integer)
        End Set
    End Property
    Public Property TherapeuticGroupPremiumPrice() As String Implements IPresetProduct.TherapeuticGroupPremiumPrice
        Get
            Return ""
        End Get
        Set(ByVal Value As String)
        End Set
    End Property
    Public Property UnitsPerPack() As Integer Implements IPresetProduct.UnitsPerPack
        Get
            Return -1
        End Get
        Set(ByVal Value As Integer)
        End Set
    End Property
    Public ReadOnly Property UnitsPerPackStr() As String Implements IPresetProduct.UnitsPerPackStr
        Get
            Return ""
        End Get
    End Property
    Public Property UnitVolume() As String Implements IPresetProduct.UnitVolume
        Get
            Return ""
        End Get
        Set(ByVal Value As String)
        End Set
    End Property
    Public ReadOnly Property UnitVolumeStr() As String Implements IPresetProduct.UnitVolumeStr
        Get
            Return ""
        End Get
    End Property
    Public Property UnitVolumeUnits() As String Implements IPresetProduct.UnitVolumeUnits
        Get
            Return ""
        End Get
        Set(ByVal Value As String)
        End Set
    End Property
    Friend mvarUserID As Integer
    Public Property UserID() As Integer Implements IPresetProduct.UserID
        Get
            Return Me.mvarUserID
        End Get
        Set(ByVal Value As Integer)
            ' Plain integer comparison: only a real change marks the object dirty. LoadClasses
            ' reads this value, so it must be set before classes are loaded.
            If Me.mvarUserID <> Value Then
                Me.mvarUserID = Value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
            End If
        End Set
    End Property
    ' 18.7.2007
    Friend mvarIsDeleted As Boolean = False

    Public Property IsDeleted() As Boolean
        Get
            Return Me.mvarIsDeleted
        End Get
        Set(ByVal Value As Boolean)
            If Me.mvarIsDeleted <> Value Then
                ' The check runs before the new value is stored, so the date is stamped only on
                ' the transition from not-deleted to deleted. Undeleting keeps the earlier date,
                ' and SaveState and RestoreState snapshot it together with the flag.
                If Not Me.mvarIsDeleted Then Me.DeletedDateD = Today
                Me.mvarIsDeleted = Value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
            End If
        End Set
    End Property
    ' end - 18.7.2007

    Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
        ' CType throws InvalidCastException if obj is not an IRef. Comparison uses each side's
        ' Name case-insensitively, so "aspirin" and "Aspirin" sort as equal.
        Dim cd As IRef = CType(obj, IRef)
        Return StrComp(Me.Name, cd.Name, CompareMethod.Text)
    End Function

    'for datagrids
    Protected mvarDeletedDate As DateTime
    Public ReadOnly Property DeeletedDate() As String
        Get
            ' A DateTime that was never assigned has the default date 01/01/0001, and that date is
            ' shown as blank in grids.
            If Me.mvarDeletedDate.Date = New DateTime().Date Then
                Return ""
            Else
                ' The escaped slashes keep literal "/" separators whatever the current culture's
                ' date separator is. For example, 5 March 2024 displays as 05/03/2024.
                Return Me.mvarDeletedDate.ToString("dd\/MM\/yyyy")
            End If
        End Get
    End Property
    ''' <summary>
    ''' The setter does not mark the object dirty. Only IsDeleted stamps this value as part of a
    ''' tracked change.
    ''' </summary>
    Public Property DeletedDateD() As DateTime
        Get
            Return Me.mvarDeletedDate
        End Get
        Set(ByVal Value As DateTime)
            Me.mvarDeletedDate = Value
        End Set
    End Property

    Protected mvarIsDirty As Boolean = False
    ''' <summary>
    ''' Set by every tracked setter and cleared only by clearDirty. It is independent of the
    ''' edit-session flag that BeginEdit and EndEdit reset.
    ''' </summary>
    Public ReadOnly Property IsDirty() As Boolean
        Get
            Return Me.mvarIsDirty
        End Get
    End Property

    Protected mvarIsNew As Boolean = True
    Public ReadOnly Property IsNew() As Boolean
        Get
            Return Me.mvarIsNew
        End Get
    End Property

    Friend mvarRecipe As String
    Public Property Recipe() As String
        Get
            Return Me.mvarRecipe
        End Get
        Set(ByVal Value As String)
            If StrComp(Me.mvarRecipe, Value, CompareMethod.Text) <> 0 Then
                Me.mvarRecipe = Value
                Me.mvarIsDirty = True
                Me.mIsEditableDirty = True
            End If
        End Set
    End Property

    Protected mHasClasses As Boolean = False

#Region "dirty stuff"

    'for dirty checking only
    Public Sub clearDirty()
        ' Called once the record has been persisted. It does not clear mIsEditableDirty, so
        ' binding notification is unaffected.
        Me.mvarIsDirty = False
    End Sub
    Public Sub clearNew()
        ' Marks the record as existing in storage. This is separate from mIsEditableNew, which
        ' concerns only the grid's add-row handling.
        Me.mvarIsNew = False
    End Sub

#End Region

#Region "IEditableObject Implementation"
    Public Event RemoveMe As EventHandler
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler
    Friend mIsEditing As Boolean = False
    ''' <summary>
    ''' Reset at the start and end of each edit session, so it reflects only changes made since the
    ''' last BeginEdit.
    ''' </summary>
    Friend mIsEditableDirty As Boolean
    Friend mIsEditableNew As Boolean = True

    'saved state
    Friend mFormulationType As String
    ''' <summary>
    ''' The saved-state fields mirror the tracked backing fields one for one, including the
    ''' defaults, so SaveState and RestoreState must be kept in step with them.
    ''' </summary>
    Friend mIsPresOnly As Boolean = True
    Friend mPBSRepeatsAllowed As Integer = -1
    Friend mProductName As String
    Friend mUserID As Integer
    Friend mDeletedDate As DateTime
    Friend mStrength As String
    Friend mQuantity As String
    Friend mPBSStatus As String
    Friend mIsDeleted As Boolean = False
    Friend mRecipe As String

    Protected Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' Notifications are held back while an edit session is open. Bindings then see a single
        ' refresh when EndEdit runs instead of one per field.
        If Not Me.mIsEditing Then
            RaiseEvent PropertyChanged(Me, e)
        End If
    End Sub
    Protected Sub OnRemoveMe(ByVal e As EventArgs)
        ' Raised for the owning list to drop this row. The list must handle the event, because the
        ' object cannot remove itself.
        RaiseEvent RemoveMe(Me, e)
    End Sub

    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        ' Don't save state if already called BeginEdit or if
        ' performing a bound update to prevent overwriting of changes.
        If Me.mIsEditing Then Return

        ' Save the object's current state.

        SaveState()
        ' Cleared after the snapshot so EndEdit notifies only when a tracked setter actually ran
        ' during this session.
        Me.mIsEditableDirty = False

    End Sub

    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        ' If the item is in the process of being added to the list, 
        ' DataGridView calls CancelEdit on the new item. In this case
        ' raise the RemoveMe event to notify the list to remove the
        ' item.

        If Me.mIsEditing Then
            ' An object that has never been through EndEdit is treated as an uncommitted new row.
            ' Its fields are left as they are, and mIsEditableNew stays True.
            If Me.mIsEditableNew Then
                OnRemoveMe(New EventArgs)
                Me.mIsEditing = False
            Else
                ' RestoreState puts the snapshot values back and ends the session. IsDirty and
                ' mIsEditableDirty keep whatever the cancelled edit set.
                RestoreState()
            End If
        End If
        ' If the item already exists in the list and is being edited,
        ' RestoreState is called to restore the original state.

    End Sub

    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        ' mIsEditing must be cleared before OnPropertyChanged runs. Otherwise the editing guard
        ' would swallow the notification.
        Me.mIsEditing = False
        Me.mIsEditableNew = False

        'need to dirty all
        If Me.mIsEditableDirty Then OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("All"))

        Me.mIsEditableDirty = False
    End Sub

    Private Sub SaveState()
        ' Setting this flag opens the edit session. It makes any further BeginEdit call a no-op,
        ' so the first snapshot is never overwritten.
        Me.mIsEditing = True
        Me.mFormulationType = Me.mvarFormulationType
        Me.mIsPresOnly = Me.mvarIsPresOnly
        Me.mPBSRepeatsAllowed = Me.mvarPBSRepeatsAllowed
        Me.mProductName = Me.mvarProductName
        Me.mUserID = Me.mvarUserID
        Me.mDeletedDate = Me.mvarDeletedDate
        Me.mStrength = Me.mvarStrength
        Me.mQuantity = Me.mvarQuantity
        Me.mPBSStatus = Me.mvarPBSStatus
        Me.mIsDeleted = Me.mvarIsDeleted
        Me.mRecipe = Me.mvarRecipe
    End Sub
    Private Sub RestoreState()
        Me.mvarFormulationType = Me.mFormulationType
        Me.mvarIsPresOnly = Me.mIsPresOnly
        Me.mvarPBSRepeatsAllowed = Me.mPBSRepeatsAllowed
        Me.mvarProductName = Me.mProductName
        Me.mvarUserID = Me.mUserID
        Me.mvarDeletedDate = Me.mDeletedDate
        Me.mvarStrength = Me.mStrength
        Me.mvarQuantity = Me.mQuantity
        Me.mvarPBSStatus = Me.mPBSStatus
        Me.mvarIsDeleted = Me.mIsDeleted
        Me.mvarRecipe = Me.mRecipe
        ' Closing the session here lets a later BeginEdit take a fresh snapshot.
        Me.mIsEditing = False
    End Sub

#End Region

    Public ReadOnly Property AuthorityIndication() As String Implements IPresetProduct.AuthorityIndication
        Get
            Return ""
        End Get
    End Property

    Public ReadOnly Property StreamLineAuthorityIndications() As System.Collections.IList Implements IPresetProduct.StreamLineAuthorityIndications
        Get
            ' Returns Nothing rather than an empty list, so callers must check for Nothing before
            ' iterating.
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property IsStreamlinedAuthority() As Boolean Implements IPresetProduct.IsStreamlinedAuthority
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' This and RouteAdministration are plain stored values, outside dirty tracking and outside the
    ''' edit snapshot.
    ''' </summary>
    Public Property PBSManufactureCode() As String Implements IPresetProduct.PBSManufactureCode

    Public Property RouteAdministration() As String Implements IPresetProduct.RouteAdministration

End Class
