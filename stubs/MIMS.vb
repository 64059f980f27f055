' Stands in for the MIMS drug-database API (MIMS.Abbreviated and its Interfaces, FT and Collections
' namespaces), a third-party component that no package registry serves. Only the types and members the
' library calls. The interfaces are the shapes the library's own products (MIMSOwnRx, MIMSOwnRxDBLayer)
' implement; the FT layers answer from the program's own Firebird database (the MIMS_* tables the
' library writes), through the connection string the program hands to FTLayer.ConnectionString.
Imports FirebirdSql.Data.FirebirdClient

Namespace MIMS.Abbreviated

    ''' <summary>
    ''' Where a preset product comes from. The library's own products are OwnRx.
    ''' </summary>
    Public Enum PSType
        OwnRx = 1
    End Enum

    ''' <summary>
    ''' One pack of a product, named by its three codes.
    ''' </summary>
    Public Class PackSize
        Public Property ProductCode As Integer
        Public Property FormulationCode As Integer
        Public Property PackSizeCode As Integer

        Public Sub New()
        End Sub

        Public Sub New(ByVal productCode As Integer, ByVal formulationCode As Integer, ByVal packSizeCode As Integer)
            Me.ProductCode = productCode
            Me.FormulationCode = formulationCode
            Me.PackSizeCode = packSizeCode
        End Sub
    End Class

    ''' <summary>
    ''' A substance class a product is filed under: its reference and name.
    ''' </summary>
    Public Class SubstanceClass
        Public Property Reference As String
        Public Property Name As String
    End Class

    ''' <summary>
    ''' A therapeutic class: its code and name.
    ''' </summary>
    Public Class TherapeuticClass
        Public Property ClassCode As Integer
        Public Property ClassName As String
    End Class

End Namespace

Namespace MIMS.Abbreviated.Collections

    Public Class TherapeuticClasses
        Inherits CollectionBase

        Public Sub Add(ByVal item As MIMS.Abbreviated.TherapeuticClass)
            List.Add(item)
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As MIMS.Abbreviated.TherapeuticClass
            Get
                Return CType(List(index), MIMS.Abbreviated.TherapeuticClass)
            End Get
        End Property
    End Class

End Namespace

Namespace MIMS.Abbreviated.Interfaces

    Public Interface IRef
        ReadOnly Property Name() As String
    End Interface

    Public Interface IDrugType
        Property ControlledDrug() As Boolean
    End Interface

    ''' <summary>
    ''' A product preset for prescribing, as the library's own products implement it.
    ''' </summary>
    Public Interface IPresetProduct
        Inherits IRef, IDrugType
        Property ActiveIngredient() As String
        Property ActiveUnits() As String
        Property Brand() As String
        Property BrandPremiumPrice() As String
        Property BrandSubstitutionPermitted() As Boolean
        Property DosageInfo() As String
        Property FormulationCode() As Integer
        Property FormulationType() As String
        Property IncludesDangerousDrugFee() As Boolean
        Property IncludesDispensingFee() As Boolean
        Property IncludesS3RFee() As Boolean
        ReadOnly Property IsAuthority() As Boolean
        ReadOnly Property IsPBS() As Boolean
        Property IsPresOnly() As Boolean
        ReadOnly Property IsRPBS() As Boolean
        ReadOnly Property IsUserDefined() As Boolean
        Property MiscInfo() As String
        Property MoleculeName() As String
        Property NoOfPacks() As Integer
        ReadOnly Property NoOfPacksStr() As String
        Property PackSizeCode() As Integer
        Property PackSort() As Integer
        Property PBSAuthorityCode() As Integer
        Property PBSCode() As String
        Property PBSPrice() As String
        Property PBSRepeatsAllowed() As Integer
        ReadOnly Property PBSRepeatsAllowedStr() As String
        Property PBSRestrictedCode() As Integer
        Property PBSStatus() As String
        Property PerVolume() As String
        ReadOnly Property PerVolumeStr() As String
        Property PerVolumeUnits() As String
        Property PregnancyCategory() As String
        Property Price() As String
        Property ProductCode() As Integer
        Property ProductName() As String
        Property PSType() As MIMS.Abbreviated.PSType
        ReadOnly Property Quantity() As String
        Property Reference() As String
        Property Rx() As String
        Property Section100AuthorityCode() As Integer
        Property SolventInfo() As String
        Property SpecialContribution() As String
        Property SportCode() As String
        ReadOnly Property Strength() As String
        Property TherapeuticGroupPremiumCode() As Integer
        Property TherapeuticGroupPremiumPrice() As String
        Property UnitsPerPack() As Integer
        ReadOnly Property UnitsPerPackStr() As String
        Property UnitVolume() As String
        ReadOnly Property UnitVolumeStr() As String
        Property UnitVolumeUnits() As String
        Property UserID() As Integer
        ReadOnly Property AuthorityIndication() As String
        ReadOnly Property StreamLineAuthorityIndications() As System.Collections.IList
        ReadOnly Property IsStreamlinedAuthority() As Boolean
        Property PBSManufactureCode() As String
        Property RouteAdministration() As String
    End Interface

    Public Interface IPackSize
        Inherits IPresetProduct
        Property AMTMPP() As String
        Property AMTTPP() As String
    End Interface

    ''' <summary>
    ''' A source of products for the prescribing search (the library's own products implement it).
    ''' </summary>
    Public Interface IPackSizeProvider
        Sub FavByStaff(ByVal staffId As Integer, ByVal data As IList)
        Sub SearchByName(ByVal name As String, ByVal excludeOTC As Boolean, ByVal data As IList)
    End Interface

End Namespace

Namespace MIMS.Abbreviated.FT

    ''' <summary>
    ''' Base of the FT layers: the connection to the program's database. With no connection string
    ''' set, the layers find nothing.
    ''' </summary>
    Public MustInherit Class FTLayer
        Public Shared Property ConnectionString As String

        ''' <summary>
        ''' Runs a query with its parameters and hands each row to read. Returns False when no
        ''' connection string is set.
        ''' </summary>
        Protected Shared Function Query(ByVal sql As String, ByVal read As Action(Of IDataRecord), ByVal ParamArray params() As FbParameter) As Boolean
            If Trim(ConnectionString) = "" Then Return False
            Using conn As New FbConnection(ConnectionString)
                conn.Open()
                Using cmd As New FbCommand(sql, conn)
                    For Each p As FbParameter In params
                        cmd.Parameters.Add(p)
                    Next
                    Using rd As FbDataReader = cmd.ExecuteReader()
                        While rd.Read()
                            read(rd)
                        End While
                    End Using
                End Using
            End Using
            Return True
        End Function
    End Class

    ''' <summary>
    ''' A product reference found by a search.
    ''' </summary>
    Public Class Ref
        Public Property Ref As String

        Public Sub New(ByVal reference As String)
            Me.Ref = reference
        End Sub
    End Class

    Public Class PackSizeFTLayer
        Inherits FTLayer

        ''' <summary>
        ''' The reference recorded for the pack with these codes on a current medication or a
        ''' prescription item; "" when none holds one.
        ''' </summary>
        Public Function GetReferenceByCode(ByVal productCode As Integer, ByVal formulationCode As Integer, ByVal packSizeCode As Integer) As String
            Dim ref As String = ""
            Dim sql As String = "select MIMS_CUR_MED_REF from MIMS_CURRENT_MEDICATION where MIMS_PRODUCT_CODE = @P and MIMS_FORMULATION_CODE = @F and MIMS_PS_CODE = @S and MIMS_CUR_MED_REF is not null and MIMS_CUR_MED_REF <> '' " & _
                                "union select MIMS_PR_ITEM_REF from MIMS_PRESCR_ITEM where MIMS_PRODUCT_CODE = @P and MIMS_FORMULATION_CODE = @F and MIMS_PS_CODE = @S and MIMS_PR_ITEM_REF is not null and MIMS_PR_ITEM_REF <> ''"
            Query(sql, Sub(r) If ref = "" Then ref = Trim(r(0).ToString()), _
                  New FbParameter("@P", productCode), New FbParameter("@F", formulationCode), New FbParameter("@S", packSizeCode))
            Return ref
        End Function

        ''' <summary>
        ''' References of the medications filed under the therapeutic class with this code (the
        ''' class of their own product).
        ''' </summary>
        Public Function SearchRefByTherapeuticClass(ByVal classCode As String) As ArrayList
            Dim list As New ArrayList
            Dim sql As String = "select distinct MIMS_CUR_MED_REF from MIMS_CURRENT_MEDICATION where MIMS_CUR_MED_REF is not null and MIMS_CUR_MED_REF <> '' " & _
                                "and MIMS_CUR_MED_OWN_RX_ID in (select MIMS_OWN_RX_ID from MIMS_OWN_RX_CLASS where MIMS_OWN_RX_C_REF = @C)"
            Query(sql, Sub(r) list.Add(New Ref(r(0).ToString())), New FbParameter("@C", Trim(classCode)))
            Return list
        End Function

        Public Function GetAspirinsList() As Hashtable
            Return GetListByGeneric("ASPIRIN")
        End Function

        Public ReadOnly Property GetStatinsList() As Hashtable
            Get
                Return GetListByGeneric("%STATIN")
            End Get
        End Property

        Public ReadOnly Property GetBetaBlockerList() As Hashtable
            Get
                Return GetListByGeneric("%LOL")
            End Get
        End Property

        ''' <summary>
        ''' Medications whose generic name matches the pattern, keyed by their trimmed, upper-cased
        ''' reference, with the product name as value.
        ''' </summary>
        Private Function GetListByGeneric(ByVal pattern As String) As Hashtable
            Dim list As New Hashtable
            Dim sql As String = "select MIMS_CUR_MED_REF, MIMS_CUR_MED_PRODUCT_NAME from MIMS_CURRENT_MEDICATION where MIMS_CUR_MED_REF is not null and upper(MPI_ITEM_GENERIC_NAME) like @G"
            Query(sql, Sub(r)
                           Dim key As String = Trim(UCase(r(0).ToString()))
                           If key <> "" AndAlso Not list.Contains(key) Then list.Add(key, r(1).ToString())
                       End Sub, New FbParameter("@G", pattern))
            Return list
        End Function
    End Class

    Public Class TherapeuticClassFTLayer
        Inherits FTLayer

        ''' <summary>
        ''' Every class the program's own products are filed under that has a numeric code, once.
        ''' </summary>
        Public Function GetAllLeafClasses() As MIMS.Abbreviated.Collections.TherapeuticClasses
            Dim classes As New MIMS.Abbreviated.Collections.TherapeuticClasses
            Dim seen As New Hashtable
            Dim sql As String = "select distinct MIMS_OWN_RX_C_REF, MIMS_OWN_RX_C_NAME from MIMS_OWN_RX_CLASS"
            Query(sql, Sub(r)
                           Dim code As String = Trim(r(0).ToString())
                           If IsNumeric(code) AndAlso Not seen.Contains(code) Then
                               seen.Add(code, code)
                               Dim c As New MIMS.Abbreviated.TherapeuticClass
                               c.ClassCode = CInt(code)
                               c.ClassName = r(1).ToString()
                               classes.Add(c)
                           End If
                       End Sub)
            Return classes
        End Function
    End Class

End Namespace
