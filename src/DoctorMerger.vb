' Finds one doctor's staff row for a merge and makes it the base merger's current record. GetData
' reads the id from the record ids, and getDoctor loads the staff table, falling back to the
' logged-in doctor. When no id is known, the user picks a row in a selection dialog before the
' first row is kept. mData and doctorId persist between calls until reset clears them.
Imports HWSCommon

Public Class DoctorMerger
    Inherits BaseMerger

    Private mData As DataTable
    ''' <summary>
    ''' -1 means no doctor chosen; GetData tests it with &lt; 0, while getDoctor's fallback also
    ''' treats 0 as unset.
    ''' </summary>
    Private doctorId As Integer = -1

    Sub New(ByVal fp As IFieldProvider)
        MyBase.New(fp)
    End Sub

    ''' <summary>
    ''' Leaves mDataRetrieved untouched, so GetData reloads only after DataRetrieved is set back to
    ''' False.
    ''' </summary>
    Public Sub reset()
        mData = Nothing
        doctorId = -1
    End Sub

    Protected Overloads Overrides Sub GetData(ByVal recids As RecordIDs, ByVal IsSuppress As Boolean)

        If Not DataRetrieved Then
            Dim rId As RecordID
            Dim frm As CustomControls.FrmSelect
            Dim fs As System.IO.Stream
            ' Address and doctor ids both land in doctorId, so with several present the last one
            ' in recids wins.
            For Each rId In recids
                If rId.RecordIDType = RecordIdType.AddressId Then
                    doctorId = rId.Value
                ElseIf rId.RecordIDType = RecordIdType.DoctorID Then
                    doctorId = rId.Value
                End If
            Next
            mData = getDoctor()

            ' A choice is needed only when no id is known; with IsSuppress the dialog is skipped
            ' but removeNonSelected still runs on the table.
            If doctorId < 0 AndAlso mData.Rows.Count > 0 Then

                If Not IsSuppress Then
                    fs = MdlCommon.GetFilestream(MdlCommon.GetPath(MdlCommon.Paths.Layouts) + "StaffLookup.gxl", System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read, 2, 500, False, False)
                    frm = New CustomControls.FrmSelect(fs, mData, "Please Select a Doctor", "Select Doctor")
                    MdlCommon.Theme.LoadColorSchemeInSingleForm(frm)
                    frm.ShowDialog()
                    frm.Dispose()
                    If Not fs Is Nothing Then
                        fs.Close()
                    End If
                End If


                removeNonSelected(mData)
            End If
            ' A kept row with STAFF_ID 12 and no prior id sets doctorId to 12; an empty table
            ' resets doctorId to -1 and leaves MyRec as it was.
            If mData.Rows.Count > 0 Then
                MyRec = mData.Rows(0)
                If doctorId < 0 Then
                    doctorId = MyRec.Item("STAFF_ID")
                End If
            Else
                doctorId = -1
            End If
        End If
        mDataRetrieved = True
    End Sub

    Protected Overrides Property DataRetrieved() As Boolean
        Get
            Return mDataRetrieved
        End Get
        Set(ByVal Value As Boolean)
            mDataRetrieved = Value
        End Set
    End Property

    Private Sub fetchRecord()
    End Sub

    Private Function getDoctor() As DataTable
        If doctorId <= 0 Then
            If Not modDeclare.mv_staff Is Nothing Then
                If modDeclare.mv_staff.IsDoctor Then
                    doctorId = modDeclare.mv_staff.ID
                End If
            End If
        End If
        Dim dt As DataTable

        If doctorId < 0 Then
            dt = StaffFactory.getStaffDT(-1)

        Else
            dt = StaffFactory.getStaffDT(doctorId)
        End If
        ' DTSelected is added before the table reaches the selection dialog and removeNonSelected.
        dt.Columns.Add(New DataColumn("DTSelected", GetType(Boolean)))
        dt.TableName = "STAFF"
        Return dt
    End Function


    Protected Overrides Property HasData() As Boolean
        Get
            Return Not (MyRec Is Nothing)
        End Get
        Set(ByVal Value As Boolean)

        End Set
    End Property


End Class
