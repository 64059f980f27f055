' Holds one skin lesion finding as an editable record, along with the text summary and XML built
' from its fields. A companion list keeps these records. Each setter stores its value, marks the
' record dirty, and raises a per-field event. It then raises PropertyChanged, which is held back
' while an edit is open. BeginEdit takes a snapshot, CancelEdit either restores it or asks the
' owning list to drop a never-committed item through RemoveMe, and EndEdit commits and reports one
' combined change. The list subscribes to each item's RemoveMe and PropertyChanged on insert,
' unsubscribes on removal, and turns item changes into ItemChanged list notifications.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Xml
Imports System.Xml.XPath


Public Class ExamDSLegion
    Implements IEditableObject

#Region "Fields"

#Region "Local Variables"
    Private mvarLegionType As String
    ''' <summary>
    ''' Length and Width use -1 to mean no value, and StrLength, StrWidth, GetText and IsEmpty all
    ''' treat -1 that way, while 0 is an ordinary value.
    ''' </summary>
    Private mvarLength As Integer
    Private mvarWidth As Integer
    Private mvarSide As String
    Private mvarSideVert As String
    Private mvarSite As String

    ''' <summary>
    ''' mvarIsDirty stays set until clearDirty and is what IsDirty reports; mIsEditableDirty,
    ''' declared with the edit state, covers only changes since the last BeginEdit and decides
    ''' whether EndEdit raises its combined notification.
    ''' </summary>
    Private mvarIsDirty As Boolean
    ''' <summary>
    ''' Starts True; within this class only clearNew sets it False.
    ''' </summary>
    Private mvarIsNew As Boolean = True

    ''' <summary>
    ''' Raw image bytes behind Annotation; they are not part of the XML that GetXML writes.
    ''' </summary>
    Private mvarimg() As Byte
#End Region
#End Region

#Region "Functions"
    ''' <summary>
    ''' Unlike the other setters this one has no equality check, so assigning the same array again
    ''' still marks the record dirty and raises ImgChanged and PropertyChanged for "Annotation".
    ''' </summary>
    Public Property Annotation() As Byte()
        Get
            Return mvarimg
        End Get
        Set(ByVal Value As Byte())
            mvarimg = Value
            mvarIsDirty = True
            mIsEditableDirty = True
            OnImgChanged(EventArgs.Empty)
        End Set
    End Property
#End Region


#Region "Properties"

    Public Property LegionType() As String
        Get
            Return mvarLegionType
        End Get
        Set(ByVal Value As String)
            ' StrComp with CompareMethod.Text ignores case and the stored value is upper-cased, so
            ' assigning "left" when "LEFT" is already held changes nothing and raises no events;
            ' Side, SideVert and Site follow the same rule.
            If StrComp(mvarLegionType, Value, CompareMethod.Text) <> 0 Then
                mvarLegionType = UCase(Value)
                mvarIsDirty = True
                mIsEditableDirty = True
                OnLegionTypeChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Length() As Integer
        Get
            Return mvarLength
        End Get
        Set(ByVal Value As Integer)
            ' Events and dirty marking happen only on a real change, so setting Length to its
            ' current value leaves both dirty flags untouched.
            If mvarLength <> Value Then
                mvarLength = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnLengthChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Width() As Integer
        Get
            Return mvarWidth
        End Get
        Set(ByVal Value As Integer)
            If mvarWidth <> Value Then
                mvarWidth = Value
                mvarIsDirty = True
                mIsEditableDirty = True
                OnWidthChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Side() As String
        Get
            Return mvarSide
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarSide, Value, CompareMethod.Text) <> 0 Then
                mvarSide = UCase(Value)
                mvarIsDirty = True
                mIsEditableDirty = True
                OnSideChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property SideVert() As String
        Get
            Return mvarSideVert
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarSideVert, Value, CompareMethod.Text) <> 0 Then
                mvarSideVert = UCase(Value)
                mvarIsDirty = True
                mIsEditableDirty = True
                OnSideVertChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property Site() As String
        Get
            Return mvarSite
        End Get
        Set(ByVal Value As String)
            If StrComp(mvarSite, Value, CompareMethod.Text) <> 0 Then
                mvarSite = UCase(Value)
                mvarIsDirty = True
                mIsEditableDirty = True
                OnSiteChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Public ReadOnly Property IsNew() As Boolean
        Get
            Return mvarIsNew
        End Get
    End Property
    Public ReadOnly Property IsDirty() As Boolean
        Get
            Return mvarIsDirty
        End Get
    End Property

#End Region

#Region "Event Methods"

    ''' <summary>
    ''' The per-field events fire on every change, even during an edit; only PropertyChanged is held
    ''' back while editing.
    ''' </summary>
    Public Event ImgChanged As EventHandler

    Public Event PropertyChanged As PropertyChangedEventHandler

    ''' <summary>
    ''' Raised by CancelEdit for a never-committed item; the owning list removes the item in
    ''' response.
    ''' </summary>
    Public Event RemoveMe As EventHandler

    Public Event LegionTypeChanged As EventHandler

    Public Event LengthChanged As EventHandler

    Public Event WidthChanged As EventHandler

    Public Event SideChanged As EventHandler

    Public Event SideVertChanged As EventHandler

    Public Event SiteChanged As EventHandler

    Protected Sub OnImgChanged(ByVal e As EventArgs)
        RaiseEvent ImgChanged(Me, e)
        OnPropertyChangedMethod("Annotation")
    End Sub

    ''' <summary>
    ''' While an edit is open the notifications are dropped, not queued; EndEdit then sends a single
    ''' one named "All" if anything changed.
    ''' </summary>
    Protected Sub OnPropertyChanged(ByVal e As PropertyChangedEventArgs)
        If Not mIsEditing Then
            RaiseEvent PropertyChanged(Me, e)
        End If
    End Sub

    Protected Sub OnRemoveMe(ByVal e As EventArgs)
        RaiseEvent RemoveMe(Me, e)
    End Sub
    ''' <summary>
    ''' Every On...Changed method calls this after raising its own event, so the specific event
    ''' always reaches listeners before PropertyChanged.
    ''' </summary>
    Private Sub OnPropertyChangedMethod(ByVal propertyName As String)
        OnPropertyChanged(New PropertyChangedEventArgs(propertyName))
    End Sub
    Protected Sub OnLegionTypeChanged(ByVal e As EventArgs)
        RaiseEvent LegionTypeChanged(Me, e)
        OnPropertyChangedMethod("LegionType")
    End Sub

    Protected Sub OnLengthChanged(ByVal e As EventArgs)
        RaiseEvent LengthChanged(Me, e)
        OnPropertyChangedMethod("Length")
    End Sub

    Protected Sub OnWidthChanged(ByVal e As EventArgs)
        RaiseEvent WidthChanged(Me, e)
        OnPropertyChangedMethod("Width")
    End Sub

    Protected Sub OnSideChanged(ByVal e As EventArgs)
        RaiseEvent SideChanged(Me, e)
        OnPropertyChangedMethod("Side")
    End Sub
    Protected Sub OnSideVertChanged(ByVal e As EventArgs)
        RaiseEvent SideVertChanged(Me, e)
        OnPropertyChangedMethod("SideVert")
    End Sub
    Protected Sub OnSiteChanged(ByVal e As EventArgs)
        RaiseEvent SiteChanged(Me, e)
        OnPropertyChangedMethod("Site")
    End Sub

#End Region

    ''' <summary>
    ''' Resets only the persistent dirty flag; mIsEditableDirty and any open edit are unaffected.
    ''' </summary>
    Friend Sub clearDirty()
        mvarIsDirty = False

    End Sub
    Friend Sub clearNew()
        mvarIsNew = False
    End Sub


