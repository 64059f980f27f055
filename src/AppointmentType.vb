' Holds the display and scheduling settings of one appointment type, tracks unsaved changes, and
' draws two square icons from its display name, colors and shape. Each property setter stores a
' value only when it differs from the current one, then sets IsDirty. The FontStyle property is
' backed by four style booleans. IEditableObject support copies the editable fields into a second
' set of snapshot fields on BeginEdit, puts them back on CancelEdit, and raises PropertyChanged
' once on EndEdit. FillIcon disposes the old images, then drawIcon renders a 32-pixel and a
' 48-pixel icon, which IconSmallImage and IconLargeImage turn into bitmaps on first read.
Imports HWSCommon.Strings
Imports HWSCommon.DBFunction

Public Class AppointmentType
    Implements System.ComponentModel.IEditableObject
    Public Shared DEF_FONTSIZES As String() = {"8", "10", "12", "14", "16"}
    Public Shared DEF_APPINTERVALS As String() = {"5", "10", "15", "20", "25", "30", "40", "50", "60"}
    ''' <summary>
    ''' The constructor applies DEF_FONTSIZE, DEF_FONTCOLOR and DEF_FONTTYPE. DEF_FONTSTYLE and
    ''' DEF_FONTUNIT are read only by GetDefaultFont, so a new instance starts with all style flags
    ''' off rather than bold.
    ''' </summary>
    Public Shared DEF_FONTSIZE As Integer = 10
    Public Shared DEF_FONTSTYLE As FontStyle = FontStyle.Bold
    Public Shared DEF_FONTTYPE As String = "Arial"
    Public Shared DEF_FONTCOLOR As Color = Color.Red
    Public Shared DEF_FONTUNIT As GraphicsUnit = GraphicsUnit.Pixel
    ''' <summary>
    ''' Edge lengths in pixels of the two icons drawn by FillIcon. SMALL_ICON is also the cut-off in
    ''' getFontSize, at or below which text is drawn at FontSize unscaled.
    ''' </summary>
    Public Shared SMALL_ICON As Integer = 32
    Public Shared LARGE_ICON As Integer = 48

    ''' <summary>
    ''' Returns a new Font on every read, so the caller owns it and should dispose it.
    ''' </summary>
    Public Shared ReadOnly Property [GetDefaultFont]() As Font
        Get

            Return New Font(New FontFamily(DEF_FONTTYPE), DEF_FONTSIZE, DEF_FONTSTYLE, DEF_FONTUNIT)
        End Get
    End Property
    Private _id As Integer
    Private mappname As String
    Private mdisplayname As String
    Private mdesc As String
    Private mbkshape As Shape
    Private mbkcolor As Color
    Private mFontType As String
    Private mfontColor As Color
    Private mfontsize As Integer
    Private mfontstyleint As Integer
    Private mappduration As Integer
    Private mstaffid As Integer
    Private mstaffcode As String
    Private miconSmall As Icon
    Private miconLarge As Icon
    Private misdeleted As Boolean
    Private misDirty As Boolean
    Private misBold As Boolean
    Private misItalic As Boolean
    Private misUnderline As Boolean
    Private misStrikeout As Boolean
    Private mfontStyle As FontStyle
    ''' <summary>
    ''' True while an edit begun by BeginEdit is open; OnPropertyChangedMethod holds the event back
    ''' during that time.
    ''' </summary>
    Private mvarIsEditing As Boolean = False
    ''' <summary>
    ''' Stays True until the first EndEdit. While it is True, CancelEdit raises RemoveMe instead of
    ''' restoring the snapshot.
    ''' </summary>
    Private mvarIsEditableNew As Boolean = True

    ''' <summary>
    ''' Snapshot of the editable fields, filled by saveState on BeginEdit and copied back by
    ''' restoreState on CancelEdit. ID, the icons and the cached bitmaps are not part of it, so
    ''' cancelling leaves them as they are.
    ''' </summary>
    Private mvarappname As String
    Private mvardisplayname As String
    Private mvardesc As String
    Private mvarbkshape As Shape
    Private mvarbkcolor As Color
    Private mvarFontType As String
    Private mvarfontColor As Color
    Private mvarfontsize As Integer
    Private mvarfontstyleint As Integer
    Private mvarappduration As Integer
    Private mvarstaffid As Integer
    Private mvarstaffcode As String
    Private mvarisdeleted As Boolean
    Private mvarisDirty As Boolean
    Private mvarisBold As Boolean
    Private mvarisItalic As Boolean
    Private mvarisUnderline As Boolean
    Private mvarisStrikeout As Boolean
    Private mvarfontStyle As FontStyle

    ''' <summary>
    ''' Bitmaps made from the icons on the first read of IconSmallImage or IconLargeImage, and kept
    ''' until DisposeImages clears them.
    ''' </summary>
    Private _IconLargeBitmap As Bitmap
    Private _IconSmallBitmap As Bitmap

    ''' <summary>
    ''' Frees the unmanaged icon handle that Bitmap.GetHicon creates in drawIcon.
    ''' </summary>
    Private Declare Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As Boolean

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler
    ''' <summary>
    ''' Raised by CancelEdit when an edit is cancelled before any EndEdit has completed on this
    ''' object.
    ''' </summary>
    Public Event RemoveMe As EventHandler

    Public Property ID() As Integer
        Get
            Return _id
        End Get
        Set(ByVal Value As Integer)
            _id = Value
        End Set
    End Property

    Public ReadOnly Property IsNew() As Boolean
        Get
           

            ' A zero or negative ID means the item has never been stored.
            ' AppointmentTypeDBLayer.Save inserts such items and reads the new ID back.
            Return (Me.ID <= 0)
        End Get
    End Property

    ''' <summary>
    ''' Stored by name: Save writes BkgShape.ToString() and Make parses that text back, so renaming
    ''' a member breaks loading of rows already stored.
    ''' </summary>
    Enum Shape
        NONE = 0
        SQUARE = 1
        CIRCLE = 2
    End Enum

    Public Property Name() As String
        Get
            Return mappname
        End Get
        Set(ByVal Value As String)
            ' CompareMethod.Binary is case-sensitive, so changing only the case of the name (for
            ' example "checkup" to "Checkup") is stored and marked dirty. StrComp treats Nothing
            ' like an empty string.
            If StrComp(mappname, Value, CompareMethod.Binary) <> 0 Then
                mappname = Value
                Me.IsDirty = True
            End If
        End Set
    End Property

    Public Property DisplayName() As String
        Get
            Return mdisplayname
        End Get
        Set(ByVal Value As String)
            ' VB's <> treats Nothing and an empty string as equal, so switching between them
            ' leaves IsDirty unchanged.
            If mdisplayname <> Value Then
                mdisplayname = Value
                Me.IsDirty = True
            End If
        End Set
    End Property

    Public Property Desc() As String
        Get
            Return mdesc
        End Get
        Set(ByVal Value As String)
            If StrComp(mdesc, Value, CompareMethod.Binary) <> 0 Then
                mdesc = Value
                Me.IsDirty = True
            End If
        End Set
    End Property
    Public Property BkgShape() As Shape
        Get
            Return mbkshape
        End Get
        Set(ByVal Value As Shape)
            If mbkshape <> Value Then
                mbkshape = Value
                Me.IsDirty = True

            End If
        End Set
    End Property
    Public Property BkgColor() As Color
        Get
            Return mbkcolor
        End Get
        Set(ByVal Value As Color)
            ' Compares hash codes rather than the colors themselves, so a new value whose hash
            ' matches the current one is neither stored nor marked dirty.
            If mbkcolor.GetHashCode <> Value.GetHashCode Then
                mbkcolor = Value
                Me.IsDirty = True
            End If
        End Set
    End Property

    Public Property FontType() As String
        Get
            Return mFontType
        End Get
        Set(ByVal Value As String)
            ' CompareMethod.Text ignores case, so assigning "arial" over "Arial" keeps the old
            ' spelling and does not mark the object dirty.
            If StrComp(mFontType, Value, CompareMethod.Text) <> 0 Then
                mFontType = Value
                Me.IsDirty = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Builds a 10-pixel regular font of the chosen family for previews. If construction throws, a
    ''' generic sans-serif font of the same size is returned instead. Each read creates a new Font
    ''' that the caller must dispose.
    ''' </summary>
    Public ReadOnly Property GetFontType() As Font
        Get
            Try
                Return New Font(Me.FontType, 10, FontStyle.Regular, GraphicsUnit.Pixel)
            Catch ex As Exception
                Return New Font(FontFamily.GenericSansSerif, 10, FontStyle.Regular, GraphicsUnit.Pixel)
            End Try
        End Get
    End Property
    Public Property FontColor() As Color
        Get
            Return mfontColor
        End Get
        Set(ByVal Value As Color)

            If mfontColor.GetHashCode <> Value.GetHashCode Then
                mfontColor = Value
                Me.IsDirty = True
            End If
        End Set
    End Property

    Public Property FontSize() As Integer
        Get
            Return mfontsize
        End Get
        Set(ByVal Value As Integer)
            If mfontsize <> Value Then
                mfontsize = Value
                Me.IsDirty = True
            End If
        End Set
    End Property

    Public ReadOnly Property HasDuration() As Boolean
        Get
            ' Zero or negative durations count as none.
            Return Me.AppDuration > 0
        End Get
    End Property
    Public Property AppDuration() As Integer
        Get
            Return mappduration
        End Get
        Set(ByVal Value As Integer)
            If mappduration <> Value Then
                mappduration = Value
                Me.IsDirty = True
            End If
        End Set
    End Property
    Public Property StaffID() As Integer
        Get
            Return mstaffid
        End Get
        Set(ByVal Value As Integer)
            If mstaffid <> Value Then
                mstaffid = Value
                Me.IsDirty = True
            End If
        End Set
    End Property
    Public Property StaffCode() As String
        Get
            Return mstaffcode
        End Get
        Set(ByVal Value As String)
            If StrComp(mstaffcode, Value, CompareMethod.Binary) <> 0 Then
                mstaffcode = Value
                Me.IsDirty = True
            End If
        End Set
    End Property

    Public ReadOnly Property IconSmallImage() As Image
        Get
            ' Reading this before IconSmall is set, for example before RedrawIcon, fails in
            ' ToBitmap. The cached bitmap is not refreshed when IconSmall changes; FillIcon clears
            ' it first through DisposeImages.
            If Me._IconSmallBitmap Is Nothing Then
                Me._IconSmallBitmap = Me.IconSmall.ToBitmap
            End If
            Return Me._IconSmallBitmap
        End Get
    End Property
    Public ReadOnly Property IconLargeImage() As Image
        Get

            ' Follows the same caching rule as IconSmallImage, for the 48-pixel icon.
            If Me._IconLargeBitmap Is Nothing Then
                Me._IconLargeBitmap = Me.IconLarge.ToBitmap
            End If
            Return Me._IconLargeBitmap
        End Get
    End Property

    Public Property IconSmall() As Icon
        Get
            Return miconSmall
        End Get
        Set(ByVal Value As Icon)
            ' Marks the object dirty on every assignment, even of the same icon. FillIcon and
            ' DisposeImages therefore leave the object dirty, which is why Make clears the flag
            ' after redrawing.
            miconSmall = Value
            Me.IsDirty = True
        End Set
    End Property
    Public Property IconLarge() As Icon
        Get
            Return miconLarge
        End Get
        Set(ByVal Value As Icon)
            miconLarge = Value
            Me.IsDirty = True
        End Set
    End Property

    Public ReadOnly Property IsRegular() As Boolean
        Get
            ' True only when none of the four style flags is set, that is, when FontStyle is
            ' Regular.
            If Me.IsBold OrElse Me.IsItalic OrElse IsStrikeout OrElse IsUnderline Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property
    Public Property IsBold() As Boolean
        Get

            Return misBold
        End Get
        Set(ByVal Value As Boolean)
            If misBold <> Value Then
                misBold = Value
                Me.IsDirty = True
            End If
        End Set
    End Property

    Public Property IsStrikeout() As Boolean
        Get

            Return misStrikeout
        End Get
        Set(ByVal Value As Boolean)
            If misStrikeout <> Value Then
                misStrikeout = Value
                Me.IsDirty = True
            End If
        End Set
    End Property
    Public Property IsItalic() As Boolean
        Get
            Return misItalic
        End Get
        Set(ByVal Value As Boolean)
            If misItalic <> Value Then
                misItalic = Value
                Me.IsDirty = True
            End If
        End Set
    End Property
    Public Property IsUnderline() As Boolean
        Get
            Return misUnderline
        End Get
        Set(ByVal Value As Boolean)
            If misUnderline <> Value Then
                misUnderline = Value
                Me.IsDirty = True
            End If
        End Set
    End Property

    Public Property IsDeleted() As Boolean
        Get
            Return misdeleted
        End Get
        Set(ByVal Value As Boolean)
            If misdeleted <> Value Then
                misdeleted = Value
                Me.IsDirty = True
            End If
        End Set
    End Property

    Public Property IsDirty() As Boolean
        Get
            Return misDirty
        End Get
        Set(ByVal Value As Boolean)
            ' Set directly, without a change check; restoreState and Save use it to clear the
            ' flag.
            misDirty = Value

        End Set
    End Property

    ''' <summary>
    ''' Returns an untyped value: FontSize for the 32-pixel icon and FontSize * 2.5, a Double, for
    ''' anything larger. With FontSize 10 the 48-pixel icon gets 25; with 11 it gets 27.5, which
    ''' drawIcon passes on through CSng.
    ''' </summary>
    Public Function getFontSize(ByVal dimension As Integer)
        If dimension <= SMALL_ICON Then Return (Me.FontSize)
        Return (Me.FontSize * 2.5)
    End Function


    ''' <summary>
    ''' Rebuilds both icons from the current settings. The Boolean result of FillIcon is not handed
    ''' back to the caller.
    ''' </summary>
    Public Function RedrawIcon()
        FillIcon(Me)
    End Function

    ''' <summary>
    ''' Releases both cached bitmaps and both icons and sets them to Nothing, so the next read of
    ''' IconSmallImage or IconLargeImage rebuilds from the new icons. Clearing the icons through
    ''' their properties marks the object dirty.
    ''' </summary>
    Public Sub DisposeImages()
        If _IconSmallBitmap IsNot Nothing Then
            _IconSmallBitmap.Dispose()
            _IconSmallBitmap = Nothing
        End If
        If _IconLargeBitmap IsNot Nothing Then
            _IconLargeBitmap.Dispose()
            _IconLargeBitmap = Nothing
        End If
        If Me.IconSmall IsNot Nothing Then
            Me.IconSmall.Dispose()
            Me.IconSmall = Nothing
        End If
        If Me.IconLarge IsNot Nothing Then
            Me.IconLarge.Dispose()
            Me.IconLarge = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Returns False if either drawing throws. Because the old images are disposed first, a failure
    ''' on the large icon leaves a new small icon and IconLarge as Nothing.
    ''' </summary>
    Public Shared Function FillIcon(ByVal appType As AppointmentType) As Boolean
        Try
            appType.DisposeImages()
            appType.IconSmall = drawIcon(appType, SMALL_ICON)
            appType.IconLarge = drawIcon(appType, LARGE_ICON)
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Draws on a square bitmap of the given edge length: first the background shape in BkgColor,
    ''' then DisplayName at offset (2, 3) in FontColor. The font uses FontType, the flags behind
    ''' FontStyle and the size from getFontSize. Example: dimension 48, FontSize 10 and Bold give a
    ''' 25-pixel bold font.
    ''' </summary>
    Private Shared Function drawIcon(ByVal appType As AppointmentType, ByVal dimension As Integer) As Icon
        Dim fgbruch As SolidBrush = Nothing
        Dim backbruch As SolidBrush = Nothing
        Dim gr As Graphics = Nothing
        Dim myFont As Font = Nothing
        Dim bmp As Bitmap = Nothing
        Try
            fgbruch = New SolidBrush(appType.FontColor)
            backbruch = New SolidBrush(appType.BkgColor)
         
            bmp = New Bitmap(dimension, dimension)
            gr = Graphics.FromImage(bmp)
            gr.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias

            ' The unit is Pixel, so the text size relates directly to the pixel edge of the
            ' bitmap.
            myFont = New Font(appType.FontType, CSng(appType.getFontSize(dimension)), appType.FontStyle, GraphicsUnit.Pixel)
            ' Shape.NONE has no case, so the new bitmap keeps its transparent background.
            Select Case appType.BkgShape
                Case Shape.CIRCLE
                    gr.FillEllipse(backbruch, 0, 0, dimension, dimension)
                Case Shape.SQUARE
                    gr.FillRectangle(backbruch, New Rectangle(0, 0, dimension, dimension))
            End Select
            gr.DrawString(appType.DisplayName, myFont, fgbruch, 2, 3)
            ' GetHicon creates an unmanaged handle, and Icon.FromHandle does not take ownership of
            ' it. The icon is therefore cloned before the handle is destroyed in the Finally
            ' block; returning tmpIcon itself would leave an icon whose handle is gone.
            Dim hIcon As IntPtr = bmp.GetHicon
            Try
                Using tmpIcon As Icon = Drawing.Icon.FromHandle(hIcon)
                    Return CType(tmpIcon.Clone(), Icon)
                End Using
            Finally
                ' user32 is missing where the library runs on Mono; the handle is then left as is.
                Try
                    ' DllNotFoundException derives from TypeLoadException, so the catch below
                    ' covers a missing library as well.
                    DestroyIcon(hIcon)
                Catch ex As TypeLoadException
                End Try
            End Try
        Catch ex As Exception
            Throw ex
        Finally
            ' Runs after the cloned icon has been returned; disposing the bitmap does not affect
            ' the clone. Errors while disposing are ignored.
            Try
                If myFont IsNot Nothing Then myFont.Dispose()
                If fgbruch IsNot Nothing Then fgbruch.Dispose()
                If backbruch IsNot Nothing Then backbruch.Dispose()
                If gr IsNot Nothing Then gr.Dispose()
                If bmp IsNot Nothing Then bmp.Dispose()
            Catch ex As Exception

            End Try

        End Try
    End Function

    Public Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(Me, e)
    End Sub
    ''' <summary>
    ''' Within this class only EndEdit calls this; the check skips the event while an edit is open.
    ''' </summary>
    Private Sub OnPropertyChangedMethod(ByVal propName As String)

        If Not mvarIsEditing Then
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(propName))
        End If
    End Sub

    Public Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit

        ' A second BeginEdit while already editing is ignored, so the snapshot from the first call
        ' is kept.
        If Not mvarIsEditing Then
            mvarIsEditing = True
            saveState()
        End If
    End Sub

    Public Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        If mvarIsEditing Then
            mvarIsEditing = False
            ' An object that has never finished an edit has no committed state to return to, so
            ' RemoveMe is raised and no fields are restored.
            If mvarIsEditableNew Then
                RaiseEvent RemoveMe(Me, EventArgs.Empty)
            Else
                restoreState()
            End If

        End If
    End Sub

    Public Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        If mvarIsEditing Then

            ' The flag must be cleared before OnPropertyChangedMethod, which skips the event while
            ' editing. In the other order, the "All" notification would never be raised.
            mvarIsEditing = False
            ' From now on, CancelEdit restores the snapshot instead of raising RemoveMe.
            mvarIsEditableNew = False


            OnPropertyChangedMethod("All")
        End If
    End Sub

    Private Sub restoreState()
        mappname = mvarappname
        mdisplayname = mvardisplayname
        mdesc = mvardesc
        mbkshape = mvarbkshape
        mbkcolor = mvarbkcolor
        mFontType = mvarFontType
        mfontColor = mvarfontColor
        mfontsize = mvarfontsize
        mfontstyleint = mvarfontstyleint
        mappduration = mvarappduration
        mstaffid = mvarstaffid
        mstaffcode = mvarstaffcode
        misdeleted = mvarisdeleted
        ' The dirty flag is restored too, so cancelling also undoes any dirty marking made during
        ' the edit.
        misDirty = mvarisDirty
        misBold = mvarisBold
        misItalic = mvarisItalic
        misUnderline = mvarisUnderline
        misStrikeout = mvarisStrikeout
        mfontStyle = mvarfontStyle
        Me.IsDirty = mvarisDirty
    End Sub
    Private Sub saveState()
        mvarappname = mappname
        mvardisplayname = mdisplayname
        mvardesc = mdesc
        mvarbkshape = mbkshape
        mvarbkcolor = mbkcolor
        mvarFontType = mFontType
        mvarfontColor = mfontColor
        mvarfontsize = mfontsize
        mvarfontstyleint = mfontstyleint
        mvarappduration = mappduration
        mvarstaffid = mstaffid
        mvarstaffcode = mstaffcode
        mvarisdeleted = misdeleted
        mvarisDirty = misDirty
        mvarisBold = misBold
        mvarisItalic = misItalic
        mvarisUnderline = misUnderline
        mvarisStrikeout = misStrikeout
        mvarfontStyle = mfontStyle
        mvarisDirty = misDirty
    End Sub

    Public Sub New()
        ' IsNew just created, attrs at default values,
        ' events should be skipped at the moment
        Me.FontSize = DEF_FONTSIZE
        ' Defaults go through the setters, which mark changes. FontSize moving from 0 to 10 sets
        ' IsDirty, so a new instance starts dirty, while BkgShape NONE equals the field's initial
        ' value and changes nothing.
        Me.FontColor = DEF_FONTCOLOR
        Me.BkgShape = Shape.NONE
        Me.FontType = DEF_FONTTYPE
    End Sub


    ''' <summary>
    ''' Has no field of its own: the getter combines the four flags, and the setter splits a value
    ''' into them.
    ''' </summary>
    Public Property FontStyle() As FontStyle
        Get
            Return AppToFontStyle()
        End Get
        Set(ByVal value As FontStyle)
            FontStyleToApp(value)
        End Set
    End Property


    ''' <summary>
    ''' Splits the style into flags, largest value first, subtracting each one that fits. Example:
    ''' Bold Or Underline is 5, so 8 is skipped, 4 sets IsUnderline, 2 is skipped, 1 sets IsBold and
    ''' 0 leaves nothing. Flags not in the style are turned off first, so assigning Regular clears
    ''' them all.
    ''' </summary>
    Private Sub FontStyleToApp(ByVal fs As FontStyle)
        Dim fsvalues() As Integer
        Dim fsvalue As Integer
        Dim fsres As FontStyle
        Dim i As Integer
        Dim fsint As Integer
        fsres = CType(0, FontStyle)
        ' GetValues returns the members in ascending order (Regular 0, Bold 1, Italic 2, Underline
        ' 4, Strikeout 8). The backwards loop relies on this to try the largest flag first.
        fsvalues = CType(System.Enum.GetValues(GetType(FontStyle)), Integer())
        fsint = CInt(fs)
        If (fs And FontStyle.Bold) = 0 Then IsBold = False
        If (fs And FontStyle.Italic) = 0 Then IsItalic = False
        If (fs And FontStyle.Strikeout) = 0 Then IsStrikeout = False
        If (fs And FontStyle.Underline) = 0 Then IsUnderline = False
        For i = fsvalues.Length - 1 To 0 Step -1
            fsvalue = fsvalues(i)
            If fsvalue <= fsint Then
                ' Parsing the number's text gives back the member with that value. Regular (0)
                ' always fits, matches no case and subtracts nothing.
                Dim fstest As FontStyle = CType(System.Enum.Parse(GetType(FontStyle), CStr(fsvalues(i))), FontStyle)
                fsres = fsres Or fstest
                Select Case fstest
                    Case FontStyle.Bold
                        IsBold = True
                    Case FontStyle.Italic
                        IsItalic = True
                    Case FontStyle.Strikeout
                        IsStrikeout = True
                    Case FontStyle.Underline
                        IsUnderline = True
                End Select
                fsint -= fsvalue
            End If
        Next i

    End Sub
    ''' <summary>
    ''' Starts at Regular (0) and ORs in each set flag. With IsBold and IsItalic set it returns 3,
    ''' which is Bold Or Italic.
    ''' </summary>
    Private Function AppToFontStyle() As FontStyle
        Dim fsres As FontStyle
        If IsBold Then fsres = fsres Or FontStyle.Bold
        If IsItalic Then fsres = fsres Or FontStyle.Italic
        If IsUnderline Then fsres = fsres Or FontStyle.Underline
        If IsStrikeout Then fsres = fsres Or FontStyle.Strikeout
        Return fsres
    End Function

End Class
