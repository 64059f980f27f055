#Region "FormSetting Class"
'FormSetting Class
Public Class FormSetting
    ''' <summary>
    ''' UserID and FormID form the composite primary key of the HotKeys table in FormSettings. When
    ''' a merge meets a second setting with the same pair, it replaces the first one instead of
    ''' adding a row.
    ''' </summary>
    Private mvarUserID As Integer 'local copy
    Private mvarFormID As Integer 'local copy
    Private mvarWidth As Integer 'local copy
    Private mvarHeight As Integer 'local copy
    Private mvarFontSize As Decimal 'local copy
    ''' <summary>
    ''' FormSettings.GetFS resets a negative Left to 0 when it reads a layout back, so a window is
    ''' not restored past the left edge.
    ''' </summary>
    Private mvarLeft As Integer 'local copy
    Private mvarTop As Integer 'local copy
    ''' <summary>
    ''' FormSettings writes UserID and FormID to the file, not this value. getFSFromDS never fills
    ''' it in, so it exists only in memory.
    ''' </summary>
    Private mvarFormsKey As FormsKey 'Unique key for all forms.
    ''' <summary>
    ''' Saved as free text in the "other" column (index 8) of the HotKeys table. It stays Nothing
    ''' when that cell is null.
    ''' </summary>
    Private mvarOtherSettings As String

    Public Property FormID() As Integer
        Get
            FormID = mvarFormID
        End Get
        Set(ByVal Value As Integer)
            mvarFormID = Value
        End Set
    End Property

    Public Property UserID() As Integer
        Get
            UserID = mvarUserID
        End Get
        Set(ByVal Value As Integer)
            mvarUserID = Value
        End Set
    End Property
    Public Property Width() As Integer
        Get
            Width = mvarWidth
        End Get
        Set(ByVal Value As Integer)
            mvarWidth = Value
        End Set
    End Property
    Public Property Height() As Integer
        Get
            Height = mvarHeight
        End Get
        Set(ByVal Value As Integer)
            mvarHeight = Value
        End Set
    End Property
    Public Property FontSize() As Decimal
        Get
            ' The full Decimal is stored and only this getter rounds it. Decimal.Round uses its
            ' default to-even midpoint rule here, so a stored 9.125 reads back as 9.12.
            FontSize = Decimal.Round(mvarFontSize, 2)
        End Get
        Set(ByVal Value As Decimal)
            mvarFontSize = Value
        End Set
    End Property
    Public Property Left() As Integer
        Get
            Left = mvarLeft
        End Get
        Set(ByVal Value As Integer)
            mvarLeft = Value
        End Set
    End Property
    Public Property Top() As Integer
        Get
            Top = mvarTop
        End Get
        Set(ByVal Value As Integer)
            mvarTop = Value
        End Set
    End Property

    Public Property FormsKey() As FormsKey
        Get
            FormsKey = mvarFormsKey
        End Get
        Set(ByVal Value As FormsKey)
            mvarFormsKey = Value
        End Set
    End Property

    Public Property OtherSettings() As String
        Get
            OtherSettings = mvarOtherSettings
        End Get
        Set(ByVal Value As String)
            mvarOtherSettings = Value
        End Set
    End Property

End Class
#End Region
