''' <summary>
''' Keeps one shared instance of each field provider, keyed by its UniqueName and created on the
''' first read of Providers.
''' </summary>
Public Class FieldProviderManager
    Private Shared mProviders As Hashtable

    Public Shared ReadOnly Property Providers() As Hashtable
        Get
            If mProviders Is Nothing Then
                loadFieldProvidrers()

            End If
            Return mProviders
        End Get

    End Property
    ''' <summary>
    ''' Builds a new table on every call and registers twelve providers. Each constructor loads its
    ''' own fields, so the field tables are filled here. Hashtable.Add throws on a repeated unique
    ''' name, so no two providers may share one.
    ''' </summary>
    Public Shared Sub loadFieldProvidrers()
        Dim fp As IFieldProvider
        fp = New PatientProvider
        mProviders = New Hashtable()
        mProviders.Add(fp.UniqueName, fp)

        fp = New AddresseeProvider
        mProviders.Add(fp.UniqueName, fp)

        fp = New DoctorProvider
        mProviders.Add(fp.UniqueName, fp)

        fp = New SummaryProvider
        mProviders.Add(fp.UniqueName, fp)
        fp = New UserDefinedFieldProvider
        mProviders.Add(fp.UniqueName, fp)
        fp = New ClinicalDetailsProvider
        mProviders.Add(fp.UniqueName, fp)
        fp = New MiscellaneousProvider
        mProviders.Add(fp.UniqueName, fp)
        fp = New PracticeProvider
        mProviders.Add(fp.UniqueName, fp)
        fp = New FamilyHeadProvider
        mProviders.Add(fp.UniqueName, fp)
        fp = New MailMergeProvider
        mProviders.Add(fp.UniqueName, fp)
        fp = New AppointmentProvider
        mProviders.Add(fp.UniqueName, fp)
        fp = New ImmunProvider
        mProviders.Add(fp.UniqueName, fp)
    End Sub
End Class
