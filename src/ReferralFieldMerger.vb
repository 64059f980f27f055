' Fills referral fields in a template from the patient's last valid referral. The referral is
' looked up once, and mDBRead records that the lookup ran, so a patient with no referral is not
' queried again until reset. The field's DisplayName, compared in upper case, chooses the referral
' date, the referring doctor's name or the doctor's address. Any other name gives "".
Imports GPC.SMShared
Imports HWSCommon
Imports FirebirdSql.Data.FirebirdClient
Imports SearchObject
Imports Sql = FirebirdSql.Data.FirebirdClient.FbDataAdapter


Public Class ReferralFieldMerger
    Implements IComplexFieldMerger

    Private ref As Referral
    ''' <summary>
    ''' Needed because ref alone cannot tell "not yet looked up" from "looked up and none found".
    ''' </summary>
    Private mDBRead As Boolean

#Region " ReSet "

    Public Sub reset()
        ref = Nothing
        mDBRead = False
    End Sub

#End Region

    Sub New()
        mDBRead = False
    End Sub

#Region " Funtions "

    ''' <summary>
    ''' Does nothing once a lookup has run, even for a different patient ID, so reset must be called
    ''' between patients.
    ''' </summary>
    Public Sub getReffingDocDetails(ByVal Patid As Integer)

        If ref Is Nothing AndAlso Not mDBRead Then
            ref = ReferralDBLayer.GetLastValidReferralByPatientID(Patid, -1)
            mDBRead = True
        End If

    End Sub
    Public Function GetText(ByVal rec As Object, ByRef isRtf As Boolean, Optional ByVal merger As IFieldMerger = Nothing, Optional ByVal field As TemplateField = Nothing) As String Implements IComplexFieldMerger.GetText
        Dim strText As String
        Dim Patid As Integer
        isRtf = False
        strText = ""
        If Not rec Is Nothing Then

            ' A record with a null PATIENT_ID gives "" without any lookup.
            If Not rec.IsNull("PATIENT_ID") Then

                Patid = rec.Item("PATIENT_ID")
                getReffingDocDetails(Patid)
                If Not ref Is Nothing Then

                    Select Case UCase(field.DisplayName)
                        Case "REFERRAL DATE"
                            ' An unset date equals Nothing (the default date) and gives "".
                            If Not ref.ReferralIssueDt = Nothing Then
                                ' The escaped slashes keep a literal "/" whatever the culture's
                                ' date separator is, giving a two-digit day and month and a
                                ' four-digit year.
                                strText = ref.ReferralIssueDt.ToString("dd\/MM\/yyyy")
                            End If

                        Case "REFERRAL DOCTOR"
                            strText = ref.ReferralFromName
                        Case "REFERRAL DOCTOR ADDRESS"
                            ' When Address2 is empty, the trailing line break is removed by the
                            ' trims below.
                            strText = ref.Address1 & ControlChars.CrLf & ref.Address2

                    End Select
                End If
            End If
        End If
        strText = Trim(strText)
        ' After the general Trim, carriage returns, line feeds and spaces are stripped from the
        ' end, so an address ending in CrLf comes out as a single line.
        Return strText.TrimEnd(ControlChars.Cr, ControlChars.Lf, " "c)


    End Function

#End Region

End Class