#Region "BeginEdit CancelEdit EndEdit IsEditing ApplyChanges CancelChanges"

    ''' <summary>
    ''' Set by BeginEdit through SaveState and cleared by EndEdit, RestoreState or the new-item
    ''' branch of CancelEdit.
    ''' </summary>
    Private mIsEditing As Boolean = False
    Private mIsEditableDirty As Boolean = False
#Region "Saved State Variables"
    ''' <summary>
    ''' Snapshot written by SaveState and copied back by RestoreState; it includes the dirty and new
    ''' flags, so a cancelled edit also undoes the dirty marking.
    ''' </summary>
    Private mLegionType As String
    Private mLength As Integer
    Private mWidth As Integer
    Private mSide As String
    Private mSideVert As String
    Private mSite As String
    Private mImg() As Byte

    Private mIsDirty As Boolean
    Private mIsNew As Boolean
#End Region
#Region "Editable State Variables"
    ''' <summary>
    ''' True until the first EndEdit or a load from XML; while True, CancelEdit removes the item
    ''' instead of restoring fields.
    ''' </summary>
    Private mIsEditableNew As Boolean = True
    '---------------------------------------------------------------------------------
    '   BeginEdit CancelEdit EndEdit
    '----------------------------------------------------------------------------------
    Public Overridable Sub BeginEdit() Implements IEditableObject.BeginEdit
        ' A second BeginEdit during an open edit is ignored, so the snapshot stays the one taken
        ' at the first call.
        If Not Me.mIsEditing Then
            SaveState()
            ' Restarts change tracking so EndEdit reports only changes made inside this edit.
            mIsEditableDirty = False
        End If
    End Sub
    Public Overridable Sub CancelEdit() Implements IEditableObject.CancelEdit
        If Me.mIsEditing Then
            ' An item that has never completed an edit and was not loaded from XML counts as just added. Cancelling raises
            ' RemoveMe so the owning list drops it, instead of restoring fields.
            If mIsEditableNew Then
                OnRemoveMe(New EventArgs())
                mIsEditing = False
            Else
                ' Fields revert silently: RestoreState copies values back without going through
                ' any setter or raising events.
                RestoreState()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs even without a matching BeginEdit, and afterwards the item no longer counts as new, so
    ''' a later CancelEdit restores the snapshot rather than removing the item.
    ''' </summary>
    Public Overridable Sub EndEdit() Implements IEditableObject.EndEdit
        mIsEditing = False
        mIsEditableNew = False
        If mIsEditableDirty Then
            OnPropertyChanged(New PropertyChangedEventArgs("All"))
        End If
        mIsEditableDirty = False
    End Sub

    '-----------------------------------------------------------------------------------
    '   SaveState RestoreState
    '------------------------------------------------------------------------------------
    Private Sub SaveState()
        mIsEditing = True

        mLegionType = mvarLegionType
        mLength = mvarLength
        mWidth = mvarWidth
        mSide = mvarSide
        mSideVert = mvarSideVert
        mSite = mvarSite
        ' Arrays are reference types, so the snapshot holds the same array object; replacing it
        ' through Annotation is undone by RestoreState, but changing its bytes in place would not
        ' be.
        mImg = mvarimg

        mIsDirty = mvarIsDirty
        mIsNew = mvarIsNew
    End Sub
    Private Sub RestoreState()
        mvarLegionType = mLegionType
        mvarLength = mLength
        mvarWidth = mWidth
        mvarSide = mSide
        mvarSideVert = mSideVert
        mvarSite = mSite
        mvarimg = mImg

        mvarIsDirty = mIsDirty
        mvarIsNew = mIsNew
        ' Ends the edit here; the new-item branch of CancelEdit clears mIsEditing itself because
        ' it never reaches this method.
        mIsEditing = False
    End Sub

