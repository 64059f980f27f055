''' <summary>
''' Describes one recordable finding: how it is answered (SymptomDiagType), which qualifiers it
''' takes, its body-system group and whether it belongs to history or examination. The shared table
''' built by getList holds one instance per EnmEncSymptomType value.
''' </summary>
Public Class EncSymptomType
    ''' <summary>
    ''' Set once from the constructor's first argument. For every catalogue entry it equals the key
    ''' the entry is stored under in mList. Name derives its display text from it through GetName
    ''' whenever OverwriteName holds no text.
    ''' </summary>
    Private mSymptomType As EnmEncSymptomType
    ''' <summary>
    ''' Chooses which answer-word branch GetStrValuesRegex appends. It can be changed after
    ''' construction, and that is how getList gives the plantar entries UpDownAbsent and the urine
    ''' dipstick entries Trace or PlusMinus.
    ''' </summary>
    Private mSymptomDiagType As EnmEncSymptomDiagType
    ''' <summary>
    ''' These four flags come from the constructor chain. addItem then sets severity and duration
    ''' itself. Side is only turned on afterwards through the HasSide property, and numeric only by
    ''' the measurement constructor.
    ''' </summary>
    Private mHasSeverity As Boolean
    Private mHasDuration As Boolean
    Private mHasSide As Boolean
    Private mHasNumeric As Boolean

    ''' <summary>
    ''' The abnormality and location settings below are never set by getList, so every catalogue
    ''' entry keeps False and Nothing for them.
    ''' </summary>
    Private mHasAbnormalities As Boolean
    Private mCanAddAbnormalities As Boolean
    Private mAbnormalities As System.Collections.IList

    Private mHasLocation As Boolean
    Private mCanAddLocation As Boolean
    Private mLocationList As System.Collections.IList
    ''' <summary>
    ''' Like the abnormality and location settings above, width and length are never set by getList,
    ''' so every catalogue entry keeps False for both. GetStrValuesRegex reads none of them, so they
    ''' never change a pattern.
    ''' </summary>
    Private mHasWidth As Boolean
    Private mHasLength As Boolean

    ''' <summary>
    ''' Group and the history/examination kind only classify an entry. GetStrValuesRegex reads
    ''' neither, so moving an entry to another group leaves its pattern unchanged.
    ''' </summary>
    Private mSymptomGroup As SymptomGroup
    Private mEncSymptomExamHistType As EncSymptomExamHistType

    ''' <summary>
    ''' Starts as Nothing. Name only uses it when it holds non-blank text, so setting it back to
    ''' Nothing or to spaces restores the name derived from the enum.
    ''' </summary>
    Private mOverwriteName As String

    ''' <summary>
    ''' Only the measurement constructor or the MeasurementUnit property sets it, and only the
    ''' Measurement branch of GetStrValuesRegex reads it. For any other answer type a unit stored
    ''' here never reaches the pattern.
    ''' </summary>
    Private mMeasurementUnit As String

    ''' <summary>
    ''' Matches an unsigned number with an optional decimal part, e.g. "120", "36.6" or "7."; a sign
    ''' does not match, and neither does a leading dot as in ".5".
    ''' </summary>
    Private mMeasurementPattern As String = "\d+\.?\d*"
    ''' <summary>
    ''' Stored from the measurement constructor and exposed through MeasureType. Name and
    ''' GetStrValuesRegex do not depend on it. Entries built through the other constructors keep the
    ''' enum's default value.
    ''' </summary>
    Private mMeasureType As HWSCommon.MeasurementEnum
    ''' <summary>
    ''' Built once by getList and then shared by every caller; entries are keyed by their
    ''' EnmEncSymptomType value.
    ''' </summary>
    Private Shared mList As Collections.Hashtable
    ''' <summary>
    ''' Read and set only while mLock is held in getList. It becomes True before the table is
    ''' filled, and the Catch in getList discards any exception. A build that fails partway
    ''' therefore leaves it True, and later calls return the partly filled table without rebuilding.
    ''' </summary>
    Private Shared mLoaded As Boolean = False
    ''' <summary>
    ''' Guards the first build of mList so only one thread populates it.
    ''' </summary>
    Private Shared mLock As String = "lock"

    ''' <summary>
    ''' Defaults to a YesNo answer with severity and duration, no side and no numeric value.
    ''' </summary>
    Sub New(ByVal type As EnmEncSymptomType)
        ' Each shorter constructor fills in one more default and forwards the call. This one
        ' reaches the six-argument constructor after two more steps. addItem relies on this form
        ' and then overwrites the defaults it needs.
        Me.New(type, EnmEncSymptomDiagType.YesNo)
    End Sub
    Sub New(ByVal type As EnmEncSymptomType, ByVal diag As EnmEncSymptomDiagType)
        ' Severity and duration both default to True here. A caller that wants an entry without
        ' them must use a longer overload or clear the properties afterwards, which is what
        ' addItem does.
        Me.New(type, diag, True, True)
    End Sub

    Sub New(ByVal type As EnmEncSymptomType, ByVal diag As EnmEncSymptomDiagType, _
                ByVal hasSeverity As Boolean, ByVal hasDuration As Boolean)
        ' Side and numeric default to False. HasSide therefore has to be set on the instance
        ' afterwards, and that is how getList gives some ear, nose and breast history items a
        ' side.
        Me.New(type, diag, hasSeverity, hasDuration, False, False)
    End Sub

    ''' <summary>
    ''' Every constructor ends here, so every new instance starts in the Measurement group as an
    ''' Examination item. addItem and getList overwrite these where a different group or type is
    ''' needed.
    ''' </summary>
    Sub New(ByVal type As EnmEncSymptomType, ByVal diag As EnmEncSymptomDiagType, _
                ByVal hasSeverity As Boolean, ByVal hasDuration As Boolean, _
                 ByVal hasSide As Boolean, ByVal hasNumeric As Boolean)
        ' Every assignment goes through the matching property, and each of those setters only
        ' stores its value, so the effect is the same as writing the fields directly.
        Me.SymptomType = type
        Me.SymptomDiagType = diag
        Me.HasSeverity = hasSeverity
        Me.HasDuration = hasDuration
        Me.HasSide = hasSide
        ' VB names are not case-sensitive. Me. selects the property hasnumeric, while the bare
        ' hasNumeric on the right is the parameter, which hides the property inside this
        ' constructor.
        Me.hasnumeric = hasNumeric
        Me.EncSymptomGroup = SymptomGroup.Measurement
        Me.EncSympExamHistType = EncSymptomExamHistType.Examination
    End Sub

    ''' <summary>
    ''' Measurement form: the answer is a number, so severity, duration and side are off and
    ''' hasnumeric is on. measureUnit may be "" when the reading has no unit, and GetStrValuesRegex
    ''' then leaves the unit out.
    ''' </summary>
    Sub New(ByVal type As EnmEncSymptomType, ByVal measureUnit As String, ByVal vmeasureType As HWSCommon.MeasurementEnum)
        ' MyClass.New calls this class's own six-argument constructor. The False severity,
        ' duration and side flags passed here keep that text out of the patterns of urine entries
        ' that getList later switches to Trace or PlusMinus, because those entries never reach the
        ' Measurement branch that would discard it.
        MyClass.New(type, EnmEncSymptomDiagType.Measurement, False, False, False, True)
        ' Stored as given, so Nothing is possible. GetStrValuesRegex trims the unit before
        ' deciding whether to append it, so Nothing and "" produce the same pattern.
        Me.mMeasurementUnit = measureUnit
        Me.mMeasureType = vmeasureType
    End Sub

    ''' <summary>
    ''' A plain store. Changing it has no effect on Name or on the pattern GetStrValuesRegex builds.
    ''' </summary>
    Property MeasureType() As HWSCommon.MeasurementEnum
        Get
            Return mMeasureType
        End Get
        Set(ByVal Value As HWSCommon.MeasurementEnum)
            mMeasureType = Value
        End Set
    End Property


    ''' <summary>
    ''' Changing the unit alters the pattern only while SymptomDiagType is Measurement. The unit is
    ''' appended without escaping, so it should contain no regular-expression characters. The
    ''' catalogue's units, such as "mm/Hg" and "mmol/l", contain none.
    ''' </summary>
    Property MeasurementUnit() As String
        Get
            Return mMeasurementUnit
        End Get
        Set(ByVal Value As String)
            mMeasurementUnit = Value
        End Set
    End Property
    ''' <summary>
    ''' Defaults to Examination from the constructor. addItem passes History unless told otherwise,
    ''' so in the catalogue the History kind is only ever set through addItem.
    ''' </summary>
    Property EncSympExamHistType() As EncSymptomExamHistType
        Get
            Return mEncSymptomExamHistType
        End Get
        Set(ByVal Value As EncSymptomExamHistType)
            mEncSymptomExamHistType = Value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to Measurement. getList moves CVS_JVP to CVS and the vision and eye pressure
    ''' readings to Eye, and leaves every other measurement entry in Measurement.
    ''' </summary>
    Property EncSymptomGroup() As SymptomGroup
        Get
            Return mSymptomGroup
        End Get
        Set(ByVal Value As SymptomGroup)
            mSymptomGroup = Value
        End Set
    End Property

    ''' <summary>
    ''' Changing it on a catalogue entry changes Name and the pattern but not the Hashtable key. The
    ''' entry would still be found under its old enum value.
    ''' </summary>
    Property SymptomType() As EnmEncSymptomType
        Get
            Return mSymptomType
        End Get
        Set(ByVal Value As EnmEncSymptomType)
            mSymptomType = Value
        End Set
    End Property

    ''' <summary>
    ''' Catalogue entries are shared by every caller of getList, so setting this on one entry
    ''' changes the pattern that everyone gets from GetStrValuesRegex.
    ''' </summary>
    Property SymptomDiagType() As EnmEncSymptomDiagType
        Get
            Return mSymptomDiagType
        End Get
        Set(ByVal Value As EnmEncSymptomDiagType)
            mSymptomDiagType = Value
        End Set
    End Property

    ''' <summary>
    ''' Adds the leading severity group for every answer type except Measurement, because the
    ''' Measurement branch replaces the whole pattern.
    ''' </summary>
    Property HasSeverity() As Boolean
        Get
            Return mHasSeverity
        End Get
        Set(ByVal Value As Boolean)
            mHasSeverity = Value
        End Set
    End Property

    ''' <summary>
    ''' Adds the optional duration group after the answer words. The optional space means " for2
    ''' Weeks" matches as well as " for 2 Weeks". Like severity, duration has no effect on
    ''' Measurement entries.
    ''' </summary>
    Property HasDuration() As Boolean
        Get
            Return mHasDuration
        End Get
        Set(ByVal Value As Boolean)
            mHasDuration = Value
        End Set
    End Property

    ''' <summary>
    ''' The side group is appended after the duration group. "Ear Ache for 2 Days on left side."
    ''' matches the ENT_Ear_Ache pattern, but "Ear Ache on left side for 2 Days." does not.
    ''' </summary>
    Property HasSide() As Boolean
        Get
            Return mHasSide
        End Get
        Set(ByVal Value As Boolean)
            mHasSide = Value
        End Set
    End Property


    ''' <summary>
    ''' Set True only by the measurement constructor and never changed in getList, so it marks
    ''' exactly the entries built that way: the MEA_ readings and CVS_JVP. GetStrValuesRegex ignores
    ''' it and goes by SymptomDiagType alone.
    ''' </summary>
    Property hasnumeric() As Boolean
        Get
            Return mHasNumeric
        End Get
        Set(ByVal Value As Boolean)
            mHasNumeric = Value
        End Set
    End Property
    Property HasAbnormalities() As Boolean
        Get
            Return mHasAbnormalities
        End Get
        Set(ByVal Value As Boolean)
            mHasAbnormalities = Value
        End Set
    End Property

    Property CanAddAbnormalities() As Boolean
        Get
            Return mCanAddAbnormalities
        End Get
        Set(ByVal Value As Boolean)
            mCanAddAbnormalities = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter keeps the reference it is given, so the list is shared with whoever supplied it.
    ''' Catalogue entries hold Nothing here, so code that reads it must allow for Nothing before
    ''' enumerating.
    ''' </summary>
    Property Abnormalities() As System.Collections.IList
        Get
            Return mAbnormalities
        End Get
        Set(ByVal Value As System.Collections.IList)
            mAbnormalities = Value
        End Set
    End Property


    Property HasLocation() As Boolean
        Get
            Return mHasLocation
        End Get
        Set(ByVal Value As Boolean)
            mHasLocation = Value
        End Set
    End Property

    Property CanAddLocation() As Boolean
        Get
            Return mCanAddLocation
        End Get
        Set(ByVal Value As Boolean)
            mCanAddLocation = Value
        End Set
    End Property

    ''' <summary>
    ''' Follows the same storage rule as Abnormalities: the reference is kept as given, and
    ''' catalogue entries hold Nothing.
    ''' </summary>
    Property LocationList() As System.Collections.IList
        Get
            Return mLocationList
        End Get
        Set(ByVal Value As System.Collections.IList)
            mLocationList = Value
        End Set
    End Property

    ''' <summary>
    ''' A plain store. GetStrValuesRegex adds no width or length text, whatever this and HasLength
    ''' hold.
    ''' </summary>
    Property HasWidth() As Boolean
        Get
            Return mHasWidth
        End Get
        Set(ByVal Value As Boolean)
            mHasWidth = Value
        End Set
    End Property

    Property HasLength() As Boolean
        Get
            Return mHasLength
        End Get
        Set(ByVal Value As Boolean)
            mHasLength = Value
        End Set
    End Property

    ''' <summary>
    ''' OverwriteName wins when it holds any non-blank text. Trim treats Nothing as "", so an unset
    ''' override falls through to the derived name. None gives "" rather than a derived name.
    ''' </summary>
    ReadOnly Property Name() As String
        Get
            ' An override is returned exactly as stored, without trimming: "  Lymph Nodes " passes
            ' the blank test and comes back with its spaces, and GetRegexName would then copy
            ' those spaces into the pattern. Only the test trims, never the returned text.
            If Trim(mOverwriteName) <> "" Then Return mOverwriteName Else If Me.SymptomType = EnmEncSymptomType.None Then Return "" Else Return GetName(Me.SymptomType)
        End Get
    End Property

    ''' <summary>
    ''' Needed where GetName cannot produce the wanted text. For example, GetName strips every
    ''' "Lymph_", so Lymph_Lymph_Nodes would become just "Nodes".
    ''' </summary>
    Property OverwriteName() As String
        Get
            Return mOverwriteName
        End Get
        Set(ByVal Value As String)
            ' Setting it on a catalogue entry renames that finding for every caller, in Name and
            ' in the pattern from GetStrValuesRegex alike.
            mOverwriteName = Value
        End Set
    End Property
    ''' <summary>
    ''' Name text for use inside a regular expression, so that the parentheses in a name such as
    ''' "Thyroid Nodule(s)" match literally instead of forming a group.
    ''' </summary>
    Private Function GetRegexName() As String
        ' Starting from "" and appending Name gives res a string value before the Replace calls.
        ' Name never returns Nothing, because every path ends in a string, and GetName's result
        ' comes from Replace.
        Dim res As String = ""
        res &= Me.Name
        ' Example: "Thyroid Nodule(s)" becomes "Thyroid Nodule\(s\)".
        res = res.Replace("(", "\(")
        res = res.Replace(")", "\)")
        ' Only these five characters are escaped. A name containing other pattern characters, such
        ' as "?", "[" or "|", would still act as pattern syntax, so text given through
        ' OverwriteName should keep to letters, digits, spaces and these five.
        res = res.Replace("+", "\+")
        res = res.Replace("*", "\*")
        res = res.Replace(".", "\.")
        Return res
    End Function

    ''' <summary>
    ''' Builds a .NET regular expression that recognises this finding as written in a note, ending
    ''' with a full stop. Parts are appended in a fixed order: severity, then the answer words
    ''' around the name, then duration, then side.
    ''' </summary>
    Public Function GetStrValuesRegex() As String
        ' res starts as Nothing. VB's &= treats Nothing as "", so items without severity still
        ' build correctly.
        Dim res As String

        ' Zero or more severity words, each followed by whitespace, before the name.
        If Me.HasSeverity Then res = "((Mild|Moderate|Severe)\s)*"

        ' Example for GIT_Nausea (severity and duration on): "((Mild|Moderate|Severe)\s)*(No
        ' )*Nausea( for( )?(\d)* (Day|Week|Month|Year)+s?)*\." matches "Moderate Nausea for 3
        ' Days." and "No Nausea."
        If Me.SymptomDiagType = EnmEncSymptomDiagType.YesNo Then
            ' The answer group may repeat or be absent, so "Nausea.", "No Nausea." and even "No No
            ' Nausea." all match. The name itself must appear exactly as GetRegexName gives it.
            res &= "(No )*" & GetRegexName()
        End If
        ' With the override name this gives "(No |Multi )*Thyroid Nodule\(s\)\.", which matches
        ' "Multi Thyroid Nodule(s)."
        If Me.SymptomDiagType = EnmEncSymptomDiagType.YesNoMulti Then
            ' In the catalogue only ENT_Thyroid_Nodules uses this type. Its severity and duration
            ' are off, so nothing may follow the name except the full stop.
            res &= "(No |Multi )*" & GetRegexName()
        End If
        If Me.SymptomDiagType = EnmEncSymptomDiagType.NormalAbnormal Then
            ' For this type the answer word comes before the name. For the four types below it
            ' follows the name.
            res &= "(Normal |Abnormal )*" & GetRegexName()
        End If
        ' Example for CNS_Left_SJ: matches "Left SJ +2." or "Left SJ absent."
        If Me.SymptomDiagType = EnmEncSymptomDiagType.PlusValues Then
            ' The grade group repeats, so "Left SJ +2 +3." matches too. The catalogue uses this
            ' type for the CNS left and right entries, the limb pulses and the regional lymph
            ' nodes, all without severity or duration.
            res &= GetRegexName() & "( absent| ABSENT| 0| \+1| \+2| \+3| \+4)*"
        End If
        If Me.SymptomDiagType = EnmEncSymptomDiagType.UpDownAbsent Then
            ' Used by the two plantar entries. For CNS_Left_Plantars the pattern is "Left
            ' Plantars( UP| DOWN| ABSENT| up| down| absent)*\.", which matches "Left Plantars
            ' down.". Only all-capital and all-lower-case spellings are listed.
            res &= GetRegexName() & "( UP| DOWN| ABSENT| up| down| absent)*"
        End If
        ' Urine dipstick entries are switched to this type after construction. Example: the
        ' Glucose pattern matches "Glucose trace." and "Glucose +++."
        If Me.SymptomDiagType = EnmEncSymptomDiagType.Trace Then
            ' The "+" signs are escaped by hand because these answer words are written directly as
            ' pattern text and do not pass through GetRegexName.
            res &= GetRegexName() & "( TRACE| trace| \+| \+\+| \+\+\+| nil| NIL)*"
        End If
        If Me.SymptomDiagType = EnmEncSymptomDiagType.PlusMinus Then
            ' Used only by MEA_URIN_Ketones. Its pattern is "Ketones( \+| -)*\.", which matches
            ' "Ketones +." and "Ketones -.", and, with no answer at all, "Ketones.".
            res &= GetRegexName() & "( \+| -)*"
        End If


        ' Optional, repeatable duration such as " for 2 Weeks". The digits may be absent, so " for
        ' Days" also matches.
        If Me.HasDuration Then res &= "( for( )?(\d)* (Day|Week|Month|Year)+s?)*"
        ' Only entries with HasSide set accept text such as " on left side" or " on both sides".
        ' In the catalogue these are the ear, nose and breast history items.
        If Me.HasSide Then res &= "( on (left|right|both) side(s)*)*"

        ' Runs last and replaces everything built above, so a Measurement entry never carries
        ' severity, duration or side text. Entries moved to Trace or PlusMinus after construction
        ' do not reach this branch.
        If Me.SymptomDiagType = EnmEncSymptomDiagType.Measurement Then
            ' Example for MEA_Pulse with unit "bpm": "Pulse \d+\.?\d* bpm\." matches "Pulse 72
            ' bpm."
            res = GetRegexName() & " " & Me.mMeasurementPattern
            ' Trim treats Nothing as "", so a missing unit behaves like an empty one and no
            ' trailing space is added.
            If Trim(Me.mMeasurementUnit) <> "" Then
                ' The unit is appended as raw pattern text after a single space. For example,
                ' MEA_Left_Eye_Pressure gives "Left Eye Pressure \d+\.?\d* mm/Hg\.", which matches
                ' "Left Eye Pressure 18 mm/Hg.".
                res &= " " & Me.mMeasurementUnit

            End If
        End If


        ' Every pattern requires the finding to end with a literal full stop.
        res &= "\."

        ' The pattern has no ^ or $ anchor. Whether it must cover a whole note or can be found
        ' inside longer text depends on how the caller applies it.
        Return res
    End Function

    ''' <summary>
    ''' Creates an entry, stores it under its enum value and returns it so the caller can adjust
    ''' further properties. The defaults give a History item answered YesNo, with severity and
    ''' duration. Hashtable.Add throws on a key that is already present, so each enum value may be
    ''' added only once.
    ''' </summary>
    Private Shared Function addItem(ByVal hash As Collections.Hashtable, ByVal item As EnmEncSymptomType, _
                    ByVal grp As SymptomGroup, Optional ByVal hasSeverity As Boolean = True, _
                    Optional ByVal hasDuration As Boolean = True, _
                    Optional ByVal symDiagType As EnmEncSymptomDiagType = EnmEncSymptomDiagType.YesNo, _
                    Optional ByVal histExamType As EncSymptomExamHistType = EncSymptomExamHistType.History) As EncSymptomType

        ' New EncSymptomType(item) goes through the one-argument constructor chain, so side and
        ' numeric start as False. addItem never changes them, which leaves HasSide to be set on
        ' the returned entry.
        Dim res As New EncSymptomType(item)
        ' The stored object is the same instance that is configured below and returned. Later
        ' changes made through the return value therefore appear in the table.
        hash.Add(item, res)
        ' These five assignments overwrite every default the constructor chain chose, apart from
        ' side and numeric.
        res.HasSeverity = hasSeverity
        res.HasDuration = hasDuration
        res.SymptomDiagType = symDiagType
        res.EncSymptomGroup = grp
        res.EncSympExamHistType = histExamType
        ' Returning the stored instance is what lets getList chain .HasSide = True or set
        ' OverwriteName straight after the call.
        Return res
    End Function

    ''' <summary>
    ''' Returns the shared catalogue, building it on the first call. Every caller receives the same
    ''' Hashtable and the same entry objects, so changing an entry changes it for everyone.
    ''' </summary>
    Public Shared Function getList() As Collections.Hashtable
        ' The Finally releases the monitor whether the build completes or throws, so a failed
        ' build does not leave other callers blocked on mLock. mLock holds a literal string, and
        ' literal strings are interned, so any code that locks on the same literal text shares
        ' this monitor.
        Try
            ' Other callers wait here until the first build finishes, and then find mLoaded
            ' already True.
            System.Threading.Monitor.Enter(mLock)

            If Not mLoaded Then
                ' Because it is set before any entry is added, an exception during the build still
                ' leaves the flag True. The empty Catch then swallows the error, and every later
                ' call returns whatever had been added up to that point.
                mLoaded = True
                ' Each key is a boxed EnmEncSymptomType, so a lookup must use the enum type. An
                ' Integer with the same numeric value is not Equal to the boxed enum and finds
                ' nothing.
                mList = New Collections.Hashtable

                ' History symptoms use the addItem defaults: severity, duration and a YesNo
                ' answer.
                addItem(mList, EnmEncSymptomType.MH_Anxiety, SymptomGroup.MentalHealth)
                addItem(mList, EnmEncSymptomType.MH_Delusions, SymptomGroup.MentalHealth)
                addItem(mList, EnmEncSymptomType.MH_Depression, SymptomGroup.MentalHealth)
                addItem(mList, EnmEncSymptomType.MH_Financial_Difficulties, SymptomGroup.MentalHealth)
                addItem(mList, EnmEncSymptomType.MH_Hallucinations, SymptomGroup.MentalHealth)
                addItem(mList, EnmEncSymptomType.MH_Insomnia, SymptomGroup.MentalHealth)
                addItem(mList, EnmEncSymptomType.MH_Low_Self_Esteem, SymptomGroup.MentalHealth)
                addItem(mList, EnmEncSymptomType.MH_OCD_Behaviour, SymptomGroup.MentalHealth)
                addItem(mList, EnmEncSymptomType.MH_Panic_Attacks, SymptomGroup.MentalHealth)
                addItem(mList, EnmEncSymptomType.MH_Paranoid_Symptoms, SymptomGroup.MentalHealth)
                addItem(mList, EnmEncSymptomType.MH_Partnership_Difficulties, SymptomGroup.MentalHealth)
                addItem(mList, EnmEncSymptomType.MH_Phobic_Behaviour, SymptomGroup.MentalHealth)
                addItem(mList, EnmEncSymptomType.MH_Impaired_Concentration, SymptomGroup.MentalHealth)
                addItem(mList, EnmEncSymptomType.MH_Substance_Abuse, SymptomGroup.MentalHealth)
                addItem(mList, EnmEncSymptomType.MH_Suicidal_Ideation, SymptomGroup.MentalHealth)
                ' MH_Workplace_Related_Anxiety is named "Workplace Related Anxiety", so its
                ' pattern accepts "Severe Workplace Related Anxiety for 6 Months.".
                addItem(mList, EnmEncSymptomType.MH_Workplace_Related_Anxiety, SymptomGroup.MentalHealth)
                ' Mental-state examination items carry no severity or duration and are answered
                ' Normal or Abnormal.
                addItem(mList, EnmEncSymptomType.MH_Appearance, SymptomGroup.MentalHealth, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.MH_Behaviour, SymptomGroup.MentalHealth, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.MH_Conversation_and_Speech, SymptomGroup.MentalHealth, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                ' GetName keeps the lower-case "and", giving "(Normal |Abnormal )*Mood and
                ' Affect\.", which matches "Abnormal Mood and Affect.".
                addItem(mList, EnmEncSymptomType.MH_Mood_and_Affect, SymptomGroup.MentalHealth, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.MH_Cognition, SymptomGroup.MentalHealth, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.MH_Consciousness, SymptomGroup.MentalHealth, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.MH_Behavioural_risk, SymptomGroup.MentalHealth, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.MH_Judgement, SymptomGroup.MentalHealth, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.MH_Long_term_Memory, SymptomGroup.MentalHealth, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.MH_Thought_processing, SymptomGroup.MentalHealth, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.MH_Orientation, SymptomGroup.MentalHealth, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.MH_Insight, SymptomGroup.MentalHealth, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.MH_Short_term_Memory, SymptomGroup.MentalHealth, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.MH_Thought_content, SymptomGroup.MentalHealth, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.MH_Rapport, SymptomGroup.MentalHealth, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.MH_Perception, SymptomGroup.MentalHealth, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)

                ' The CNS history block uses the same addItem defaults as the mental-health
                ' history block. Only the group argument differs.
                addItem(mList, EnmEncSymptomType.CNS_Headache, SymptomGroup.CNS)
                addItem(mList, EnmEncSymptomType.CNS_Blackouts, SymptomGroup.CNS)
                addItem(mList, EnmEncSymptomType.CNS_Convulsions, SymptomGroup.CNS)
                addItem(mList, EnmEncSymptomType.CNS_Tremor, SymptomGroup.CNS)
                addItem(mList, EnmEncSymptomType.CNS_Speech_Problems, SymptomGroup.CNS)
                addItem(mList, EnmEncSymptomType.CNS_Incoordination, SymptomGroup.CNS)
                addItem(mList, EnmEncSymptomType.CNS_Disorientation, SymptomGroup.CNS)

                ' From here the CNS entries are examinations with severity and duration off. The
                ' pattern is just the answer words, the name and the full stop, for example
                ' "(Normal |Abnormal )*Cranial Nerves\.".
                addItem(mList, EnmEncSymptomType.CNS_Cranial_Nerves, SymptomGroup.CNS, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.CNS_Motor_System, SymptomGroup.CNS, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.CNS_Sensation, SymptomGroup.CNS, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.CNS_Tone, SymptomGroup.CNS, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                ' CNSE_Tremor and CNS_Tremor both display as "Tremor", because GetName strips
                ' either prefix. They differ only by key and by their flags: the history entry
                ' takes severity and duration, while this examination entry takes neither.
                addItem(mList, EnmEncSymptomType.CNSE_Tremor, SymptomGroup.CNS, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.CNS_Coordination, SymptomGroup.CNS, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.CNS_Gait, SymptomGroup.CNS, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.CNS_Romberg, SymptomGroup.CNS, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.CNS_Reflexes, SymptomGroup.CNS, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                ' Reflex grades: PlusValues accepts absent, 0 or +1 to +4 after the name.
                addItem(mList, EnmEncSymptomType.CNS_Left_SJ, SymptomGroup.CNS, False, False, EnmEncSymptomDiagType.PlusValues, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.CNS_Right_SJ, SymptomGroup.CNS, False, False, EnmEncSymptomDiagType.PlusValues, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.CNS_Left_BJ, SymptomGroup.CNS, False, False, EnmEncSymptomDiagType.PlusValues, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.CNS_Right_BJ, SymptomGroup.CNS, False, False, EnmEncSymptomDiagType.PlusValues, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.CNS_Left_TJ, SymptomGroup.CNS, False, False, EnmEncSymptomDiagType.PlusValues, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.CNS_Right_TJ, SymptomGroup.CNS, False, False, EnmEncSymptomDiagType.PlusValues, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.CNS_Left_KJ, SymptomGroup.CNS, False, False, EnmEncSymptomDiagType.PlusValues, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.CNS_Right_KJ, SymptomGroup.CNS, False, False, EnmEncSymptomDiagType.PlusValues, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.CNS_Left_AJ, SymptomGroup.CNS, False, False, EnmEncSymptomDiagType.PlusValues, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.CNS_Right_AJ, SymptomGroup.CNS, False, False, EnmEncSymptomDiagType.PlusValues, EncSymptomExamHistType.Examination)
                ' The plantar responses end up as UpDownAbsent, replacing the type passed to
                ' addItem. They are therefore recorded as up, down or absent.
                Dim itm As EncSymptomType = addItem(mList, EnmEncSymptomType.CNS_Left_Plantars, SymptomGroup.CNS, False, False, EnmEncSymptomDiagType.PlusValues, EncSymptomExamHistType.Examination)
                itm.SymptomDiagType = EnmEncSymptomDiagType.UpDownAbsent
                ' itm is reused for the right side. The left entry is already stored in mList, so
                ' reassigning the variable does not affect it.
                itm = addItem(mList, EnmEncSymptomType.CNS_Right_Plantars, SymptomGroup.CNS, False, False, EnmEncSymptomDiagType.PlusValues, EncSymptomExamHistType.Examination)
                itm.SymptomDiagType = EnmEncSymptomDiagType.UpDownAbsent


                ' HasSide is set on the returned entry, so these history findings accept side text
                ' such as " on left side".
                addItem(mList, EnmEncSymptomType.ENT_Ear_Ache, SymptomGroup.ENT).HasSide = True
                addItem(mList, EnmEncSymptomType.ENT_Hearing_Loss, SymptomGroup.ENT).HasSide = True
                addItem(mList, EnmEncSymptomType.ENT_Tinnitus, SymptomGroup.ENT).HasSide = True
                addItem(mList, EnmEncSymptomType.ENT_Ear_Discharge, SymptomGroup.ENT).HasSide = True
                ' Vertigo, and Sore Throat and Dysphonia further down, get no side. Text such as "
                ' on left side" therefore makes their patterns fail.
                addItem(mList, EnmEncSymptomType.ENT_Vertigo, SymptomGroup.ENT)
                addItem(mList, EnmEncSymptomType.ENT_Rhinorrhoea, SymptomGroup.ENT).HasSide = True
                addItem(mList, EnmEncSymptomType.ENT_Epistaxis, SymptomGroup.ENT).HasSide = True
                addItem(mList, EnmEncSymptomType.ENT_Nasal_Obstruction, SymptomGroup.ENT).HasSide = True
                addItem(mList, EnmEncSymptomType.ENT_Facial_Pain, SymptomGroup.ENT).HasSide = True
                addItem(mList, EnmEncSymptomType.ENT_Sore_Throat, SymptomGroup.ENT)
                addItem(mList, EnmEncSymptomType.ENT_Dysphonia, SymptomGroup.ENT)

                ' Left and right ENT examination items are separate keys. GetName keeps the side
                ' word, giving names such as "Left Tympanic Membrane" and "Right Ext Aud Canal".
                addItem(mList, EnmEncSymptomType.ENT_Left_Hearing, SymptomGroup.ENT, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.ENT_Left_Rinne, SymptomGroup.ENT, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.ENT_Left_Tympanic_Membrane, SymptomGroup.ENT, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.ENT_Left_Ext_Aud_Canal, SymptomGroup.ENT, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.ENT_Left_Pinna, SymptomGroup.ENT, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.ENT_Left_Webers, SymptomGroup.ENT, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.ENT_Right_Hearing, SymptomGroup.ENT, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.ENT_Right_Rinne, SymptomGroup.ENT, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.ENT_Right_Tympanic_Membrane, SymptomGroup.ENT, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.ENT_Right_Ext_Aud_Canal, SymptomGroup.ENT, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.ENT_Right_Pinna, SymptomGroup.ENT, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.ENT_Right_Webers, SymptomGroup.ENT, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                ' The name is exactly what GetName derives, "Nasal Saptum", and the pattern
                ' matches only that spelling.
                addItem(mList, EnmEncSymptomType.ENT_Nasal_Saptum, SymptomGroup.ENT, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.ENT_Nasal_Passage, SymptomGroup.ENT, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.ENT_Mouth, SymptomGroup.ENT, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.ENT_Pharynx, SymptomGroup.ENT, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.ENT_Larynx, SymptomGroup.ENT, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                ' The override supplies the "(s)" wording; GetName alone would give "Thyroid
                ' Nodules".
                itm = addItem(mList, EnmEncSymptomType.ENT_Thyroid_Nodules, SymptomGroup.ENT, False, False, EnmEncSymptomDiagType.YesNoMulti, EncSymptomExamHistType.Examination)
                itm.OverwriteName = "Thyroid Nodule(s)"
                addItem(mList, EnmEncSymptomType.ENT_Thyroid_Tenderness, SymptomGroup.ENT, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                ' Unlike the nodules entry, the other thyroid items are plain YesNo examinations,
                ' so "No Thyroid Goitre." matches but "Multi Thyroid Goitre." does not.
                addItem(mList, EnmEncSymptomType.ENT_Thyroid_Goitre, SymptomGroup.ENT, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)

                ' CVS_Syncopal_episodes, further down this block, becomes "Syncopal episodes",
                ' keeping the enum's lower-case word in both the name and the pattern.
                addItem(mList, EnmEncSymptomType.CVS_Central_Chest_Pain, SymptomGroup.CVS)
                addItem(mList, EnmEncSymptomType.CVS_Angina_with_Exercise, SymptomGroup.CVS)
                addItem(mList, EnmEncSymptomType.CVS_Atypical_Angina, SymptomGroup.CVS)
                addItem(mList, EnmEncSymptomType.CVS_Exertional_Dyspnoea, SymptomGroup.CVS)
                addItem(mList, EnmEncSymptomType.CVS_Nocturnal_Dyspnoea, SymptomGroup.CVS)
                addItem(mList, EnmEncSymptomType.CVS_Orthopnoea, SymptomGroup.CVS)
                addItem(mList, EnmEncSymptomType.CVS_Palpitations, SymptomGroup.CVS)
                addItem(mList, EnmEncSymptomType.CVS_Dependent_Oedema, SymptomGroup.CVS)
                addItem(mList, EnmEncSymptomType.CVS_Claudication, SymptomGroup.CVS)
                addItem(mList, EnmEncSymptomType.CVS_Syncopal_episodes, SymptomGroup.CVS)
                addItem(mList, EnmEncSymptomType.CVS_Heart_Sounds, SymptomGroup.CVS, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.CVS_Apex_Beat, SymptomGroup.CVS, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                ' Murmurs, Oedema and Pallor are YesNo rather than NormalAbnormal, so their
                ' patterns accept "No Murmurs." but not "Normal Murmurs.".
                addItem(mList, EnmEncSymptomType.CVS_Murmurs, SymptomGroup.CVS, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)

                addItem(mList, EnmEncSymptomType.CVS_Oedema, SymptomGroup.CVS, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.CVS_Pallor, SymptomGroup.CVS, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)

                ' Built through the measurement constructor, so it is a numeric Examination entry
                ' without a unit, then moved into the CVS group. It is added with mList.Add
                ' directly because addItem always constructs a YesNo entry first.
                itm = New EncSymptomType(EnmEncSymptomType.CVS_JVP, "", HWSCommon.MeasurementEnum.JVP)
                ' The resulting pattern is "JVP \d+\.?\d*\.", so "JVP 3." matches. Changing the
                ' group does not alter the pattern.
                itm.EncSymptomGroup = SymptomGroup.CVS
                ' Like addItem, mList.Add throws if the key is already present. The Catch in
                ' getList would then end the build at that point, and later entries would never be
                ' added.
                mList.Add(EnmEncSymptomType.CVS_JVP, itm)
                addItem(mList, EnmEncSymptomType.CVS_Pulses, SymptomGroup.CVS, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                ' The limb pulses take the PlusValues grades: "Left Carotid Pulse +2." and "Left
                ' Carotid Pulse absent." both match.
                addItem(mList, EnmEncSymptomType.CVS_Left_Carotid_Pulse, SymptomGroup.CVS, False, False, EnmEncSymptomDiagType.PlusValues, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.CVS_Right_Carotid_Pulse, SymptomGroup.CVS, False, False, EnmEncSymptomDiagType.PlusValues, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.CVS_Left_Brachial_Pulse, SymptomGroup.CVS, False, False, EnmEncSymptomDiagType.PlusValues, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.CVS_Right_Brachial_Pulse, SymptomGroup.CVS, False, False, EnmEncSymptomDiagType.PlusValues, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.CVS_Left_Radial_Pulse, SymptomGroup.CVS, False, False, EnmEncSymptomDiagType.PlusValues, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.CVS_Right_Radial_Pulse, SymptomGroup.CVS, False, False, EnmEncSymptomDiagType.PlusValues, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.CVS_Left_Femoral_Pulse, SymptomGroup.CVS, False, False, EnmEncSymptomDiagType.PlusValues, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.CVS_Right_Femoral_Pulse, SymptomGroup.CVS, False, False, EnmEncSymptomDiagType.PlusValues, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.CVS_Left_Popliteal_Pulse, SymptomGroup.CVS, False, False, EnmEncSymptomDiagType.PlusValues, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.CVS_Right_Popliteal_Pulse, SymptomGroup.CVS, False, False, EnmEncSymptomDiagType.PlusValues, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.CVS_Left_Post_Tibial_Pulse, SymptomGroup.CVS, False, False, EnmEncSymptomDiagType.PlusValues, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.CVS_Right_Post_Tibial_Pulse, SymptomGroup.CVS, False, False, EnmEncSymptomDiagType.PlusValues, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.CVS_Left_Dor_Pedis_Pulse, SymptomGroup.CVS, False, False, EnmEncSymptomDiagType.PlusValues, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.CVS_Right_Dor_Pedis_Pulse, SymptomGroup.CVS, False, False, EnmEncSymptomDiagType.PlusValues, EncSymptomExamHistType.Examination)

                ' RS_Dysphonia and RS_Orthopnoea are separate keys from ENT_Dysphonia and
                ' CVS_Orthopnoea, even though both members of each pair are named "Dysphonia" or
                ' "Orthopnoea".
                addItem(mList, EnmEncSymptomType.RS_Cough, SymptomGroup.RS)
                addItem(mList, EnmEncSymptomType.RS_Thoracic_Chest_Pain, SymptomGroup.RS)
                addItem(mList, EnmEncSymptomType.RS_Dyspnoea, SymptomGroup.RS)
                addItem(mList, EnmEncSymptomType.RS_Wheeze, SymptomGroup.RS)
                addItem(mList, EnmEncSymptomType.RS_Orthopnoea, SymptomGroup.RS)
                addItem(mList, EnmEncSymptomType.RS_Haemoptysis, SymptomGroup.RS)
                addItem(mList, EnmEncSymptomType.RS_Dysphonia, SymptomGroup.RS)
                addItem(mList, EnmEncSymptomType.RS_Sputum_production, SymptomGroup.RS)
                addItem(mList, EnmEncSymptomType.RS_Asbestos_Exposure, SymptomGroup.RS)
                addItem(mList, EnmEncSymptomType.RS_Tacchypnoea, SymptomGroup.RS, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.RS_Cyanosis_Central, SymptomGroup.RS, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.RS_Recession, SymptomGroup.RS, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.RS_Clubbing, SymptomGroup.RS, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                ' RS_TML, and RS_RUB further down, keep their capitals, so their names are "TML"
                ' and "RUB".
                addItem(mList, EnmEncSymptomType.RS_TML, SymptomGroup.RS, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.RS_Hyperinflation, SymptomGroup.RS, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.RS_Tenderness, SymptomGroup.RS, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                ' Auscultation is the only NormalAbnormal item among the RS examinations. The
                ' items around it are YesNo.
                addItem(mList, EnmEncSymptomType.RS_Auscultation, SymptomGroup.RS, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.RS_RUB, SymptomGroup.RS, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.RS_Wheezes, SymptomGroup.RS, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                ' As a YesNo item its pattern is "(No )*Absent Breath Sounds\.", which matches
                ' both "Absent Breath Sounds." and "No Absent Breath Sounds.".
                addItem(mList, EnmEncSymptomType.RS_Absent_Breath_Sounds, SymptomGroup.RS, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.RS_Crackles, SymptomGroup.RS, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.RS_Vocal_Resonance, SymptomGroup.RS, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)

                addItem(mList, EnmEncSymptomType.GIT_Abdominal_Pain, SymptomGroup.GIT)
                addItem(mList, EnmEncSymptomType.GIT_Nausea, SymptomGroup.GIT)
                addItem(mList, EnmEncSymptomType.GIT_Vomiting, SymptomGroup.GIT)
                addItem(mList, EnmEncSymptomType.GIT_Diarrhoea, SymptomGroup.GIT)
                addItem(mList, EnmEncSymptomType.GIT_Anorexia, SymptomGroup.GIT)
                addItem(mList, EnmEncSymptomType.GIT_Oesophageal_Reflux, SymptomGroup.GIT)
                addItem(mList, EnmEncSymptomType.GIT_Dysphagia, SymptomGroup.GIT)
                addItem(mList, EnmEncSymptomType.GIT_Haematemesis, SymptomGroup.GIT)
                ' GetName only swaps underscores for spaces, so the enum's mixed case carries
                ' through as "Alteration in bowel habit".
                addItem(mList, EnmEncSymptomType.GIT_Alteration_in_bowel_habit, SymptomGroup.GIT)
                addItem(mList, EnmEncSymptomType.GIT_Constipation, SymptomGroup.GIT)
                addItem(mList, EnmEncSymptomType.GIT_Bleeding_haemorrhoids, SymptomGroup.GIT)
                addItem(mList, EnmEncSymptomType.GIT_Prolapsing_haemorrhoids, SymptomGroup.GIT)
                addItem(mList, EnmEncSymptomType.GIT_Proctalgia, SymptomGroup.GIT)
                addItem(mList, EnmEncSymptomType.GIT_Anal_Pruritis, SymptomGroup.GIT)
                addItem(mList, EnmEncSymptomType.GIT_Bright_PR_bleeding, SymptomGroup.GIT)
                addItem(mList, EnmEncSymptomType.GIT_Melaena, SymptomGroup.GIT)
                ' GIT_Tenderness and RS_Tenderness both display as "Tenderness" but are stored
                ' under different keys and groups.
                addItem(mList, EnmEncSymptomType.GIT_Tenderness, SymptomGroup.GIT, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.GIT_Masses, SymptomGroup.GIT, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.GIT_Ascites, SymptomGroup.GIT, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.GIT_Splenomegaly, SymptomGroup.GIT, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.GIT_Hepatomegaly, SymptomGroup.GIT, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.GIT_Distension, SymptomGroup.GIT, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.GIT_Bowel_Sounds, SymptomGroup.GIT, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.GIT_Jaundice, SymptomGroup.GIT, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.GIT_Spider_Naevi, SymptomGroup.GIT, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.GIT_Hernia, SymptomGroup.GIT, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                ' The last three GIT examination items are NormalAbnormal, so "Normal Rectal
                ' Exam." matches.
                addItem(mList, EnmEncSymptomType.GIT_Rectal_Exam, SymptomGroup.GIT, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.GIT_Oral_Exam, SymptomGroup.GIT, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.GIT_Nutrition, SymptomGroup.GIT, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)


                ' Skin entries are added as history items only. Sk_Skin_Lesion becomes "Skin
                ' Lesion", since only the "Sk_" prefix is removed and "Skin_" does not contain it.
                addItem(mList, EnmEncSymptomType.Sk_Rash, SymptomGroup.Skin)
                addItem(mList, EnmEncSymptomType.Sk_Itch, SymptomGroup.Skin)
                addItem(mList, EnmEncSymptomType.Sk_Lump, SymptomGroup.Skin)
                addItem(mList, EnmEncSymptomType.Sk_Mole, SymptomGroup.Skin)
                addItem(mList, EnmEncSymptomType.Sk_Skin_Lesion, SymptomGroup.Skin)
                addItem(mList, EnmEncSymptomType.Sk_Fissure, SymptomGroup.Skin)
                addItem(mList, EnmEncSymptomType.Sk_Nail_change, SymptomGroup.Skin)
                addItem(mList, EnmEncSymptomType.Sk_Skin_Infection, SymptomGroup.Skin)

                ' Ey_FB_in_eye, further down this block, is named "FB in eye"; capitals and lower
                ' case are kept as declared.
                addItem(mList, EnmEncSymptomType.Ey_Visual_deterioration, SymptomGroup.Eye)
                addItem(mList, EnmEncSymptomType.Ey_Eye_redness, SymptomGroup.Eye)
                addItem(mList, EnmEncSymptomType.Ey_Eye_watering, SymptomGroup.Eye)
                addItem(mList, EnmEncSymptomType.Ey_Eye_discharge, SymptomGroup.Eye)
                addItem(mList, EnmEncSymptomType.Ey_Eye_irritation, SymptomGroup.Eye)
                addItem(mList, EnmEncSymptomType.Ey_Eye_pain, SymptomGroup.Eye)
                addItem(mList, EnmEncSymptomType.Ey_FB_in_eye, SymptomGroup.Eye)
                addItem(mList, EnmEncSymptomType.Ey_Diplopia, SymptomGroup.Eye)
                addItem(mList, EnmEncSymptomType.Ey_Floaters, SymptomGroup.Eye)
                addItem(mList, EnmEncSymptomType.Ey_Flashes, SymptomGroup.Eye)
                ' Every eye examination item is NormalAbnormal. Ey_Redness ("Redness") is a
                ' different key and name from the history item Ey_Eye_redness ("Eye redness").
                addItem(mList, EnmEncSymptomType.Ey_Iritis, SymptomGroup.Eye, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.Ey_Redness, SymptomGroup.Eye, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.Ey_Corneal_Ulcer, SymptomGroup.Eye, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.Ey_Corneal_Foreign_Body, SymptomGroup.Eye, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.Ey_Conjunctivitis, SymptomGroup.Eye, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.Ey_Pterygium, SymptomGroup.Eye, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.Ey_Ptosis, SymptomGroup.Eye, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.Ey_Cataract, SymptomGroup.Eye, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.Ey_Papilloedema, SymptomGroup.Eye, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.Ey_Retinopathy, SymptomGroup.Eye, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.Ey_Visual_Fields, SymptomGroup.Eye, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.Ey_Nystagmus, SymptomGroup.Eye, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                ' Named "PERLA", so "Normal PERLA." matches its pattern.
                addItem(mList, EnmEncSymptomType.Ey_PERLA, SymptomGroup.Eye, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)

                addItem(mList, EnmEncSymptomType.GU_Dysuria, SymptomGroup.GU)
                addItem(mList, EnmEncSymptomType.GU_Nocturia, SymptomGroup.GU)
                addItem(mList, EnmEncSymptomType.GU_Frequency, SymptomGroup.GU)
                addItem(mList, EnmEncSymptomType.GU_Haematuria, SymptomGroup.GU)
                addItem(mList, EnmEncSymptomType.GU_Loin_Pain, SymptomGroup.GU)
                addItem(mList, EnmEncSymptomType.GU_Urinary_Urgency, SymptomGroup.GU)
                addItem(mList, EnmEncSymptomType.GU_Stress_Incontinence, SymptomGroup.GU)
                addItem(mList, EnmEncSymptomType.GU_Testicular_Pain, SymptomGroup.GU)
                addItem(mList, EnmEncSymptomType.GU_Impotence, SymptomGroup.GU)
                addItem(mList, EnmEncSymptomType.GU_Erectile_Dysfunction, SymptomGroup.GU)
                addItem(mList, EnmEncSymptomType.GU_Prostatism, SymptomGroup.GU)
                addItem(mList, EnmEncSymptomType.GU_Polymennorhoea, SymptomGroup.GU)
                addItem(mList, EnmEncSymptomType.GU_Menorrhagia, SymptomGroup.GU)
                addItem(mList, EnmEncSymptomType.GU_Dysmenorrhoea, SymptomGroup.GU)
                addItem(mList, EnmEncSymptomType.GU_Oligomenorrhoea, SymptomGroup.GU)
                addItem(mList, EnmEncSymptomType.GU_Intermenstrual_Bleeding, SymptomGroup.GU)
                addItem(mList, EnmEncSymptomType.GU_Vaginal_Discharge, SymptomGroup.GU)
                addItem(mList, EnmEncSymptomType.GU_Vulval_Pruritis, SymptomGroup.GU)
                addItem(mList, EnmEncSymptomType.GU_Post_Coital_Bleeding, SymptomGroup.GU)
                addItem(mList, EnmEncSymptomType.GU_Amenorrhoea, SymptomGroup.GU)
                addItem(mList, EnmEncSymptomType.GU_Post_Menopausal_Bleeding, SymptomGroup.GU)
                ' In the GU examination block the four organ items are NormalAbnormal and the rest
                ' are YesNo.
                addItem(mList, EnmEncSymptomType.GU_Vulva, SymptomGroup.GU, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.GU_Vagina, SymptomGroup.GU, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.GU_Cervix, SymptomGroup.GU, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.GU_Uterus, SymptomGroup.GU, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                ' Left and right are separate YesNo keys with the side in the name. No GU entry
                ' has HasSide set.
                addItem(mList, EnmEncSymptomType.GU_Left_Fornix_Mass, SymptomGroup.GU, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.GU_Right_Fornix_Mass, SymptomGroup.GU, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.GU_Left_Fornix_Tenderness, SymptomGroup.GU, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.GU_Right_Fornix_Tenderness, SymptomGroup.GU, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.GU_Left_Loin_Mass, SymptomGroup.GU, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.GU_Right_Loin_Mass, SymptomGroup.GU, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.GU_Left_Loin_Tenderness, SymptomGroup.GU, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.GU_Right_Loin_Tenderness, SymptomGroup.GU, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.GU_Left_Testicular_Tenderness, SymptomGroup.GU, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.GU_Right_Testicular_Tenderness, SymptomGroup.GU, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.GU_Left_Testicular_Lump, SymptomGroup.GU, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.GU_Right_Testicular_Lump, SymptomGroup.GU, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.GU_Prostate_Enlargement, SymptomGroup.GU, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.GU_Prostate_Tenderness, SymptomGroup.GU, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.GU_Varicocele, SymptomGroup.GU, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.GU_Hydrocele, SymptomGroup.GU, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.GU_Penile_Warts, SymptomGroup.GU, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.GU_Urethral_Discharge, SymptomGroup.GU, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)

                ' The general breast lump takes a side. The left and right variants below are
                ' added without one.
                Dim itm1 As EncSymptomType = addItem(mList, EnmEncSymptomType.Br_Breast_Lump, SymptomGroup.Breasts)
                itm1.HasSide = True
                ' The side is already part of these names ("Left Breast Lump"), so appending " on
                ' left side" makes their patterns fail.
                addItem(mList, EnmEncSymptomType.Br_Left_Breast_Lump, SymptomGroup.Breasts)
                addItem(mList, EnmEncSymptomType.Br_Right_Breast_Lump, SymptomGroup.Breasts)
                ' itm1 is reused. Each entry is already in mList before the variable moves on, so
                ' the HasSide line after each assignment reaches only the entry just added.
                itm1 = addItem(mList, EnmEncSymptomType.Br_Mastalgia, SymptomGroup.Breasts)
                itm1.HasSide = True
                itm1 = addItem(mList, EnmEncSymptomType.Br_Breast_Discharge, SymptomGroup.Breasts)
                itm1.HasSide = True
                itm1 = addItem(mList, EnmEncSymptomType.Br_Nipple_Crusting, SymptomGroup.Breasts)
                itm1.HasSide = True


                ' The breast examination items carry the side in their names and are YesNo, for
                ' example "No Left Breast Redness.".
                addItem(mList, EnmEncSymptomType.Br_Left_Breast_Redness, SymptomGroup.Breasts, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.Br_Right_Breast_Redness, SymptomGroup.Breasts, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.Br_Left_Breast_Discharge, SymptomGroup.Breasts, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.Br_Right_Breast_Discharge, SymptomGroup.Breasts, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.Br_Left_Breast_Swelling, SymptomGroup.Breasts, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.Br_Right_Breast_Swelling, SymptomGroup.Breasts, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.Br_Left_Breast_Tethering, SymptomGroup.Breasts, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.Br_Right_Breast_Tethering, SymptomGroup.Breasts, False, False, EnmEncSymptomDiagType.YesNo, EncSymptomExamHistType.Examination)

                ' These examination ear items are listed apart from the ENT block above. Their
                ' position does not matter, since the table is looked up by key.
                addItem(mList, EnmEncSymptomType.ENT_Hearing, SymptomGroup.ENT, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.ENT_Tympanic_Membrane, SymptomGroup.ENT, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.ENT_TM_Perforation, SymptomGroup.ENT, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                ' ENTE_Ear_Discharge is named "Ear Discharge", the same as the history item
                ' ENT_Ear_Discharge. As an examination it has no severity, duration or side and is
                ' answered Normal or Abnormal.
                addItem(mList, EnmEncSymptomType.ENTE_Ear_Discharge, SymptomGroup.ENT, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.ENT_Otitis_Externa, SymptomGroup.ENT, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)


                ' OverwriteName is required here. GetName removes every "Lymph_" occurrence, so
                ' Lymph_Lymph_Nodes would otherwise be named "Nodes".
                Dim itemsym As EncSymptomType = addItem(mList, EnmEncSymptomType.Lymph_Lymph_Nodes, SymptomGroup.Lymph_Nodes, False, False, EnmEncSymptomDiagType.NormalAbnormal, EncSymptomExamHistType.Examination)
                itemsym.OverwriteName = "Lymph Nodes"
                ' The regional nodes use PlusValues. Lymph_Left_Occpital is named "Left Occpital",
                ' and "Left Occpital +1." matches its pattern.
                addItem(mList, EnmEncSymptomType.Lymph_Left_Occpital, SymptomGroup.Lymph_Nodes, False, False, EnmEncSymptomDiagType.PlusValues, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.Lymph_Left_Sub_Mandibular, SymptomGroup.Lymph_Nodes, False, False, EnmEncSymptomDiagType.PlusValues, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.Lymph_Left_Jugulo_Diagastric, SymptomGroup.Lymph_Nodes, False, False, EnmEncSymptomDiagType.PlusValues, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.Lymph_Left_Posterior_Triangle, SymptomGroup.Lymph_Nodes, False, False, EnmEncSymptomDiagType.PlusValues, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.Lymph_Left_Anterior_Triangle, SymptomGroup.Lymph_Nodes, False, False, EnmEncSymptomDiagType.PlusValues, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.Lymph_Left_Supra_Claviular, SymptomGroup.Lymph_Nodes, False, False, EnmEncSymptomDiagType.PlusValues, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.Lymph_Left_Axilla, SymptomGroup.Lymph_Nodes, False, False, EnmEncSymptomDiagType.PlusValues, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.Lymph_Left_Trochlear, SymptomGroup.Lymph_Nodes, False, False, EnmEncSymptomDiagType.PlusValues, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.Lymph_Left_Inguinal, SymptomGroup.Lymph_Nodes, False, False, EnmEncSymptomDiagType.PlusValues, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.Lymph_Right_Occpital, SymptomGroup.Lymph_Nodes, False, False, EnmEncSymptomDiagType.PlusValues, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.Lymph_Right_Sub_Mandibular, SymptomGroup.Lymph_Nodes, False, False, EnmEncSymptomDiagType.PlusValues, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.Lymph_Right_Jugulo_Diagastric, SymptomGroup.Lymph_Nodes, False, False, EnmEncSymptomDiagType.PlusValues, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.Lymph_Right_Posterior_Triangle, SymptomGroup.Lymph_Nodes, False, False, EnmEncSymptomDiagType.PlusValues, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.Lymph_Right_Anterior_Triangle, SymptomGroup.Lymph_Nodes, False, False, EnmEncSymptomDiagType.PlusValues, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.Lymph_Right_Supra_Claviular, SymptomGroup.Lymph_Nodes, False, False, EnmEncSymptomDiagType.PlusValues, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.Lymph_Right_Axilla, SymptomGroup.Lymph_Nodes, False, False, EnmEncSymptomDiagType.PlusValues, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.Lymph_Right_Trochlear, SymptomGroup.Lymph_Nodes, False, False, EnmEncSymptomDiagType.PlusValues, EncSymptomExamHistType.Examination)
                addItem(mList, EnmEncSymptomType.Lymph_Right_Inguinal, SymptomGroup.Lymph_Nodes, False, False, EnmEncSymptomDiagType.PlusValues, EncSymptomExamHistType.Examination)

                ' Measurement entries not given a group here stay in the Measurement group set by
                ' the constructor.
                itm = New EncSymptomType(EnmEncSymptomType.MEA_Neck_Circumference, "cms", HWSCommon.MeasurementEnum.Neck)
                ' MEA_Neck_Circumference is named "Neck Circumference", and its pattern "Neck
                ' Circumference \d+\.?\d* cms\." matches "Neck Circumference 38 cms.".
                mList.Add(EnmEncSymptomType.MEA_Neck_Circumference, itm)
                itm = New EncSymptomType(EnmEncSymptomType.MEA_Upper_Waist, "cms", HWSCommon.MeasurementEnum.Upper_Waist)
                mList.Add(EnmEncSymptomType.MEA_Upper_Waist, itm)
                ' The blood pressure parts have no unit, so "BP Systolic 120." matches and "BP
                ' Systolic 120 mmHg." does not.
                itm = New EncSymptomType(EnmEncSymptomType.MEA_BP_Systolic, "", HWSCommon.MeasurementEnum.BPSystolic)
                mList.Add(EnmEncSymptomType.MEA_BP_Systolic, itm)
                itm = New EncSymptomType(EnmEncSymptomType.MEA_BP_Diastolic, "", HWSCommon.MeasurementEnum.bp_diastolic)
                mList.Add(EnmEncSymptomType.MEA_BP_Diastolic, itm)
                itm = New EncSymptomType(EnmEncSymptomType.MEA_Pulse, "bpm", HWSCommon.MeasurementEnum.Pulse)
                mList.Add(EnmEncSymptomType.MEA_Pulse, itm)
                ' "Temperature 36.6 C." matches. "Temperature -1 C." does not, because the number
                ' pattern accepts no sign.
                itm = New EncSymptomType(EnmEncSymptomType.MEA_Temperature, "C", HWSCommon.MeasurementEnum.Temperature)
                mList.Add(EnmEncSymptomType.MEA_Temperature, itm)
                itm = New EncSymptomType(EnmEncSymptomType.MEA_Respiratory_Rate, "", HWSCommon.MeasurementEnum.Respiratory_Rate)
                mList.Add(EnmEncSymptomType.MEA_Respiratory_Rate, itm)
                itm = New EncSymptomType(EnmEncSymptomType.MEA_Height, "cms", HWSCommon.MeasurementEnum.Height)
                mList.Add(EnmEncSymptomType.MEA_Height, itm)
                itm = New EncSymptomType(EnmEncSymptomType.MEA_Weight, "kgs", HWSCommon.MeasurementEnum.Weight)
                mList.Add(EnmEncSymptomType.MEA_Weight, itm)
                itm = New EncSymptomType(EnmEncSymptomType.MEA_BMI, "", HWSCommon.MeasurementEnum.BMI)
                mList.Add(EnmEncSymptomType.MEA_BMI, itm)
                itm = New EncSymptomType(EnmEncSymptomType.MEA_Chest_Inspiration, "cms", HWSCommon.MeasurementEnum.Chest_Inspiration)
                mList.Add(EnmEncSymptomType.MEA_Chest_Inspiration, itm)
                itm = New EncSymptomType(EnmEncSymptomType.MEA_Chest_Expiration, "cms", HWSCommon.MeasurementEnum.Chest_Expiration)
                mList.Add(EnmEncSymptomType.MEA_Chest_Expiration, itm)
                itm = New EncSymptomType(EnmEncSymptomType.MEA_Abdomen, "cms", HWSCommon.MeasurementEnum.Abdomen)
                mList.Add(EnmEncSymptomType.MEA_Abdomen, itm)
                itm = New EncSymptomType(EnmEncSymptomType.MEA_Hip, "cms", HWSCommon.MeasurementEnum.Hip)
                mList.Add(EnmEncSymptomType.MEA_Hip, itm)
                itm = New EncSymptomType(EnmEncSymptomType.MEA_Waist, "cms", HWSCommon.MeasurementEnum.Waist)
                mList.Add(EnmEncSymptomType.MEA_Waist, itm)
                ' A ratio must start with a digit: "Hip Waist Ratio 0.9." matches, but "Hip Waist
                ' Ratio .9." does not.
                itm = New EncSymptomType(EnmEncSymptomType.MEA_Hip_Waist_Ratio, "", HWSCommon.MeasurementEnum.HipWaistRatio)
                mList.Add(EnmEncSymptomType.MEA_Hip_Waist_Ratio, itm)
                ' Vision and eye pressure readings stay numeric but are filed under the Eye group
                ' instead of Measurement.
                itm = New EncSymptomType(EnmEncSymptomType.MEA_Right_Vision_With_Glasses, "", HWSCommon.MeasurementEnum.RVW_Glasses)
                itm.EncSymptomGroup = SymptomGroup.Eye
                mList.Add(EnmEncSymptomType.MEA_Right_Vision_With_Glasses, itm)
                itm = New EncSymptomType(EnmEncSymptomType.MEA_Left_Vision_With_Glasses, "", HWSCommon.MeasurementEnum.LVW_Glasses)
                itm.EncSymptomGroup = SymptomGroup.Eye
                mList.Add(EnmEncSymptomType.MEA_Left_Vision_With_Glasses, itm)
                itm = New EncSymptomType(EnmEncSymptomType.MEA_Right_Vision_Without_Glasses, "", HWSCommon.MeasurementEnum.RVWO_Glasses)
                itm.EncSymptomGroup = SymptomGroup.Eye
                mList.Add(EnmEncSymptomType.MEA_Right_Vision_Without_Glasses, itm)
                itm = New EncSymptomType(EnmEncSymptomType.MEA_Left_Vision_Without_Glasses, "", HWSCommon.MeasurementEnum.LVWO_Glasses)
                itm.EncSymptomGroup = SymptomGroup.Eye
                mList.Add(EnmEncSymptomType.MEA_Left_Vision_Without_Glasses, itm)
                itm = New EncSymptomType(EnmEncSymptomType.MEA_Left_Eye_Pressure, "mm/Hg", HWSCommon.MeasurementEnum.LeftEye_Pressure)
                itm.EncSymptomGroup = SymptomGroup.Eye
                mList.Add(EnmEncSymptomType.MEA_Left_Eye_Pressure, itm)
                itm = New EncSymptomType(EnmEncSymptomType.MEA_Right_Eye_Pressure, "mm/Hg", HWSCommon.MeasurementEnum.RightEye_Pressure)
                itm.EncSymptomGroup = SymptomGroup.Eye
                mList.Add(EnmEncSymptomType.MEA_Right_Eye_Pressure, itm)
                itm = New EncSymptomType(EnmEncSymptomType.MEA_Ischiara, "", HWSCommon.MeasurementEnum.Ischiara)
                mList.Add(EnmEncSymptomType.MEA_Ischiara, itm)
                ' The lipid readings use "mmol/l", so "HDL 1.2 mmol/l." matches.
                itm = New EncSymptomType(EnmEncSymptomType.MEA_HDL, "mmol/l", HWSCommon.MeasurementEnum.HDLCholesterol)
                mList.Add(EnmEncSymptomType.MEA_HDL, itm)
                itm = New EncSymptomType(EnmEncSymptomType.MEA_LDL, "mmol/l", HWSCommon.MeasurementEnum.LDL)
                mList.Add(EnmEncSymptomType.MEA_LDL, itm)
                itm = New EncSymptomType(EnmEncSymptomType.MEA_BSL, "", HWSCommon.MeasurementEnum.BSL)
                mList.Add(EnmEncSymptomType.MEA_BSL, itm)
                itm = New EncSymptomType(EnmEncSymptomType.MEA_Head_Circumference, "cms", HWSCommon.MeasurementEnum.HeadCircumference)
                mList.Add(EnmEncSymptomType.MEA_Head_Circumference, itm)
                itm = New EncSymptomType(EnmEncSymptomType.MEA_Length, "cms", HWSCommon.MeasurementEnum.Length)
                mList.Add(EnmEncSymptomType.MEA_Length, itm)
                itm = New EncSymptomType(EnmEncSymptomType.MEA_Triglycerides, "mmol/l", HWSCommon.MeasurementEnum.Triglycerides)
                mList.Add(EnmEncSymptomType.MEA_Triglycerides, itm)
                ' The enum spelling is kept, so the name is "Total Cholestrol" and only that
                ' spelling matches.
                itm = New EncSymptomType(EnmEncSymptomType.MEA_Total_Cholestrol, "mmol/l", HWSCommon.MeasurementEnum.Total_Cholestrol)
                mList.Add(EnmEncSymptomType.MEA_Total_Cholestrol, itm)

                ' Urine dipstick results are created as measurements, then given Trace as their
                ' answer type (PlusMinus for ketones). GetStrValuesRegex then matches words such
                ' as "trace" or "+" instead of a number, while hasnumeric stays True. PH, specific
                ' gravity and urobilinogen remain plain numeric measurements.
                itm = New EncSymptomType(EnmEncSymptomType.MEA_URIN_Bilirubin, "", HWSCommon.MeasurementEnum.Bilirubin)
                ' With Trace, GetStrValuesRegex appends the answer words after the name, so
                ' "Bilirubin nil." matches and "Bilirubin 2." does not.
                itm.SymptomDiagType = EnmEncSymptomDiagType.Trace
                mList.Add(EnmEncSymptomType.MEA_URIN_Bilirubin, itm)
                itm = New EncSymptomType(EnmEncSymptomType.MEA_URIN_Blood, "", HWSCommon.MeasurementEnum.Blood)
                itm.SymptomDiagType = EnmEncSymptomDiagType.Trace
                mList.Add(EnmEncSymptomType.MEA_URIN_Blood, itm)
                itm = New EncSymptomType(EnmEncSymptomType.MEA_URIN_Glucose, "", HWSCommon.MeasurementEnum.Glucose)
                itm.SymptomDiagType = EnmEncSymptomDiagType.Trace
                mList.Add(EnmEncSymptomType.MEA_URIN_Glucose, itm)
                itm = New EncSymptomType(EnmEncSymptomType.MEA_URIN_Ketones, "", HWSCommon.MeasurementEnum.Ketones)
                itm.SymptomDiagType = EnmEncSymptomDiagType.PlusMinus
                mList.Add(EnmEncSymptomType.MEA_URIN_Ketones, itm)
                itm = New EncSymptomType(EnmEncSymptomType.MEA_URIN_Leucocytes, "", HWSCommon.MeasurementEnum.Leucocytes)
                itm.SymptomDiagType = EnmEncSymptomDiagType.Trace
                mList.Add(EnmEncSymptomType.MEA_URIN_Leucocytes, itm)
                itm = New EncSymptomType(EnmEncSymptomType.MEA_URIN_Nitrites, "", HWSCommon.MeasurementEnum.Nitrites)
                itm.SymptomDiagType = EnmEncSymptomDiagType.Trace
                mList.Add(EnmEncSymptomType.MEA_URIN_Nitrites, itm)
                ' PH keeps the Measurement type, so "PH 6.5." matches and "PH trace." does not.
                itm = New EncSymptomType(EnmEncSymptomType.MEA_URIN_PH, "", HWSCommon.MeasurementEnum.PH)
                mList.Add(EnmEncSymptomType.MEA_URIN_PH, itm)
                itm = New EncSymptomType(EnmEncSymptomType.MEA_URIN_Protein, "", HWSCommon.MeasurementEnum.Protein)
                itm.SymptomDiagType = EnmEncSymptomDiagType.Trace
                mList.Add(EnmEncSymptomType.MEA_URIN_Protein, itm)
                ' Named "SP Gravity", so "SP Gravity 1.020." matches; the number pattern allows
                ' any count of decimal digits.
                itm = New EncSymptomType(EnmEncSymptomType.MEA_URIN_SP_Gravity, "", HWSCommon.MeasurementEnum.SP_Gravity)
                mList.Add(EnmEncSymptomType.MEA_URIN_SP_Gravity, itm)
                itm = New EncSymptomType(EnmEncSymptomType.MEA_URIN_Urobilinogen, "", HWSCommon.MeasurementEnum.Urobilinogen)
                mList.Add(EnmEncSymptomType.MEA_URIN_Urobilinogen, itm)

            End If
        Catch ex As Exception
        Finally
            ' The Exit pairs with the Enter at the top of the Try. Because the Catch discards any
            ' exception, getList returns normally even after a failed build.
            System.Threading.Monitor.Exit(mLock)
        End Try

        ' Returned outside the lock; after the first build getList itself no longer changes the
        ' table.
        Return mList
    End Function


    ''' <summary>
    ''' Turns an enum name into display text by removing the group prefixes and turning underscores
    ''' into spaces. For example, CNS_Left_SJ gives "Left SJ" and MEA_URIN_SP_Gravity gives "SP
    ''' Gravity".
    ''' </summary>
    Public Shared Function GetName(ByVal type As EnmEncSymptomType) As String
        ' Works from the enum member's declared name, so renaming a member changes the finding's
        ' displayed name and its pattern too.
        Dim nme As String
        ' Enum.GetName returns Nothing for a value that is not defined. Trim turns that into "",
        ' so the result is then "".
        nme = System.Enum.GetName(GetType(EnmEncSymptomType), type)
        ' Replace removes the text wherever it occurs, not only at the start, so a prefix repeated
        ' inside a name is removed as well.
        nme = Trim(nme).Replace("MH_", "")
        ' Enum member names hold no spaces, so once the first Trim has turned a possible Nothing
        ' into "", the repeated Trim calls change nothing.
        nme = Trim(nme).Replace("CNS_", "")
        ' "CNS_" above does not occur inside "CNSE_", so this prefix is still intact here. The
        ' same holds for "ENT_" and "ENTE_".
        nme = Trim(nme).Replace("CNSE_", "")
        ' Example: ENT_Left_Tympanic_Membrane loses "ENT_" here and ends up as "Left Tympanic
        ' Membrane".
        nme = Trim(nme).Replace("ENT_", "")
        nme = Trim(nme).Replace("ENTE_", "")
        nme = Trim(nme).Replace("GIT_", "")
        nme = Trim(nme).Replace("GUS_", "")
        nme = Trim(nme).Replace("Br_", "")
        nme = Trim(nme).Replace("Sk_", "")
        nme = Trim(nme).Replace("CVS_", "")
        ' String.Replace compares with exact case, so only the capital "RS_" is removed; "rs_" or
        ' "Rs_" would stay in the name.
        nme = Trim(nme).Replace("RS_", "")
        nme = Trim(nme).Replace("Ey_", "")
        ' "GUS_" does not contain "GU_", so stripping "GUS_" first and "GU_" here handles both
        ' forms independently.
        nme = Trim(nme).Replace("GU_", "")
        nme = Trim(nme).Replace("Lymph_", "")
        ' Must run before "MEA_". Removing "MEA_" first would leave "URIN_" behind and give names
        ' such as "URIN Glucose".
        nme = Trim(nme).Replace("MEA_URIN_", "")
        nme = Trim(nme).Replace("MEA_", "")
        ' Runs last so the prefixes above can still be recognised by their underscores.
        nme = Trim(nme).Replace("_", " ")
        ' Example: Ey_FB_in_eye gives "FB in eye". The result keeps the capitals of the enum name.
        Return nme
    End Function
End Class
