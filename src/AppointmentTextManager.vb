''' <summary>
''' Builds and parses the semicolon-delimited appointment text, laid out as "TITLE LAST, FIRST,
''' MIDDLE;STATUS;PROCEDURE", where the status field may be missing. The object-based getName
''' overloads and getText compose this text from an Appointment or Patient. The string-based getters
''' take it apart again: they split on ";" for fields and on "," for name parts, and they return
''' upper case. Title detection in getTitleLast reads the patient title pick list and PatientDBLayer
''' titles on each call. removeStatus, addStatus and replaceName rewrite one field and keep the
''' rest, and the width checks validate the parsed parts against the shared limits.
''' </summary>
Public Class AppointmentTextManager

    ''' <summary>
    ''' These are character limits used by checkWidths and checkProcedure on the parsed, upper-cased
    ''' parts. They are Shared, so every instance sees the same values.
    ''' </summary>
    Private Shared LASTNAME_WIDTH As Integer = 40
    Private Shared FIRSTNAME_WIDTH As Integer = 40
    Private Shared TITLE_WIDTH As Integer = 5
    Private Shared MIDDLEINITIAL_WIDTH As Integer = 30
    Private Shared PROCEDURE_WIDTH As Integer = 150

    ''' <summary>
    ''' When lmf is left False, the preferred name replaces the first name if it is set; passing
    ''' True always uses the first name.
    ''' </summary>
    Public Function getText(ByVal app As Appointment, Optional ByVal lmf As Boolean = False) As String
        Dim text As String = getName(app, Not lmf)

        text = text & ";" & app.Status.ToString
        text = text & ";" & app.Procedure
        Return text
    End Function

    ''' <summary>
    ''' Example: Title "Mr", LastName "Smith", FirstName "John" and a blank MiddleInitial give "MR
    ''' SMITH, JOHN".
    ''' </summary>
    Public Function getName(ByVal app As Appointment, Optional ByVal prefName As Boolean = False) As String
        Dim text As String = ""
        text = text & app.Title
        If Trim(text) <> "" Then
            text = text & " "
        End If
        text = text & app.LastName & ", "
        If prefName AndAlso Trim(app.PrefName) <> "" Then
            text = text & app.PrefName
        Else
            text = text & app.FirstName
        End If

        If Trim(app.MiddleInitial) <> "" Then
            text = text & ", " & app.MiddleInitial
        End If
        ' When title, names and initial are all blank, the text is only ", " (length 2), and that
        ' is reported as an empty name.
        If text.Length = 2 Then
            Return ""
        Else
            Return UCase(text.TrimEnd(","))
        End If
    End Function

    ''' <summary>
    ''' Unlike the Appointment overload, this one always writes both separators. All-blank fields
    ''' therefore leave ", , " (length 4), and trailing separators are trimmed, so "Smith", "John"
    ''' and "" give "SMITH, JOHN".
    ''' </summary>
    Public Function getName(ByVal patient As Patient) As String
        Dim text As String = ""
        text = text & patient.name.title
        If Trim(text) <> "" Then
            text = text & " "
        End If
        text = text & patient.name.lastName & ", " & patient.name.firstName & ", " & patient.name.middleInitial

        If text.Length = 4 Then
            Return ""
        Else
            Return UCase(text.TrimEnd(",", " "))
        End If
    End Function

    ''' <summary>
    ''' Returns everything before the first ";". With incTitle False, a leading recognised title is
    ''' cut off, so "DR SMITH, JOHN;ARRIVED" gives "SMITH, JOHN"; an unrecognised first word is
    ''' kept.
    ''' </summary>
    Public Function getName(ByVal str As String, Optional ByVal incTitle As Boolean = True) As String
        Dim a() As String
        Dim parts() As String

        Dim last As String = ""
        a = Split(str, ";")
        If a.Length >= 1 Then

            If incTitle = False Then

                parts = Split(Trim(a(0)), " ")
                ' getTitle is passed isonlyname True so the raw name field is parsed as it stands.
                If parts.Length > 1 AndAlso Trim(getTitle(a(0), True)) <> "" Then
                    ' The title is matched ignoring case, and only its length is used here. The
                    ' outer Trim then drops the space that followed it.
                    last = Trim(a(0)).Substring(Trim(getTitle(a(0), True)).Length)
                Else
                    If a.Length > 0 Then
                        last = Trim(a(0))
                    End If

                End If

            Else
                last = Trim(a(0))

            End If

        End If
        Return UCase(Trim(last.TrimEnd(",")))
    End Function

    Public Function getLastName(ByVal str As String, Optional ByVal title As String = Nothing) As String
        Return getTitleLast(str, "LAST", title)
    End Function

    ''' <summary>
    ''' Shared parser behind getLastName and getTitle; type selects "LAST" or "TITLE", and any other
    ''' value returns Nothing. The first word before the first comma counts as a title only when
    ''' another word follows it. It must also match, ignoring case and an optional trailing period,
    ''' a pick list entry, a database title or the caller's title.
    ''' </summary>
    Private Function getTitleLast(ByVal str As String, ByVal type As String, Optional ByVal title As String = Nothing, Optional ByVal isonlyname As Boolean = False)
        Dim a() As String
        Dim b() As String
        Dim confirmedTitle As String = ""
        Dim pItem As PickListItem
        Dim pList As PickList
        Dim c As String
        Dim titles As ArrayList = PatientDBLayer.GetTitles
        Dim found As Boolean
        ' Both title sources are loaded on every call, so each parse reads the pick list factory
        ' and PatientDBLayer.
        pList = PickListFactory.getInstance.getPickList(PickListType.PatientTitle)
        If Not isonlyname Then
            c = getName(str, True)
        Else
            c = str
        End If
        a = Split(c, ",")

        If a.Length > 0 Then

            ' The limit of 2 keeps multi-word surnames together, so "DR VAN DYKE" splits into "DR"
            ' and "VAN DYKE".
            b = Split(a(0), " ", 2)
            Dim titleStr As String
            If b.Length > 1 Then
                For Each pItem In pList
                    ' The None and Add New placeholder entries of the pick list are not treated as
                    ' titles.
                    If pItem.IsNone = False AndAlso pItem.IsAddNew = False Then
                        If StrComp(Trim(b(0)), pItem.Text, CompareMethod.Text) = 0 Or StrComp(Trim(b(0)), pItem.Text & ".", CompareMethod.Text) = 0 Then
                            found = True
                            confirmedTitle = UCase(Trim(b(0)))
                        End If
                    End If

                Next
                ' Database titles are searched only when the pick list gave no match.
                If Not found Then
                    For Each titleStr In titles
                        If StrComp(Trim(b(0)), titleStr, CompareMethod.Text) = 0 Or StrComp(Trim(b(0)), titleStr & ".", CompareMethod.Text) = 0 Then
                            found = True
                            confirmedTitle = UCase(Trim(b(0)))
                        End If
                    Next

                End If

                ' And binds tighter than Or here, so the period-suffixed comparison runs even when
                ' title is Nothing.
                If Not title Is Nothing AndAlso StrComp(Trim(b(0)), title, CompareMethod.Text) = 0 Or StrComp(Trim(b(0)), title & ".", CompareMethod.Text) = 0 Then
                    found = True
                    confirmedTitle = UCase(Trim(b(0)))
                End If
            End If

            ' Example: "DR SMITH, JOHN" gives LAST "SMITH" and TITLE "DR". When the first word of
            ' "VAN DYKE, JO" matches no title, LAST is "VAN DYKE" and TITLE is "".
            If type = "LAST" Then
                If found Then
                    Return UCase(Trim(b(1)))
                Else
                    Return UCase(Trim(a(0)))
                End If
            ElseIf type = "TITLE" Then
                Return UCase(confirmedTitle)
            End If
        Else

            Return ""
        End If

    End Function

    ''' <summary>
    ''' The first name is the second comma-separated piece of the name field, so a name with no
    ''' comma yields "".
    ''' </summary>
    Public Function getFirstName(ByVal str As String) As String
        Dim c As String
        Dim a() As String


        c = getName(str, True)
        a = Split(c, ",")
        If a.Length > 1 Then
            Return UCase(Trim(a(1)))
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' The middle name is the third comma-separated piece; with fewer pieces it is "".
    ''' </summary>
    Public Function getMiddleName(ByVal str As String) As String
        Dim c As String
        Dim a() As String

        c = getName(str, True)
        a = Split(c, ",")
        If a.Length > 2 Then
            Return UCase(Trim(a(2)))
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Returns the second field as it stands, without checking it against known statuses, and
    ''' returns Nothing rather than "" when there is no ";".
    ''' </summary>
    Public Function getStatus(ByVal str As String) As String
        Dim a() As String

        a = Split(str, ";")
        If a.Length > 1 Then
            Return UCase(Trim(a(1)))
        Else
            Return Nothing
        End If

    End Function

    Public Function getTitle(ByVal str As String, Optional ByVal isonlyname As Boolean = False) As String


        Return getTitleLast(str, "TITLE", , isonlyname)
    End Function

    ''' <summary>
    ''' The procedure is every field after the status, or after the name when hasStatus finds no
    ''' known status in the second field. Later fields are rejoined, so "SMITH,
    ''' JOHN;ARRIVED;X-RAY;CHEST" gives "X-RAY;CHEST".
    ''' </summary>
    Public Function getProcedure(ByVal str As String) As String

        Dim a() As String
        Dim x As Integer
        Dim result As String = ""
        Dim hasstatusinfo As Boolean
        Dim offset As Integer
        hasstatusinfo = hasStatus(str)
        If hasstatusinfo Then
            offset = 3
        Else
            offset = 2
        End If
        x = offset - 1
        a = Split(str, ";")
        ' With fewer fields than offset, the result stays empty.
        If a.Length >= offset Then
            Do While x < a.Length
                result = result & a(x) & ";"
                x = x + 1
            Loop
        End If
        If Len(result) > 0 Then
            ' Strips the separator appended after the last field, along with empty fields at
            ' either end.
            result = result.TrimStart(";", " ").TrimEnd(";", " ")
        End If
        System.Diagnostics.Debug.WriteLine(result)
        Return UCase(result)
    End Function

    ''' <summary>
    ''' Compares last, first and middle names ignoring case; title, status and procedure are not
    ''' compared. The Boolean goes out through a String return type, so callers receive "True" or
    ''' "False".
    ''' </summary>
    Public Function hasNameChanged(ByVal str1 As String, ByVal str2 As String) As String
        Dim result As Boolean = False

        If StrComp(getLastName(str1), getLastName(str2), CompareMethod.Text) <> 0 Then
            result = True
        End If
        If StrComp(getFirstName(str1), getFirstName(str2), CompareMethod.Text) <> 0 Then
            result = True
        End If

        If StrComp(getMiddleName(str1), getMiddleName(str2), CompareMethod.Text) <> 0 Then
            result = True
        End If

        Return result

    End Function
    ''' <summary>
    ''' Same comparison, but with the appointment's stored name fields on one side.
    ''' </summary>
    Public Function hasNameChanged(ByVal app As Appointment, ByVal str2 As String) As String
        Dim result As Boolean = False

        If StrComp(app.LastName, getLastName(str2), CompareMethod.Text) <> 0 Then
            result = True
        End If
        If StrComp(app.FirstName, getFirstName(str2), CompareMethod.Text) <> 0 Then
            result = True
        End If

        If StrComp(app.MiddleInitial, getMiddleName(str2), CompareMethod.Text) <> 0 Then
            result = True
        End If

        Return result

    End Function

    ''' <summary>
    ''' Example: name "DOE, JANE" with "SMITH, JOHN;ARRIVED;X-RAY" gives "DOE, JANE;ARRIVED;X-RAY".
    ''' A str without ";" gives only "DOE, JANE;".
    ''' </summary>
    Public Function replaceName(ByVal name As String, ByVal str As String) As String
        Dim result As String = ""
        Dim a() As String
        a = Split(str, ";")

        result = result & name & ";"
        If a.Length > 1 Then
            If a(0).Length + 1 < str.Length Then
                result = result & str.Substring(a(0).Length + 1)
            End If
        End If

        Return UCase(result)

    End Function

    ''' <summary>
    ''' Only the second field is tested, against each status Name in the AppointmentStatuss
    ''' collection, ignoring case.
    ''' </summary>
    Private Function hasStatus(ByVal str As String) As Boolean
        Dim as1 As AppointmentStatus
        Dim a() As String
        Dim result As Boolean = False
        Dim offset As Integer = 1
        Dim ass As AppointmentStatuss = AppointmentStatuss.getInstance
        a = Split(str, ";")
        If a.Length > 1 Then
            For Each as1 In ass
                If UCase(a(offset)) = UCase(as1.Name) Then
                    result = True
                End If
            Next
        End If
        Return result

    End Function

    ''' <summary>
    ''' Drops every field, in any position, that equals one of the listed status words ignoring
    ''' case. A name or procedure field spelled exactly like a status is removed as well.
    ''' </summary>
    Public Function removeStatus(ByVal str As String) As String
        Dim a() As String
        Dim x As Integer
        Dim result As String
        Dim skipflag As Boolean = False
        a = Split(str, ";")
        If a.Length > 0 Then
            Do While x < a.Length
                skipflag = False
                Select Case UCase(a(x))
                    Case "NONE"
                        skipflag = True
                    Case "CALLBACK"
                        skipflag = True
                    Case "DELAYED"
                        skipflag = True
                    Case "ARRIVED"
                        skipflag = True
                    Case "FINISHED"
                        skipflag = True
                    Case "HELD"
                        skipflag = True
                    Case "BILLED"
                        skipflag = True
                    Case "RECEIPTED"
                        skipflag = True
                    Case "INPROGRESS"
                        skipflag = True
                    Case "MOBL CONFIRMED"
                        skipflag = True
                    Case "DONT SMS"
                        skipflag = True
                End Select

                If skipflag = False Then
                    result = result & a(x) & ";"
                End If
                x = x + 1
            Loop
        End If
        ' The trailing ";" is trimmed only when there were at least three fields. "SMITH,
        ' JOHN;ARRIVED;X-RAY" becomes "SMITH, JOHN;X-RAY", but "SMITH, JOHN;ARRIVED" becomes
        ' "SMITH, JOHN;".
        If x > 2 Then
            result = result.TrimEnd(";")
        End If
        Return UCase(result)
    End Function

    ''' <summary>
    ''' Inserts the status right after the name field. For example, "SMITH, JOHN;X-RAY" with a
    ''' status whose ToString is Arrived gives "SMITH, JOHN;ARRIVED;X-RAY".
    ''' </summary>
    Public Function addStatus(ByVal str As String, ByVal app As Appointment) As String
        Dim a() As String
        Dim x As Integer
        Dim result As String
        a = Split(str, ";")
        If a.Length > 0 Then
            Do While x < a.Length
                result = result & a(x) & ";"
                If x = 0 Then
                    result = result & app.Status.ToString & ";"
                End If
                x = x + 1
            Loop
        Else
            result = ";" & app.Status.ToString & ";"
        End If
        ' Removes the final ";" added by the loop. With a single field the separator stays, giving
        ' "NAME;STATUS;".
        If a.Length >= 2 Then
            result = result.Substring(0, Len(result) - 1)
        End If
        Return UCase(result)
    End Function


    ''' <summary>
    ''' Collects one message per over-long part, each ending in Chr(13) except the procedure
    ''' message. An empty result means every part fits.
    ''' </summary>
    Public Function checkWidths(ByVal str As String)
        Dim result As String = ""
        Dim temp As String = ""

        temp = getLastName(str)
        If Len(temp) > LASTNAME_WIDTH Then
            result = result & "Lastname Cannot Be More Than " & LASTNAME_WIDTH & " Characters" & Chr(13)
        End If
        temp = getFirstName(str)
        If Len(temp) > FIRSTNAME_WIDTH Then
            result = result & "Firstname Cannot Be More Than " & FIRSTNAME_WIDTH & " Characters" & Chr(13)
        End If
        temp = getTitle(str)
        If Len(temp) > TITLE_WIDTH Then
            result = result & "Title Cannot Be More Than " & TITLE_WIDTH & " Characters" & Chr(13)
        End If
        temp = getMiddleName(str)
        If Len(temp) > MIDDLEINITIAL_WIDTH Then
            result = result & "Middle initial Cannot Be More Than " & MIDDLEINITIAL_WIDTH & " Characters" & Chr(13)
        End If
        ' Status words are removed first so getProcedure counts only procedure text, even when the
        ' status field isn't among the known status names.
        temp = getProcedure(removeStatus(str))
        If Len(temp) > PROCEDURE_WIDTH Then
            result = result & "Procedure Cannot Be More Than " & PROCEDURE_WIDTH & " Characters"
        End If
        Return result
    End Function

    Public Function checkProcedure(ByVal str As String) As String
        Dim result As String = ""
        Dim temp As String = ""

        result = ""
        temp = getProcedure(removeStatus(str))
        If Len(temp) > PROCEDURE_WIDTH Then
            result = "Procedure Cannot Be More Than " & PROCEDURE_WIDTH & " Characters"
        End If
        Return result
    End Function

    ''' <summary>
    ''' Each part is parsed separately from the full string, so title and last name each rerun
    ''' getTitleLast with its pick list and database lookups.
    ''' </summary>
    Public Function getNameFromString(ByVal str As String) As Name
        Dim result As New Name

        result.title = getTitle(str)
        result.lastName = getLastName(str)
        result.firstName = getFirstName(str)
        result.middleInitial = getMiddleName(str)

        Return result


    End Function

End Class
