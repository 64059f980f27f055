''' <summary>
''' A patient's prescriptions as PrescriptionDBLayer.GetByPatientID reads them.
''' </summary>
Public Class Prescriptions
    Inherits HWSCommon.BindingListAdapter

    Default Public ReadOnly Property Item(ByVal index As Integer) As Prescription
        Get
            Return CType(List.Item(index), Prescription)
        End Get
    End Property

    ''' <summary>
    ''' The new Prescription gets no PrescType here; it keeps whatever default the Prescription
    ''' class gives it.
    ''' </summary>
    Public Overrides Function AddNew() As Object
        Dim p As New Prescription
        List.Add(p)
        Return p
    End Function
End Class
''' <summary>
''' Files prescription items into prescriptions grouped by PrescType, at most Max items each, or one
''' item for Authority and S8, and pushes shared header values onto every prescription in the
''' session.
''' </summary>
Public Class PrescriptionSession
    Private mListOfPrescriptions As New ArrayList

    ''' <summary>
    ''' Returns the live list itself, so callers see and can change the same prescriptions AddItem
    ''' fills.
    ''' </summary>
    ReadOnly Property ListOfPrescriptions() As ArrayList
        Get
            Return mListOfPrescriptions
        End Get
    End Property

    ''' <summary>
    ''' The checks run in order, so Authority wins over S8, S8 over PBS, and PBS over RPBS. AddItem
    ''' compares the result with the PrescType of the item's current prescription and files the item
    ''' under it.
    ''' </summary>
    Private Function GetPrescType(ByVal item As PrescriptionItem) As PrescriptionTypes
        If (item.PBSType And PrescriptionItemPBSType.Authority) = PrescriptionItemPBSType.Authority Then
            Return PrescriptionTypes.Authority
        End If
        If item.IsS8 Then
            Return PrescriptionTypes.S8
        End If

        If (item.PBSType And PrescriptionItemPBSType.PBS) = PrescriptionItemPBSType.PBS Then
            Return PrescriptionTypes.PBS
        End If
        If (item.PBSType And PrescriptionItemPBSType.RPBS) = PrescriptionItemPBSType.RPBS Then
            Return PrescriptionTypes.RPBS
        End If
        Return PrescriptionTypes.Normal
    End Function
    ''' <summary>
    ''' Linear search that returns the first prescription holding the item, or Nothing when no
    ''' prescription in the session holds it.
    ''' </summary>
    Private Function GetPrescription(ByVal item As PrescriptionItem) As Prescription
        Dim prsc As Prescription
        For Each prsc In mListOfPrescriptions
            If prsc.PrescriptionItems.Contains(item) Then
                Return prsc
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' An item not filed in any prescription is ignored; otherwise Remove decides by IsNew whether
    ''' it is recorded as deleted.
    ''' </summary>
    Public Sub Delete(ByVal item As PrescriptionItem)
        Dim prsc As Prescription = GetPrescription(item)
        If prsc Is Nothing Then Exit Sub
        prsc.PrescriptionItems.Remove(item)


    End Sub
    ''' <summary>
    ''' The default of 3 applies to PBS, RPBS and Normal prescriptions. Changing it affects only
    ''' later AddItem calls; prescriptions already over a lowered limit are not split.
    ''' </summary>
    Private mMax As Integer = 3
    Property Max() As Integer
        Get
            Return mMax
        End Get
        Set(ByVal Value As Integer)
            mMax = Value
        End Set
    End Property

    ''' <summary>
    ''' Call this both for new items and after an existing item's PBS or S8 settings change. A filed
    ''' item whose type still matches its prescription stays put; otherwise it is moved to a
    ''' prescription of the right type.
    ''' </summary>
    Public Sub AddItem(ByVal item As PrescriptionItem)

        Dim prsc As Prescription = GetPrescription(item)
        Dim PBSType As PrescriptionTypes
        Dim maxItems As Integer
        Dim newPrscType As PrescriptionTypes

        If Not prsc Is Nothing Then
            PBSType = GetPrescType(item)

            If PBSType = prsc.PrescType Then
                'no problems
                Exit Sub
            End If
            ' the doctor has changed the prescription
            ' remove from prescriptionlist
            Dim newItem As PrescriptionItem
            ' The clone is taken before makeNew, so the copy recorded in ItemsDeleted keeps the
            ' item as it was before being made new, while the item itself is refiled as a new one.
            newItem = item.Clone
            prsc.PrescriptionItems.RemoveNoDelete(item)
            item.makeNew()
            prsc.PrescriptionItems.ItemsDeleted.Add(newItem)

        End If
        maxItems = Me.Max ' max items in each prescription
        'a new item that has to be added to the prescriptionlist
        newPrscType = GetPrescType(item)
        ' Authority and S8 items each get a prescription of their own, whatever Max is.
        If newPrscType = PrescriptionTypes.Authority OrElse newPrscType = PrescriptionTypes.S8 Then
            maxItems = 1
        End If

        Dim newprsc As Prescription

        ' Picks the first prescription of the same type with room. For example, with Max 3 and PBS
        ' prescriptions holding 3 and 2 items, the second is chosen; if both held 3, a new one is
        ' appended.
        For Each prsc In mListOfPrescriptions
            If prsc.PrescType = newPrscType Then

                If maxItems > prsc.PrescriptionItems.Count Then ' max can change dynamically
                    newprsc = prsc
                    Exit For
                End If
            End If
        Next
        If newprsc Is Nothing Then
            ' A prescription created here gets only its PrescType. The patient, doctor, date and
            ' other header setters touch only prescriptions already in the list, so they must be
            ' called again after AddItem adds one.
            newprsc = New Prescription
            newprsc.PrescType = newPrscType
            mListOfPrescriptions.Add(newprsc)
        End If
        newprsc.PrescriptionItems.Add(item)
        item.Parent = newprsc

    End Sub

    ''' <summary>
    ''' MiddleInitial is copied into PatientMiddleName.
    ''' </summary>
    Public Sub copyPatientDetails(ByVal mvarPatient As Patient)
        Dim prsc As Prescription
        For Each prsc In mListOfPrescriptions
            prsc.PatientTitle = mvarPatient.Title
            prsc.PatientFirstName = mvarPatient.FirstName
            prsc.PatientLastName = mvarPatient.LastName
            prsc.PatientMiddleName = mvarPatient.MiddleInitial
        Next
    End Sub

    Public Sub SetAppointmentID(ByVal id As Integer)
        Dim prsc As Prescription
        For Each prsc In mListOfPrescriptions
            prsc.AppointmentID = id
        Next
    End Sub
    Public Sub SetPatientID(ByVal id As Integer)
        Dim prsc As Prescription
        For Each prsc In mListOfPrescriptions
            prsc.PatientID = id
        Next
    End Sub
    Public Sub SetDoctorID(ByVal id As Integer, ByVal code As String)
        Dim prsc As Prescription
        For Each prsc In mListOfPrescriptions
            prsc.DoctorID = id
            prsc.PrescribedByCode = code
        Next
    End Sub
    Public Sub SetPrescriberNo(ByVal no As String)
        Dim prsc As Prescription
        For Each prsc In mListOfPrescriptions
            prsc.PrescriberNo = no
        Next
    End Sub

    Public Sub SetPrescriptionDate(ByVal dt As Date)
        Dim prsc As Prescription
        For Each prsc In mListOfPrescriptions
            prsc.PrescriptionDate = dt
        Next
    End Sub
    Public Sub SetBrandSubsAllowed(ByVal allow As Boolean)
        Dim prsc As Prescription
        For Each prsc In mListOfPrescriptions
            prsc.BrandSubsAllowed = allow
        Next
    End Sub
    ''' <summary>
    ''' Sums the item counts across all prescriptions; an empty session gives 0.
    ''' </summary>
    Public Function ItemCount() As Integer
        Dim t As Integer = 0
        ItemCount = 0
        Dim prsc As Prescription
        For Each prsc In mListOfPrescriptions
            t = t + prsc.PrescriptionItems.Count
        Next
        Return t
    End Function
End Class
