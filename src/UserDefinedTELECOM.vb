Option Strict On
Imports HWSCommon

''' <summary>
''' Holds one telecom code entry on top of DataObject. Each setter marks the object dirty only when
''' the new value differs from the current one.
''' </summary>
Public Class TeleCom
    Inherits DataObject


#Region " Variable Declarations "

    Private mv_bv_CodeCategory As Nullable(Of Integer)
    Private mv_s_Description As String
    Private mv_bv_TableKey As Nullable(Of Integer)
    Private mv_s_TelecomCode As String

#End Region

#Region " Constructor "

    Sub New()
    End Sub

    ''' <summary>
    ''' Passes the id to DataObject's constructor. The parameterless constructor leaves the id to
    ''' the base class's defaults.
    ''' </summary>
    Sub New(ByVal id As Integer)
        MyBase.New(id)
    End Sub

#End Region

#Region " Properties "
    Public Property CodeCategory() As Nullable(Of Integer)
        Get
            Return mv_bv_CodeCategory
        End Get
        Set(ByVal value As Nullable(Of Integer))
            ' Nullable.Equals treats two Nothing values as equal and Nothing against a value as
            ' different, so assigning Nothing again does not mark the object dirty.
            If Not Nullable.Equals(mv_bv_CodeCategory, value) Then
                mv_bv_CodeCategory = value
                setDirty()
            End If
        End Set
    End Property

    Public Property Description() As String
        Get
            Return mv_s_Description
        End Get
        Set(ByVal value As String)
            ' VB string comparison treats Nothing as equal to an empty string, so changing between
            ' them does not mark the object dirty.
            If mv_s_Description <> value Then
                mv_s_Description = value
                setDirty()
            End If
        End Set
    End Property

    Public Property TableKey() As Nullable(Of Integer)
        Get
            Return mv_bv_TableKey
        End Get
        Set(ByVal value As Nullable(Of Integer))
            If Not Nullable.Equals(mv_bv_TableKey, value) Then
                mv_bv_TableKey = value
                setDirty()
            End If
        End Set
    End Property

    Public Property TelecomCode() As String
        Get
            Return mv_s_TelecomCode
        End Get
        Set(ByVal value As String)
            If mv_s_TelecomCode <> value Then
                mv_s_TelecomCode = value
                setDirty()
            End If
        End Set
    End Property

#End Region

End Class

Public Class TeleComs
    Inherits System.Collections.ObjectModel.Collection(Of TeleCom)

    Private mv_i_LogonID As Integer

    Public Sub New()
        mv_i_LogonID = 0
    End Sub

    ''' <summary>
    ''' Appends every element of another collection. The same TeleCom objects are added, not copies.
    ''' </summary>
    Public Overloads Sub Add(ByVal TeleComCol As TeleComs)

        For Each l_obj_Telecom As TeleCom In TeleComCol
            Add(l_obj_Telecom)
        Next

    End Sub

    ''' <summary>
    ''' Builds a new collection of new TeleCom objects with the four values copied across. The id is
    ''' not carried over, and because values go through the setters, the copies may be marked dirty.
    ''' </summary>
    Public Function CopyTo() As TeleComs

        Dim l_tcs_TeleComs As New TeleComs

        For Each l_obj_Telecom As TeleCom In Me

            Dim newTelecom As New TeleCom

            newTelecom.CodeCategory = l_obj_Telecom.CodeCategory
            newTelecom.Description = l_obj_Telecom.Description
            newTelecom.TableKey = l_obj_Telecom.TableKey
            newTelecom.TelecomCode = l_obj_Telecom.TelecomCode

            l_tcs_TeleComs.Add(newTelecom)

        Next

        Return l_tcs_TeleComs
    End Function

End Class
