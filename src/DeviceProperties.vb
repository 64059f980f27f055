' Holds one device's settings (identity, name, code, executable path, description, type, category,
' deleted flag) and records edits in IsDirty, plus a bindable list of such records. Setters mark
' the record dirty only when the value really changes, comparing strings without regard to case,
' and choosing a type also sets the matching category.
Imports HWSCommon

Public Class DeviceProperties


    Public Enum EnmDeviceType

        WinSpiro = 1
        Cardioview = 11
    End Enum

    Public Enum EnmDeviceCategory
        Spirometer = 0
        ECG = 1
    End Enum
    ''' <summary>
    ''' ID zero or below counts as new, so a freshly made record stays new until an ID is assigned.
    ''' </summary>
    Public ReadOnly Property IsNew() As Boolean
        Get
            Return Me.ID <= 0
        End Get

    End Property

    Private _id As Integer
    Private _name As String
    Private _code As String
    Private _desc As String
    Private _IsDeleted As Boolean
    Private _devicetype As EnmDeviceType
    Private _deviceCategory As EnmDeviceCategory
    Private _isdirty As Boolean

    Public Property ID() As Integer
        Get
            Return _id
        End Get
        Set(ByVal Value As Integer)
            If _id <> Value Then
                _id = Value
                IsDirty = True
            End If
        End Set
    End Property

    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal Value As String)
            ' StrComp with text comparison gives 0 for strings equal but for case, so changing
            ' "abc" to "ABC" keeps the old value and leaves IsDirty untouched.
            If StrComp(_name, Value, CompareMethod.Text) Then
                _name = Value
                IsDirty = True
            End If
        End Set
    End Property

    Public Property Code() As String
        Get
            Return _code
        End Get
        Set(ByVal Value As String)
            If StrComp(_code, Value, CompareMethod.Text) Then
                _code = Value
                IsDirty = True
            End If
        End Set
    End Property
    Private _Exe As String
    Public Property Exe() As String
        Get
            Return _Exe
        End Get
        Set(ByVal Value As String)
            If StrComp(_Exe, Value, CompareMethod.Text) Then
                _Exe = Value
                IsDirty = True
            End If
        End Set
    End Property
    ''' <summary>
    ''' File name without extension: "C:\Dev\spiro.exe" gives "spiro"; empty when no executable is
    ''' set.
    ''' </summary>
    Public ReadOnly Property ProcessName() As String
        Get
            If Me.Exe IsNot Nothing AndAlso Me.Exe.Length > 0 Then
                Return IO.Path.GetFileNameWithoutExtension(Me.Exe)
            Else
                Return ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' Folder of the executable with a trailing backslash, e.g. "C:\Dev\"; a bare file name has no
    ''' folder and gives just "\".
    ''' </summary>
    Public ReadOnly Property Dir() As String
        Get
            If Me.Exe IsNot Nothing AndAlso Me.Exe.Length > 0 Then
                Return IO.Path.GetDirectoryName(Me.Exe) + "\"
            Else
                Return ""
            End If
        End Get

    End Property
    Public Property Desc() As String
        Get
            Return _desc
        End Get
        Set(ByVal Value As String)
            If StrComp(_desc, Value, CompareMethod.Text) Then
                _desc = Value
                IsDirty = True
            End If
        End Set
    End Property

    Public Property DeviceCategory() As EnmDeviceCategory
        Get
            Return _deviceCategory
        End Get
        Set(ByVal Value As EnmDeviceCategory)
            If _deviceCategory <> Value Then
                _deviceCategory = Value
                IsDirty = True

            End If
        End Set
    End Property


    ''' <summary>
    ''' The category is set through its property, so it also marks the record dirty; it changes only
    ''' when the type does and can be overridden afterwards. The field starts at 0, which is neither
    ''' type, so the first assignment always applies.
    ''' </summary>
    Public Property DeviceType() As EnmDeviceType
        Get
            Return _devicetype
        End Get
        Set(ByVal Value As EnmDeviceType)
            If _devicetype <> Value Then
                _devicetype = Value
                Select Case (Value)

                    Case EnmDeviceType.Cardioview
                        Me.DeviceCategory = EnmDeviceCategory.ECG
                    Case EnmDeviceType.WinSpiro
                        Me.DeviceCategory = EnmDeviceCategory.Spirometer
                End Select
                IsDirty = True
            End If

        End Set
    End Property
    ''' <summary>
    ''' Unlike the other setters, this marks the record dirty even when the value is unchanged.
    ''' </summary>
    Public Property IsDeleted() As Boolean
        Get
            Return _IsDeleted
        End Get
        Set(ByVal Value As Boolean)
            _IsDeleted = Value
            IsDirty = True
        End Set
    End Property
    ''' <summary>
    ''' Set by the setters but never cleared in this class.
    ''' </summary>
    Public Property IsDirty() As Boolean
        Get
            Return _isdirty
        End Get
        Set(ByVal value As Boolean)
            _isdirty = value
        End Set
    End Property

End Class


''' <summary>
''' Typed list of device records over the base class's List; AddNew appends a default record, whose
''' ID of 0 makes it new.
''' </summary>
Public Class DevicePropertiess
    Inherits BindingListAdapter


    Public Overrides Function AddNew() As Object
        Dim f As New DeviceProperties
        Me.Add(f)
        Return f
    End Function

    Default Public Property Item(ByVal index As Integer) As DeviceProperties
        Get
            Return List(index)
        End Get
        Set(ByVal value As DeviceProperties)

            List(index) = value
        End Set
    End Property

    ''' <summary>
    ''' Removing an item that is not in the list does nothing.
    ''' </summary>
    Public Sub Remove(ByVal item As DeviceProperties)
        If List.Contains(item) Then
            List.Remove(item)
        End If
    End Sub

    Public Sub Add(ByVal item As DeviceProperties)
        List.Add(item)
    End Sub
End Class