#End Region

#End Region


    ''' <summary>
    ''' Converts Length to a string, giving Nothing for the -1 no-value marker; 0 gives "0".
    ''' </summary>
    Public ReadOnly Property StrLength() As String
        Get
            If Length = -1 Then Return Nothing
            Return Length
        End Get
    End Property

    Public ReadOnly Property StrWidth() As String
        Get
            If Width = -1 Then Return Nothing
            Return Width
        End Get
    End Property

    Public ReadOnly Property Text() As String
        Get
            Return GetText()
        End Get
    End Property
    ''' <summary>
    ''' Each present part is followed by ", " and the trailing separator is trimmed at the end. For
    ''' example, type "A", site "ARM", Length 5, Width 3 and side "LEFT" give "Lesion A:ARM, 5 mm X
    ''' 3 mm, LEFT".
    ''' </summary>
    Public Function GetText() As String
        Dim ret As String
        ret = "Lesion " & LegionType & ":"
        If Trim(Site) <> "" Then ret = ret & Site & ", "
        ' Both sizes are written when either is positive. For example, Length 5 and Width 0 gives
        ' "5 mm X 0 mm". A size of -1 means no value and is left out, so Length 5 and Width -1
        ' gives "5 mm".
        If Length > 0 OrElse Width > 0 Then
            If Length <> -1 Then ret = ret & Length & " mm"
            If Length <> -1 AndAlso Width <> -1 Then ret = ret & " X "
            If Width <> -1 Then ret = ret & Width & " mm"
            ret = ret & ", "
        End If
        If Trim(Side) <> "" Then ret = ret & Side & ", "
        If Trim(SideVert) <> "" Then ret = ret & SideVert & ", "

        ' With nothing set the result stays "Lesion :", since only trailing commas and spaces are
        ' trimmed.
        ret = ret.TrimEnd(","c, " "c)
        Return ret
    End Function

    ''' <summary>
    ''' Writes an empty skin_legion element with the six scalar fields as attributes; Annotation is
    ''' not included, so a round trip through LoadFromXML drops the image.
    ''' </summary>
    Public Function GetXML() As String
        Dim ret As String
        ret = "<skin_legion "
        ret &= ToXmlAttr("LegionType", LegionType)
        ret &= ToXmlAttr("Site", Site)
        ret &= ToXmlAttr("Side", Side)
        ret &= ToXmlAttr("SideVert", SideVert)
        ' A -1 size is written as is, so the no-value marker survives in the attribute.
        ret &= ToXmlAttr("Length", CStr(Length))
        ret &= ToXmlAttr("Width", CStr(Width))

        ret &= "></skin_legion>"
        Return ret
    End Function

    ''' <summary>
    ''' Fills a new record from the element's attributes through setFrmXmlAttr; the final argument
    ''' is True only for the two integer fields.
    ''' </summary>
    Public Shared Function LoadFromXML(ByVal ele As XmlElement) As ExamDSLegion
        Dim item As New ExamDSLegion
        setFrmXmlAttr("LegionType", ele, item, "LegionType", False)
        setFrmXmlAttr("Site", ele, item, "Site", False)
        setFrmXmlAttr("Side", ele, item, "Side", False)
        setFrmXmlAttr("SideVert", ele, item, "SideVert", False)
        setFrmXmlAttr("Length", ele, item, "Length", True)
        setFrmXmlAttr("Width", ele, item, "Width", True)
        ' Marks the loaded record as already committed, so cancelling an edit on it restores the
        ' old values instead of raising RemoveMe.
        item.mIsEditableNew = False
        Return item
    End Function

    ''' <summary>
    ''' Same field mapping as the XmlElement overload, read from an XPath iterator.
    ''' </summary>
    Public Shared Function LoadFromXML(ByVal ele As XPathNodeIterator) As ExamDSLegion
        Dim item As New ExamDSLegion
        setFrmXmlAttr("LegionType", ele, item, "LegionType", False)
        setFrmXmlAttr("Site", ele, item, "Site", False)
        setFrmXmlAttr("Side", ele, item, "Side", False)
        setFrmXmlAttr("SideVert", ele, item, "SideVert", False)
        setFrmXmlAttr("Length", ele, item, "Length", True)
        setFrmXmlAttr("Width", ele, item, "Width", True)
        item.mIsEditableNew = False
        Return item
    End Function
    ''' <summary>
    ''' Empty only when every text field is blank, both sizes are -1 and there is no image. A newly
    ''' constructed record has Length and Width 0, so StrLength returns "0" and IsEmpty is False.
    ''' </summary>
    Public ReadOnly Property IsEmpty() As Boolean
        Get
            If Trim(LegionType) <> "" Then Return False
            If Trim(Side) <> "" Then Return False
            If Trim(SideVert) <> "" Then Return False
            If Trim(Site) <> "" Then Return False
            If Trim(StrLength) <> "" Then Return False
            If Trim(StrWidth) <> "" Then Return False
            ' A null array and a zero-length array both count as no image.
            If Not (Annotation Is Nothing OrElse Annotation.Length = 0) Then Return False
            Return True
        End Get
    End Property

End Class

''' <summary>
''' Typed list of lesion records that wires each item's events into list change notifications.
''' </summary>
Public Class ExamDSLegions
    Inherits HWSCommon.BindingListAdapter

    Public Overloads Sub Add(ByVal item As ExamDSLegion)
        List.Add(item)

    End Sub

    Public Overloads Sub Remove(ByVal item As ExamDSLegion)
        List.Remove(item)
    End Sub

    Public Overloads Default Property Item(ByVal index As Integer) As ExamDSLegion
        Get
            Return CType(List(index), ExamDSLegion)
        End Get
        Set(ByVal Value As ExamDSLegion)
            List(index) = Value
        End Set
    End Property

    ''' <summary>
    ''' The new item still counts as never committed, so if a bound editor calls BeginEdit and then
    ''' CancelEdit, its RemoveMe takes it straight back out of this list.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim item As New ExamDSLegion()
        Add(item)
        Return item
    End Function

    Private Sub addhandlers(ByVal item As ExamDSLegion)
        AddHandler item.RemoveMe, AddressOf removemeHnd
        AddHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub
    Private Sub removeHandlers(ByVal item As ExamDSLegion)
        RemoveHandler item.RemoveMe, AddressOf removemeHnd
        RemoveHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub

    Private Sub removemeHnd(ByVal sender As Object, ByVal e As EventArgs)
        Remove(DirectCast(sender, ExamDSLegion))
    End Sub
    ''' <summary>
    ''' Reports any property change as ItemChanged at the item's current position; a sender not in
    ''' the list gives index -1.
    ''' </summary>
    Private Sub propChangedHnd(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        OnListChanged(New ListChangedEventArgs(ListChangedType.ItemChanged, List.IndexOf(sender)))
    End Sub

    ''' <summary>
    ''' Subscribing after the insert completes covers both Add and AddNew, since both go through
    ''' List.Add.
    ''' </summary>
    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        addhandlers(DirectCast(value, ExamDSLegion))
        MyBase.OnInsertComplete(index, value)
    End Sub
    ''' <summary>
    ''' Unsubscribing stops a removed item from causing removals or change notices on this list.
    ''' </summary>
    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        removeHandlers(DirectCast(value, ExamDSLegion))
        MyBase.OnRemoveComplete(index, value)
    End Sub

End Class
