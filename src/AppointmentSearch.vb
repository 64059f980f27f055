' Holds appointments in date and time order, both in one overall list and in a separate list for
' each StaffID, and hands them out in that order. add files each appointment under its StaffID,
' creating that staff list on first use, and also puts it in the main list. getNext removes the
' earliest appointment from both lists, while getNextforStaffID only looks at the first one for a
' staff member. Both lists sort with this class's Compare: ForDate first, then ToTime, then ID.
Imports HWSCommon

Public Class AppointmentSearch
    Implements System.Collections.IComparer
    ''' <summary>
    ''' Keyed by the Integer StaffID. Each value is a SortedList using Compare, with the appointment
    ''' as both key and value.
    ''' </summary>
    Private ht As Hashtable

    Private mainArray As SortedList


    ''' <summary>
    ''' Hashtable matches keys by type as well as value, so the key is looked up as the Integer
    ''' StaffID that add keys by.
    ''' </summary>
    Public Function getListbyStaffID(ByVal key As String) As SortedList
        Return ht(CInt(key))
    End Function

    Public Function getNext() As Appointment
        If mainArray.Count > 0 Then
            Dim app As Appointment
            app = mainArray.GetByIndex(0)
            mainArray.RemoveAt(0)
            Dim list As SortedList
            list = ht(app.StaffID)
            list.Remove(app)

            Return app
        Else
            Return Nothing
        End If
    End Function

    Public Function hasNext() As Boolean
        Return mainArray.Count <> 0
    End Function


    Public Function getNextforStaffID(ByVal id As Integer) As Appointment
        Dim list As SortedList
        list = ht.Item(id)
        If Not list Is Nothing Then
            If list.Count > 0 Then
                Return CType(list.GetByIndex(0), Appointment)
            End If
        End If
        Return Nothing
    End Function

    Public Sub New()
        mainArray = New SortedList(CType(Me, IComparer))
        ht = New Hashtable
    End Sub

    ''' <summary>
    ''' For a new StaffID, an empty list is added and the method calls itself once, which then takes
    ''' the first branch. Errors, such as a duplicate key when Compare returns 0, are traced and
    ''' swallowed, so that appointment is not added.
    ''' </summary>
    Public Overloads Sub add(ByVal app As Appointment)
        Try
            If Not ht Is Nothing Then
                If ht.ContainsKey(app.StaffID) Then
                    CType(ht.Item(app.StaffID), SortedList).Add(app, app)
                    mainArray.Add(app, app)
                Else
                    ht.Add(app.StaffID, New SortedList(CType(Me, IComparer)))
                    'try again
                    add(app)

                End If
            End If
        Catch Err As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, Err.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Appointments with equal ForDate, ToTime and ID compare as 0, and SortedList treats them as
    ''' the same key.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim app1 As Appointment = CType(x, Appointment)
        Dim app2 As Appointment = CType(y, Appointment)
        If app1.ForDate <> app2.ForDate Then
            If app1.ForDate < app2.ForDate Then
                Return -1
            Else
                Return 1
            End If
        Else
            If app1.ToTime <> app2.ToTime Then
                If app1.ToTime < app2.ToTime Then
                    Return -1
                Else
                    Return 1
                End If
            Else
                Return app1.ID - app2.ID
            End If

        End If

    End Function
End Class
