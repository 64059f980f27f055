Namespace Global.HWSCommon

    ''' <summary>
    ''' The measurements a patient record keeps. Names that stand for the same measurement share
    ''' its value (HT = Height, GTT = BSL, ...).
    ''' </summary>
    Public Enum MeasurementEnum
        ''' <summary>
        ''' Values 1 to 58 run without gaps, in the same order as MeasurementType's Names array.
        ''' Undefined (0) is in neither, so passing it to MeasureName or CodeOf throws:
        ''' Array.IndexOf gives -1 and Names(-1) is out of range.
        ''' </summary>
        Undefined = 0
        BP = 1
        Pulse = 2
        Temperature = 3
        Respiratory_Rate = 4
        Height = 5
        Weight = 6
        BMI = 7
        Chest_Inspiration = 8
        Chest_Expiration = 9
        Abdomen = 10
        Hip = 11
        Waist = 12
        HipWaistRatio = 13
        Neck = 14
        Upper_Waist = 15
        JVP = 16
        RVW_Glasses = 17
        LVW_Glasses = 18
        RVWO_Glasses = 19
        LVWO_Glasses = 20
        VisionRight = 21
        VisionLeft = 22
        LeftEye_Pressure = 23
        RightEye_Pressure = 24
        Ischiara = 25
        HDLCholesterol = 26
        LDL = 27
        BSL = 28
        HeadCircumference = 29
        Length = 30
        Triglycerides = 31
        Total_Cholestrol = 32
        Bilirubin = 33
        Blood = 34
        Glucose = 35
        Ketones = 36
        Leucocytes = 37
        Nitrites = 38
        PH = 39
        Protein = 40
        SP_Gravity = 41
        Urobilinogen = 42
        HBA1C = 43
        Sodium = 44
        Potassium = 45
        chloride = 46
        bicarbonate = 47
        Urea = 48
        Creatinine = 49
        uricacid = 50
        ALKphos = 51
        gammaGT = 52
        iron = 53
        EGFR = 54
        LD = 55
        TSH = 56
        HOMOCYSTEINE = 57
        FRUCTOSAMINE = 58
        ''' <summary>
        ''' Each alias below reuses an earlier value, so Enum.Parse of an alias gives the same value
        ''' as its main member. .NET does not guarantee which name ToString returns for such a
        ''' value, so codes come from the Names array instead. BPSystolic and bp_diastolic both
        ''' equal BP, so once stored as this enum they cannot be told apart.
        ''' </summary>
        BPSystolic = BP
        bp_diastolic = BP
        temp = Temperature
        RR = Respiratory_Rate
        HT = Height
        WT = Weight
        ChestIns = Chest_Inspiration
        ChestExp = Chest_Expiration
        Ratio = HipWaistRatio
        NeckCir = Neck
        UpperWaist = Upper_Waist
        HDL = HDLCholesterol
        GTT = BSL
        fpgbsl = BSL
        HeadCir = HeadCircumference
        TG = Triglycerides
        trig = Triglycerides
        Cholestrol = Total_Cholestrol
        cholesterol = Total_Cholestrol
        bicarb = bicarbonate
        creatine = Creatinine
    End Enum

    ''' <summary>
    ''' The codes under which measurements are stored (PAT_MEA_GPCODE): the upper-case name of each
    ''' measurement, e.g. HEIGHT, WEIGHT, BP.
    ''' </summary>
    Public NotInheritable Class MeasurementType

        Private Sub New()
        End Sub

        ' The name of each measurement (its first name where it has several) gives its code.
        Private Shared ReadOnly Names As String() = {"BP", "Pulse", "Temperature", "Respiratory_Rate", "Height", "Weight", "BMI", "Chest_Inspiration", "Chest_Expiration", "Abdomen", "Hip", "Waist", "HipWaistRatio", "Neck", "Upper_Waist", "JVP", "RVW_Glasses", "LVW_Glasses", "RVWO_Glasses", "LVWO_Glasses", "VisionRight", "VisionLeft", "LeftEye_Pressure", "RightEye_Pressure", "Ischiara", "HDLCholesterol", "LDL", "BSL", "HeadCircumference", "Length", "Triglycerides", "Total_Cholestrol", "Bilirubin", "Blood", "Glucose", "Ketones", "Leucocytes", "Nitrites", "PH", "Protein", "SP_Gravity", "Urobilinogen", "HBA1C", "Sodium", "Potassium", "chloride", "bicarbonate", "Urea", "Creatinine", "uricacid", "ALKphos", "gammaGT", "iron", "EGFR", "LD", "TSH", "HOMOCYSTEINE", "FRUCTOSAMINE"}

        ''' <summary>
        ''' Builds a new array on each access by parsing every entry of Names with the
        ''' case-sensitive Enum.Parse. Position i of the result is therefore the measurement named
        ''' by Names(i), and MeasureName relies on that parallel order.
        ''' </summary>
        Friend Shared ReadOnly Property Measurements() As MeasurementEnum()
            Get
                Return Array.ConvertAll(Names, Function(n) CType([Enum].Parse(GetType(MeasurementEnum), n), MeasurementEnum))
            End Get
        End Property

        Friend Shared Function MeasureName(ByVal m As MeasurementEnum) As String
            ' An alias resolves through its value: HT equals Height (5), so IndexOf finds position
            ' 4 and the name returned is "Height". Each call reparses all 58 names.
            Return Names(Array.IndexOf(Measurements, m))
        End Function

        Friend Shared Function CodeOf(ByVal m As MeasurementEnum) As String
            ' Invariant upper-casing gives the same code under any culture, e.g. Respiratory_Rate
            ' gives RESPIRATORY_RATE and HipWaistRatio gives HIPWAISTRATIO.
            Return MeasureName(m).ToUpperInvariant()
        End Function

        ''' <summary>The stored code of each measurement (keyed by MeasurementEnum).</summary>
        Public Shared Function GetGPCodes() As Hashtable
            ' Keys are boxed MeasurementEnum values. A lookup with a plain Integer such as 5 finds
            ' nothing, because a boxed enum never equals a boxed Integer, so callers must pass the
            ' enum.
            Dim h As New Hashtable()
            For Each m As MeasurementEnum In Measurements
                h(m) = CodeOf(m)
            Next
            Return h
        End Function

        ''' <summary>The measurement of each stored code (keyed by the upper-case code).</summary>
        Public Shared ReadOnly Property GetMeaEnumCode() As Hashtable
            Get
                ' A new table is built on each read, keyed by the upper-case code. Hashtable
                ' compares string keys case-sensitively, so "WEIGHT" finds Weight but "Weight"
                ' finds nothing.
                Dim h As New Hashtable()
                For Each m As MeasurementEnum In Measurements
                    h(CodeOf(m)) = m
                Next
                Return h
            End Get
        End Property
    End Class

    ''' <summary>A measurement as offered for selection: its display name, stored code and kind.</summary>
    Public Class MeasureSelectType

        Private ReadOnly mName As String
        Private ReadOnly mCode As String
        Private ReadOnly mType As MeasurementEnum

        ''' <summary>
        ''' The constructor is private, so fillTypes is the only way to make one. Name is the main
        ''' name with underscores shown as spaces, e.g. "Respiratory Rate", while Code stays
        ''' RESPIRATORY_RATE.
        ''' </summary>
        Private Sub New(ByVal type As MeasurementEnum)
            mType = type
            mCode = MeasurementType.CodeOf(type)
            mName = MeasurementType.MeasureName(type).Replace("_", " ")
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return mName
            End Get
        End Property

        Public ReadOnly Property Code() As String
            Get
                Return mCode
            End Get
        End Property

        Public ReadOnly Property Type() As MeasurementEnum
            Get
                Return mType
            End Get
        End Property

        ''' <summary>Adds one MeasureSelectType for every measurement to list.</summary>
        Public Shared Sub fillTypes(ByVal list As ArrayList)
            ' Appends without clearing list, so calling it twice adds each of the 58 measurements
            ' twice; the order follows Names.
            For Each m As MeasurementEnum In MeasurementType.Measurements
                list.Add(New MeasureSelectType(m))
            Next
        End Sub
    End Class

End Namespace
