''' <summary>
''' Read-only holder for a pairing of two items, each with a class name and code and a generic name
''' and code, plus effect text, descriptive text and a list of actions. Public code can only read
''' these values. They are filled through Friend setters, so only code in the same assembly can
''' populate an instance, and nothing checks or links the paired fields.
''' </summary>
Public Class Interaction

    Private mvarClass1 As String
    Private mvarClass2 As String
    Private mvarClass1Code As Integer
    Private mvarClass2Code As Integer
    Private mvarDrug1Generic As String
    Private mvarDrug2Generic As String
    Private mvarGenericCode1 As Integer
    Private mvarGenericCode2 As Integer
    Private mvarEffect As String
    Private mvarText As String
    ''' <summary>
    ''' Created with each instance and returned by reference from Actions, so callers add to or
    ''' change this list directly.
    ''' </summary>
    Private mvarActions As ArrayList = New ArrayList

    Public ReadOnly Property Class1() As String
        Get
            Return mvarClass1
        End Get
    End Property

    Public ReadOnly Property Class2() As String
        Get
            Return mvarClass2
        End Get
    End Property

    ''' <summary>
    ''' Codes are plain Integers and read 0 until their setters are called.
    ''' </summary>
    Public ReadOnly Property Class1Code() As Integer
        Get
            Return mvarClass1Code
        End Get

    End Property

    Public ReadOnly Property Class2Code() As Integer
        Get
            Return mvarClass2Code
        End Get
    End Property

    Public ReadOnly Property Drug1Generic() As String
        Get
            Return mvarDrug1Generic
        End Get
    End Property

    Public ReadOnly Property Drug2Generic() As String
        Get
            Return mvarDrug2Generic
        End Get
    End Property

    Public ReadOnly Property GenericCode1() As Integer
        Get
            Return mvarGenericCode1
        End Get
    End Property

    Public ReadOnly Property GenericCode2() As Integer
        Get
            Return mvarGenericCode2
        End Get
    End Property

    Public ReadOnly Property Effect() As String
        Get
            Return mvarEffect
        End Get
    End Property


    Public ReadOnly Property Text() As String
        Get
            Return mvarText
        End Get
    End Property


    Public ReadOnly Property Actions() As ArrayList
        Get
            Return mvarActions
        End Get
    End Property


    ''' <summary>
    ''' Each setter stores its value as given, with no checks, so Nothing strings and zero codes
    ''' pass through unchanged.
    ''' </summary>
    Friend Sub setClass1(ByVal value As String)
        mvarClass1 = value
    End Sub

    Friend Sub setClass2(ByVal value As String)
        mvarClass2 = value
    End Sub

    Friend Sub setClass1Code(ByVal value As Integer)
        mvarClass1Code = value
    End Sub

    Friend Sub setClass2Code(ByVal value As Integer)
        mvarClass2Code = value
    End Sub

    Friend Sub setDrug1Generic(ByVal value As String)
        mvarDrug1Generic = value
    End Sub

    Friend Sub setDrug2Generic(ByVal value As String)
        mvarDrug2Generic = value
    End Sub

    Friend Sub setGenericCode1(ByVal value As Integer)
        mvarGenericCode1 = value
    End Sub

    Friend Sub setGenericCode2(ByVal value As Integer)
        mvarGenericCode2 = value
    End Sub


    Friend Sub setEffect(ByVal value As String)
        mvarEffect = value
    End Sub

    Friend Sub setText(ByVal value As String)
        mvarText = value
    End Sub


End Class
