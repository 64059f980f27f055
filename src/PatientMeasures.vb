' Keeps a bindable list of PatientMeasure items and converts them to and from a single Measurement
' record. LoadFromMeasurement turns each non-blank text field of a Measurement into a coded
' PatientMeasure, and SetMeasurement writes the numeric values of the items back onto a
' Measurement by looking up each item's GP code. While an item is in the list, the insert, set and
' remove hooks keep its RemoveMe and PropertyChanged events subscribed. An item can therefore
' remove itself from the list, and an edit to one item is reported to bound views as a change at
' that item's index.
Imports HWSCommon

Public Class PatientMeasures
    Inherits BindingListAdapter
    ''' <summary>
    ''' Backing field for EncounterID. LoadFromMeasurement sets it from the EncounterNote's ID, but
    ''' each item it creates is stamped with the Measurement's own EncounterID.
    ''' </summary>
    Private mvarEncounterID As Integer

    Public Property EncounterID() As Integer
        Get
            Return mvarEncounterID
        End Get
        Set(ByVal Value As Integer)
            mvarEncounterID = Value
        End Set
    End Property

    ''' <summary>
    ''' Goes through List so that the insert hook subscribes the new item's events; adding directly
    ''' to an inner store would skip that wiring.
    ''' </summary>
    Public Sub Add(ByVal item As PatientMeasure)
        List.Add(item)
    End Sub

    Public Sub Remove(ByVal item As PatientMeasure)
        List.Remove(item)
    End Sub

    ''' <summary>
    ''' Default indexer, so measures(i) reads or replaces the item at i. A replacement passes
    ''' through OnSetComplete, which moves the event subscriptions from the old item to the new one.
    ''' </summary>
    Default Public Overloads Property Item(ByVal index As Integer) As PatientMeasure
        Get
            Return List(index)
        End Get
        Set(ByVal Value As PatientMeasure)
            List(index) = Value
        End Set
    End Property

    ''' <summary>
    ''' Creates a default PatientMeasure for a binding source's new row and adds it through Add, so
    ''' the blank item is wired up just like loaded ones.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim aMeasure As New PatientMeasure
        Add(aMeasure)
        Return aMeasure
    End Function


    ''' <summary>
    ''' Subscribes this list to the item's self-removal request and its property edits.
    ''' removeHandlers undoes exactly these two subscriptions.
    ''' </summary>
    Private Sub addhandlers(ByVal item As PatientMeasure)
        AddHandler item.RemoveMe, AddressOf removemeHnd
        AddHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub

    Private Sub removeHandlers(ByVal item As PatientMeasure)
        RemoveHandler item.RemoveMe, AddressOf removemeHnd
        RemoveHandler item.PropertyChanged, AddressOf propChangedHnd
    End Sub

    ''' <summary>
    ''' Handles an item's RemoveMe request by removing that item through Remove, which also drops
    ''' its subscriptions via OnRemoveComplete.
    ''' </summary>
    Private Sub removemeHnd(ByVal sender As Object, ByVal e As EventArgs)
        Remove(CType(sender, PatientMeasure))
    End Sub

    ''' <summary>
    ''' Converts an item's property edit into a list-level ItemChanged notification at the item's
    ''' current position. For example, an edit to the third item reports index 2, so a bound grid
    ''' refreshes only that row.
    ''' </summary>
    Private Sub propChangedHnd(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, List.IndexOf(sender)))
    End Sub

    ''' <summary>
    ''' Wires events on every inserted item before the base class finishes its own insert handling.
    ''' </summary>
    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        addhandlers(CType(value, PatientMeasure))
        MyBase.OnInsertComplete(index, value)
    End Sub

    ''' <summary>
    ''' Unsubscribes a removed item, so a detached measure can no longer remove entries from this
    ''' list or raise change notices against it.
    ''' </summary>
    Protected Overrides Sub OnRemoveComplete(ByVal index As System.Int32, ByVal value As Object)
        removeHandlers(CType(value, PatientMeasure))
        MyBase.OnRemoveComplete(index, value)
    End Sub

    ''' <summary>
    ''' A slot can hold Nothing on either side of a replacement, so each side is checked before its
    ''' subscriptions are changed.
    ''' </summary>
    Protected Overrides Sub OnSetComplete(ByVal index As Integer, ByVal oldValue As Object, ByVal newValue As Object)
        If oldValue IsNot Nothing Then removeHandlers(CType(oldValue, PatientMeasure))
        If newValue IsNot Nothing Then addhandlers(CType(newValue, PatientMeasure))
        MyBase.OnSetComplete(index, oldValue, newValue)
    End Sub

    ''' <summary>
    ''' Appends one PatientMeasure for each non-blank field of m without clearing existing items, so
    ''' calling it twice duplicates entries. Every item gets enc.NotesDate as both its recorded date
    ''' and its measured date, and takes PatientID and EncounterID from m.
    ''' </summary>
    Public Sub LoadFromMeasurement(ByVal m As Measurement, ByVal enc As EncounterNote)
        Dim GPCodes As Hashtable
        ' GPCodes maps each MeasurementEnum to the code stored on the item. SetMeasurement later
        ' reverses that mapping with GetMeaEnumCode.
        GPCodes = HWSCommon.MeasurementType.GetGPCodes()
        EncounterID = enc.ID
        Dim pm As PatientMeasure
        ' VB's Trim returns an empty string for Nothing, so a missing field is skipped just like a
        ' blank or all-space field.
        If Trim(m.StrAbdomen) <> "" Then
            pm = New PatientMeasure(m.StrAbdomen, GPCodes(MeasurementEnum.Abdomen), m.PatientID, m.EncounterID)
            pm.RecDate = enc.NotesDate
            pm.MeaDate = enc.NotesDate
            Add(pm)
        End If
        ' A blood-pressure entry is created when either half is present. The systolic text becomes
        ' the main value and the diastolic text goes into ValStr2, so "120" with a blank diastolic
        ' still yields one item with an empty second value.
        If Trim(m.StrBPSysSupine) <> "" OrElse Trim(m.StrBPDiaSupine) <> "" Then
            pm = New PatientMeasure(m.StrBPSysSupine, GPCodes(MeasurementEnum.BP), m.PatientID, m.EncounterID)
            pm.ValStr2 = m.StrBPDiaSupine
            ' The posture is stored as SubType, and SetMeasurement matches it case-insensitively
            ' to choose which pair of BP fields to fill.
            pm.SubType = "Supine"
            pm.RecDate = enc.NotesDate
            pm.MeaDate = enc.NotesDate
            Add(pm)
        End If
        If Trim(m.StrBPSysStanding) <> "" OrElse Trim(m.StrBPDiaStanding) <> "" Then
            pm = New PatientMeasure(m.StrBPSysStanding, GPCodes(MeasurementEnum.BP), m.PatientID, m.EncounterID)
            pm.ValStr2 = m.StrBPDiaStanding
            pm.SubType = "Standing"
            pm.RecDate = enc.NotesDate
            pm.MeaDate = enc.NotesDate
            Add(pm)
        End If
        If Trim(m.StrBPSysSitting) <> "" OrElse Trim(m.StrBPDiaSitting) <> "" Then
            pm = New PatientMeasure(m.StrBPSysSitting, GPCodes(MeasurementEnum.BP), m.PatientID, m.EncounterID)
            pm.ValStr2 = m.StrBPDiaSitting
            pm.SubType = "Sitting"
            pm.RecDate = enc.NotesDate
            pm.MeaDate = enc.NotesDate
            Add(pm)
        End If
        If Trim(m.StrPulse) <> "" Then
            pm = New PatientMeasure(m.StrPulse, GPCodes(MeasurementEnum.Pulse), m.PatientID, m.EncounterID)
            ' The pulse-regularity text is carried in Comment, and SetMeasurement copies it back
            ' to StrPulseIsReg.
            pm.Comment = m.StrPulseIsReg
            pm.RecDate = enc.NotesDate
            pm.MeaDate = enc.NotesDate
            Add(pm)
        End If
        If Trim(m.StrTemperature) <> "" Then
            pm = New PatientMeasure(m.StrTemperature, GPCodes(MeasurementEnum.Temperature), m.PatientID, m.EncounterID)
            pm.RecDate = enc.NotesDate
            pm.MeaDate = enc.NotesDate
            Add(pm)
        End If
        If Trim(m.StrRespiratoryRate) <> "" Then
            pm = New PatientMeasure(m.StrRespiratoryRate, GPCodes(MeasurementEnum.RR), m.PatientID, m.EncounterID)
            pm.RecDate = enc.NotesDate
            pm.MeaDate = enc.NotesDate
            Add(pm)
        End If
        If Trim(m.StrHeight) <> "" Then
            pm = New PatientMeasure(m.StrHeight, GPCodes(MeasurementEnum.Height), m.PatientID, m.EncounterID)
            pm.RecDate = enc.NotesDate
            pm.MeaDate = enc.NotesDate
            Add(pm)
        End If
        If Trim(m.StrWeight) <> "" Then
            pm = New PatientMeasure(m.StrWeight, GPCodes(MeasurementEnum.Weight), m.PatientID, m.EncounterID)
            ' The weight's clothing note is kept in Comment. Unlike the pulse comment,
            ' SetMeasurement does not copy it back.
            pm.Comment = m.StrWeightDresses
            pm.RecDate = enc.NotesDate
            pm.MeaDate = enc.NotesDate
            Add(pm)
        End If
        If Trim(m.StrBMI) <> "" Then
            pm = New PatientMeasure(m.StrBMI, GPCodes(MeasurementEnum.BMI), m.PatientID, m.EncounterID)
            pm.RecDate = enc.NotesDate
            pm.MeaDate = enc.NotesDate
            Add(pm)
        End If
        If Trim(m.StrChestIns) <> "" Then
            pm = New PatientMeasure(m.StrChestIns, GPCodes(MeasurementEnum.ChestIns), m.PatientID, m.EncounterID)
            ' Inspiration and expiration each get their own code and also a SubType.
            ' SetMeasurement uses the SubType when an item carries the ChestIns code.
            pm.SubType = "Inspiration"
            pm.RecDate = enc.NotesDate
            pm.MeaDate = enc.NotesDate
            Add(pm)
        End If
        If Trim(m.StrChestExp) <> "" Then
            pm = New PatientMeasure(m.StrChestExp, GPCodes(MeasurementEnum.ChestExp), m.PatientID, m.EncounterID)
            pm.SubType = "Expiration"
            pm.RecDate = enc.NotesDate
            pm.MeaDate = enc.NotesDate
            Add(pm)
        End If
        If Trim(m.StrHip) <> "" Then
            pm = New PatientMeasure(m.StrHip, GPCodes(MeasurementEnum.Hip), m.PatientID, m.EncounterID)
            pm.RecDate = enc.NotesDate
            pm.MeaDate = enc.NotesDate
            Add(pm)
        End If
        If Trim(m.StrWaist) <> "" Then
            pm = New PatientMeasure(m.StrWaist, GPCodes(MeasurementEnum.Waist), m.PatientID, m.EncounterID)
            pm.RecDate = enc.NotesDate
            pm.MeaDate = enc.NotesDate
            Add(pm)
        End If
        If Trim(m.StrRatio) <> "" Then
            pm = New PatientMeasure(m.StrRatio, GPCodes(MeasurementEnum.Ratio), m.PatientID, m.EncounterID)
            pm.RecDate = enc.NotesDate
            pm.MeaDate = enc.NotesDate
            Add(pm)
        End If
        If Trim(m.VisionR) <> "" Then
            pm = New PatientMeasure(m.VisionR, GPCodes(MeasurementEnum.VisionRight), m.PatientID, m.EncounterID)
            pm.RecDate = enc.NotesDate
            pm.MeaDate = enc.NotesDate
            Add(pm)
        End If
        If Trim(m.VisionL) <> "" Then
            pm = New PatientMeasure(m.VisionL, GPCodes(MeasurementEnum.VisionLeft), m.PatientID, m.EncounterID)
            pm.RecDate = enc.NotesDate
            pm.MeaDate = enc.NotesDate
            Add(pm)
        End If
        If Trim(m.StrIschiara) <> "" Then
            pm = New PatientMeasure(m.StrIschiara, GPCodes(MeasurementEnum.Ischiara), m.PatientID, m.EncounterID)
            pm.RecDate = enc.NotesDate
            pm.MeaDate = enc.NotesDate
            Add(pm)
        End If
        If Trim(m.StrHDL) <> "" Then
            pm = New PatientMeasure(m.StrHDL, GPCodes(MeasurementEnum.HDL), m.PatientID, m.EncounterID)
            pm.RecDate = enc.NotesDate
            pm.MeaDate = enc.NotesDate
            Add(pm)
        End If
        If Trim(m.StrLDL) <> "" Then
            pm = New PatientMeasure(m.StrLDL, GPCodes(MeasurementEnum.LDL), m.PatientID, m.EncounterID)
            pm.RecDate = enc.NotesDate
            pm.MeaDate = enc.NotesDate
            Add(pm)
        End If
        If Trim(m.StrTG) <> "" Then
            pm = New PatientMeasure(m.StrTG, GPCodes(MeasurementEnum.TG), m.PatientID, m.EncounterID)
            pm.RecDate = enc.NotesDate
            pm.MeaDate = enc.NotesDate
            Add(pm)
        End If
        If Trim(m.StrBSL) <> "" Then
            ' The blood-sugar text is stored under the GTT code, and SetMeasurement maps GTT back
            ' to BSL.
            pm = New PatientMeasure(m.StrBSL, GPCodes(MeasurementEnum.GTT), m.PatientID, m.EncounterID)
            pm.RecDate = enc.NotesDate
            pm.MeaDate = enc.NotesDate
            Add(pm)
        End If
        If Trim(m.StrHeadCir) <> "" Then
            pm = New PatientMeasure(m.StrHeadCir, GPCodes(MeasurementEnum.HeadCir), m.PatientID, m.EncounterID)
            pm.RecDate = enc.NotesDate
            pm.MeaDate = enc.NotesDate
            Add(pm)
        End If
        If Trim(m.StrLength) <> "" Then
            pm = New PatientMeasure(m.StrLength, GPCodes(MeasurementEnum.Length), m.PatientID, m.EncounterID)
            pm.RecDate = enc.NotesDate
            pm.MeaDate = enc.NotesDate
            Add(pm)
        End If
        If Trim(m.StrTotalCholestrol) <> "" Then
            pm = New PatientMeasure(m.StrTotalCholestrol, GPCodes(MeasurementEnum.Cholestrol), m.PatientID, m.EncounterID)
            pm.RecDate = enc.NotesDate
            pm.MeaDate = enc.NotesDate
            Add(pm)
        End If
        If Trim(m.StrSodium) <> "" Then
            pm = New PatientMeasure(m.StrSodium, GPCodes(MeasurementEnum.Sodium), m.PatientID, m.EncounterID)
            pm.RecDate = enc.NotesDate
            pm.MeaDate = enc.NotesDate
            Add(pm)
        End If
        If Trim(m.StrPotassium) <> "" Then
            pm = New PatientMeasure(m.StrPotassium, GPCodes(MeasurementEnum.Potassium), m.PatientID, m.EncounterID)
            pm.RecDate = enc.NotesDate
            pm.MeaDate = enc.NotesDate
            Add(pm)
        End If
        If Trim(m.StrUrea) <> "" Then
            pm = New PatientMeasure(m.StrUrea, GPCodes(MeasurementEnum.Urea), m.PatientID, m.EncounterID)
            pm.RecDate = enc.NotesDate
            pm.MeaDate = enc.NotesDate
            Add(pm)
        End If
        If Trim(m.StrCreatinine) <> "" Then
            pm = New PatientMeasure(m.StrCreatinine, GPCodes(MeasurementEnum.Creatinine), m.PatientID, m.EncounterID)
            pm.RecDate = enc.NotesDate
            pm.MeaDate = enc.NotesDate
            Add(pm)
        End If
        If Trim(m.StrFructosamine) <> "" Then
            pm = New PatientMeasure(m.StrFructosamine, GPCodes(MeasurementEnum.FRUCTOSAMINE), m.PatientID, m.EncounterID)
            pm.RecDate = enc.NotesDate
            pm.MeaDate = enc.NotesDate
            Add(pm)
        End If
        If Trim(m.StrTSH) <> "" Then
            pm = New PatientMeasure(m.StrTSH, GPCodes(MeasurementEnum.TSH), m.PatientID, m.EncounterID)
            pm.RecDate = enc.NotesDate
            pm.MeaDate = enc.NotesDate
            Add(pm)
        End If
        If Trim(m.StrHbA1C) <> "" Then
            pm = New PatientMeasure(m.StrHbA1C, GPCodes(MeasurementEnum.HBA1C), m.PatientID, m.EncounterID)
            pm.RecDate = enc.NotesDate
            pm.MeaDate = enc.NotesDate
            Add(pm)
        End If
        If Trim(m.StrHomocysteine) <> "" Then
            pm = New PatientMeasure(m.StrHomocysteine, GPCodes(MeasurementEnum.HOMOCYSTEINE), m.PatientID, m.EncounterID)
            pm.RecDate = enc.NotesDate
            pm.MeaDate = enc.NotesDate
            Add(pm)
        End If
        If Trim(m.StreGFR) <> "" Then
            pm = New PatientMeasure(m.StreGFR, GPCodes(MeasurementEnum.EGFR), m.PatientID, m.EncounterID)
            pm.RecDate = enc.NotesDate
            pm.MeaDate = enc.NotesDate
            Add(pm)
        End If
        If Trim(m.StrNeckCir) <> "" Then
            pm = New PatientMeasure(m.StrNeckCir, GPCodes(MeasurementEnum.NeckCir), m.PatientID, m.EncounterID)
            pm.RecDate = enc.NotesDate
            pm.MeaDate = enc.NotesDate
            Add(pm)
        End If
        If Trim(m.StrUpperWaist) <> "" Then
            pm = New PatientMeasure(m.StrUpperWaist, GPCodes(MeasurementEnum.UpperWaist), m.PatientID, m.EncounterID)
            pm.RecDate = enc.NotesDate
            pm.MeaDate = enc.NotesDate
            Add(pm)
        End If
    End Sub

    ''' <summary>
    ''' Writes each item's numeric value onto m according to the item's measurement type. Items are
    ''' processed in list order, so when two items share a type (and posture, for BP), the later one
    ''' overwrites the earlier one.
    ''' </summary>
    Public Sub SetMeasurement(ByVal m As Measurement)
        Dim ht As Hashtable
        ht = MeasurementType.GetMeaEnumCode
        Dim pma As PatientMeasure
        Dim me1 As MeasurementEnum
        ' The loop only writes fields for the types it finds. Fields of m with no matching item
        ' keep whatever values they already had.
        For Each pma In Me
            me1 = MeasurementEnum.Undefined
            ' A GPCode of Nothing makes the Hashtable lookup throw, and the empty Catch leaves me1
            ' as Undefined. A code missing from the table returns Nothing, which converts to the
            ' enum's zero value instead.
            Try
                me1 = ht(pma.GPCode)
            Catch
            End Try
            ' Any type not listed below, including Undefined, falls through without touching m.
            Select Case me1
                Case MeasurementEnum.NeckCir
                    m.NeckCir = pma.ValNum1
                Case MeasurementEnum.UpperWaist
                    m.UpperWaist = pma.ValNum1
                Case MeasurementEnum.BP
                    ' SubType is compared in upper case, so "Supine", "supine" and "SUPINE" all
                    ' match. A BP item with any other SubType is ignored.
                    If UCase(pma.SubType) = "SUPINE" Then
                        ' If ValNum1 holds a fractional number, Convert.ToInt32 rounds it to the
                        ' nearest integer with ties to even, so 72.5 gives 72 and 73.5 gives 74. A
                        ' value outside the Int32 range throws OverflowException, which is not
                        ' caught here.
                        m.BPSysSupine = Convert.ToInt32(pma.ValNum1)
                        m.BPDiaSupine = Convert.ToInt32(pma.ValNum2)
                    ElseIf UCase(pma.SubType) = "SITTING" Then
                        m.BPSysSitting = Convert.ToInt32(pma.ValNum1)
                        m.BPDiaSitting = Convert.ToInt32(pma.ValNum2)
                    ElseIf UCase(pma.SubType) = "STANDING" Then
                        m.BPSysStanding = Convert.ToInt32(pma.ValNum1)
                        m.BPDiaStanding = Convert.ToInt32(pma.ValNum2)
                    End If
                Case MeasurementEnum.Pulse
                    m.Pulse = Convert.ToInt32(pma.ValNum1)
                    m.StrPulseIsReg = pma.Comment
                Case MeasurementEnum.Temperature
                    m.Temperature = pma.ValNum1
                Case MeasurementEnum.RR
                    m.RespiratoryRate = Convert.ToInt32(pma.ValNum1)
                Case MeasurementEnum.Height
                    m.Height = pma.ValNum1
                Case MeasurementEnum.Weight
                    m.Weight = pma.ValNum1
                ' An item with the ChestIns code is routed by its SubType, so an expiration
                ' reading stored under that code still reaches ChestExp. An item with the ChestExp
                ' code below always writes ChestExp.
                Case MeasurementEnum.ChestIns
                    If UCase(pma.SubType) = "INSPIRATION" Then
                        m.ChestIns = pma.ValNum1
                    ElseIf UCase(pma.SubType) = "EXPIRATION" Then
                        m.ChestExp = pma.ValNum1
                    End If
                Case MeasurementEnum.ChestExp
                    m.ChestExp = pma.ValNum1
                Case MeasurementEnum.Abdomen
                    m.Abdomen = pma.ValNum1
                Case MeasurementEnum.Hip
                    m.Hip = pma.ValNum1
                Case MeasurementEnum.Waist
                    m.Waist = pma.ValNum1
                Case MeasurementEnum.VisionRight
                    m.VisionR = pma.ValNum1
                Case MeasurementEnum.VisionLeft
                    m.VisionL = pma.ValNum1
                Case MeasurementEnum.Ischiara
                    m.Ischiara = Convert.ToInt32(pma.ValNum1)
                Case MeasurementEnum.HDL
                    m.HDL = pma.ValNum1
                Case MeasurementEnum.LDL
                    m.LDL = pma.ValNum1
                Case MeasurementEnum.GTT
                    m.BSL = pma.ValNum1
                Case MeasurementEnum.HeadCir
                    m.HeadCir = pma.ValNum1
                Case MeasurementEnum.Length
                    m.Length = pma.ValNum1
                Case MeasurementEnum.Sodium
                    m.Sodium = pma.ValNum1
                Case MeasurementEnum.Potassium
                    m.Potassium = pma.ValNum1
                Case MeasurementEnum.Urea
                    m.Urea = pma.ValNum1
                Case MeasurementEnum.Creatinine
                    m.Creatinine = pma.ValNum1
                Case MeasurementEnum.Cholestrol
                    m.TotalCholestrol = pma.ValNum1
                Case MeasurementEnum.TG
                    m.TG = pma.ValNum1
                Case MeasurementEnum.TSH
                    m.TSH = pma.ValNum1
                Case MeasurementEnum.HBA1C
                    m.HbA1C = pma.ValNum1
                Case MeasurementEnum.HOMOCYSTEINE
                    m.Homocysteine = pma.ValNum1
                Case MeasurementEnum.EGFR
                    m.eGFR = pma.ValNum1
                Case MeasurementEnum.FRUCTOSAMINE
                    m.Fructosamine = pma.ValNum1
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Removes every Nothing entry and every item whose SymptomGroup contains all the flag bits of
    ''' grp. Passing a grp of 0 removes every item, because any value And 0 equals 0.
    ''' </summary>
    Public Sub ClearByGroup(ByVal grp As SymptomGroup)
        Dim pm As PatientMeasure

        Dim idx As Integer = 0

        ' idx advances only when an item is kept. RemoveAt shifts the following items down, so the
        ' same index must be checked again after each removal, and List.Count is read fresh on
        ' every pass.
        While idx < List.Count
            pm = Item(idx)
            If pm Is Nothing Then
                List.RemoveAt(idx)
            Else
                ' Tests whether all the bits of grp are set. For example, with grp = 2, an item
                ' with group 6 gives 6 And 2 = 2 and is removed, while an item with group 4 gives
                ' 0 and is kept.
                If (pm.SymptomGroup And grp) = grp Then
                    List.RemoveAt(idx)
                Else
                    idx += 1
                End If
            End If
        End While
    End Sub
End Class
