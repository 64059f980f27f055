Namespace Global.HWSCommon

    ''' <summary>The enums the clinical and address-book objects share.</summary>
    Public NotInheritable Class Enums

        Private Sub New()
        End Sub

        Public Enum YesNo
            Unknown = 0
            Yes = 1
            No = 2
        End Enum

        Public Enum NormalAbnormal
            Unknown = 0
            Normal = 1
            Abnormal = 2
        End Enum

        ''' <summary>Sides combine as flags (Left Or Top); SIDE_* are the single-choice names.</summary>
        <Flags()> Public Enum Side
            None = 0
            NotSet = 0
            SIDE_UNDEFINED = 0
            Left = 1
            SIDE_LEFT = 1
            Right = 2
            SIDE_RIGHT = 2
            Both = 3
            SIDE_BILAT = 3
            Top = 4
            Bottom = 8
            Anterior = 16
            Posterior = 32
            Inferior = 64
            Superior = 128
        End Enum

        Public Enum Severity
            SEVERITY_UNDEFINED = 0
            SEVERITY_MILD = 1
            Mild = 1
            SEVERITY_MODERATE = 2
            Moderate = 2
            SEVERITY_SEVERE = 3
            Severe = 3
        End Enum

        Public Enum ICPCCodeType
            CODETYPE_UNDEFINED = 0
            CODETYPE_DIAGNOSTIC = 1
            DIAGNOSIS = 1
            CODETYPE_PROCEDURE = 2
            CODETYPE_TESTS = 3
        End Enum

        Public Enum Rinne
            None = 0
            ACgtBC = 1
            ACltBC = 2
        End Enum

        Public Enum Webbers
            None = 0
            L = 1
            R = 2
            C = 3
        End Enum

        ''' <summary>0 is not recorded.</summary>
        Public Enum PulseRegularity
            Regular = 1
            Irregular = 2
            RegularlyIrregular = 3
            IrregularlyIrregular = 4
        End Enum

        ''' <summary>How an address-book entry takes electronic messages.</summary>
        Public Enum AddBookMessageType
            None = 0
            MO = 1
            Argus = 2
            SECURE_XML = 3
        End Enum

        ''' <summary>The format of an address-book entry's electronic messages (AB_ELECTRONIC_MSG_FORMAT).</summary>
        Public Enum AddBookMessageFormat
            None = 0
        End Enum

        ''' <summary>How a pathology provider takes electronic orders (PD_PATHOLOGY_EORDER_TYPE).</summary>
        Public Enum PathologyEorderType
            None = 0
        End Enum

        ''' <summary>The period a referral is valid for.</summary>
        Public Enum ReferralPeriodType
            Standard = 0
            NonStandard = 1
            Indefinite = 2
        End Enum

        ''' <summary>0 is no diagnosis given.</summary>
        Public Enum EncDiagType
            Normal = 1
            Abnormal
            Yes
            No
            Zero
            Trace
            PlusOne
            PlusTwo
            PlusThree
            PlusFour
            PlusNone
            PlusTwoNone
            PlusThreeNone
            Minus
            Up
            Down
            Absent
            None
        End Enum

        ''' <summary>0 is no duration given.</summary>
        Public Enum DurationType
            Day = 1
            Week
            Month
            Year
        End Enum

        Public Enum JointSymptomType
            History = 0
            Examination
            ROM
        End Enum

    End Class

End Namespace
