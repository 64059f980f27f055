' Loads drug interaction records from the database into bindable MIMSInteractions collections, and
' loads the actions linked to an interaction. The product and form overload calls a selectable
' procedure and goes through the private GetInteractions and populateInteraction, reading generic
' and class columns from each row. The IInteraction overload matches class codes, then fills
' generic names and class descriptions from the callers' IAData, cloning rows where several
' entries share a class. Each query borrows a handler from DBPoolHandlerFactory and returns it
' after reading, or in the Catch before rethrowing. MIMSInteractions re-raises item property
' changes as ItemChanged list notifications and drops any item that raises RemoveMe.
Option Strict On

Imports Microsoft.VisualBasic
Imports MIMS.Abbreviated
Imports MIMS.Abbreviated.Interfaces
Imports System.ComponentModel


Imports HWSCommon
Imports System.Diagnostics

''' <summary>
''' MIMS interaction data access layer
''' </summary>
''' <remarks></remarks>
Public Class MIMSInteractionDBLayer


    ''' <summary>
    ''' Used as a table source in a FROM clause, so the procedure must return rows; it takes four
    ''' arguments in the order product1, form1, product2, form2.
    ''' </summary>
    Private Shared INTERACTION_PROC As String = "MIMS_Interact"
    Private Shared ACTION_TABLE As String = "MIMS_IAACTION"
    Private Shared IAACTION_TABLE As String = "MIMS_IATOACT"

    ''' <summary>
    ''' Gets a colleciton of interactions based on 2 product codes 
    ''' and a form code
    ''' </summary>
    ''' <param name="product1"></param>
    ''' <param name="form1"></param>
    ''' <param name="product2"></param>
    ''' <param name="form2"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetInteractions(ByVal product1 As Integer, _
                                            ByVal form1 As Integer, _
                                            ByVal product2 As Integer, _
                                            ByVal form2 As Integer, _
                                            Optional ByVal collection As MIMSInteractions = Nothing) As MIMSInteractions
        ' A caller can pass an existing collection to append results to it instead of getting a
        ' new one.
        If collection Is Nothing Then
            collection = New MIMSInteractions()
        End If

        Dim cmd As String = "Select * from " + INTERACTION_PROC

        cmd += "("
        ' For example, products 10 and 20 with forms 2 and 3 give "Select * from
        ' MIMS_Interact(10,2,20,3)".
        cmd += CStr(product1) + "," + CStr(form1) + "," + CStr(product2) + "," + CStr(form2)

        cmd += ")"

        GetInteractions(cmd, collection)


        Return collection

    End Function

    ''' <summary>
    ''' Loads according to 2 class codes
    ''' </summary>
    ''' <param name="int"></param>
    ''' <remarks></remarks>
    Public Shared Sub LoadActions(ByVal int As MIMSInteraction)

        ' The comma join plus the actcode equality below forms an inner join, so only actions
        ' linked to this interaction's class pair are read.
        Dim cmd As String = "SELECT * FROM " + ACTION_TABLE + "," + IAACTION_TABLE

        cmd += " where "
        cmd += ACTION_TABLE + ".mims_actcode=" + IAACTION_TABLE + ".mims_actcode"

        cmd += " and " + IAACTION_TABLE + ".mims_cla1code=" + CStr(int.ClassCode1)
        cmd += " and " + IAACTION_TABLE + ".mims_cla2code=" + CStr(int.ClassCode2)

        Dim act As MIMSAction
        Dim rdr As IDataReader
        Dim dbh As IDBHandler
        Try
            dbh = DBPoolHandlerFactory.GetInstance.getNewHandler
            rdr = dbh.executeQry(cmd)
            While rdr.Read
                act = New MIMSAction()
                act.setCode(DBFunction.DBToInt(rdr, "mims_actcode"))
                act.setText(DBFunction.DBtoString(rdr("mims_iaaction")))
                ' Actions are appended, so calling this twice on the same interaction adds the
                ' rows twice.
                int.Actions.Add(act)
            End While

            ' The handler goes back to the pool only after every row has been read, since the
            ' reader depends on it.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbh)
        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: MIMSInteractionDBLayer; Method: LoadActions" + ex.Message)
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbh)
            Throw ex
        End Try

    End Sub

    'Use this function only when all users using only one db
    Private Sub getAllGeneric()
        Dim SQL As String

        SQL = " select * from mims_generic where mims_generic.MIMS_GENERIC_CODE in (select mims_generic_code from mims_generic_formulation where mims_generic_formulation.MIMS_PRODUCT_CODE = 5201 and mims_generic_formulation.MIMS_FORMULATION_CODE = 1) " & _
        " or mims_generic.MIMS_GENERIC_CODE in (select mims_generic_code from mims_non_au_generic_formulation where mims_non_au_generic_formulation.MIMS_PRODUCT_CODE = 5201 and mims_non_au_generic_formulation.MIMS_FORMULATION_CODE = 1)"
    End Sub

    Private Shared Sub GetInteractions(ByVal cmd As String, ByVal coll As MIMSInteractions)

        Dim int As MIMSInteraction
        Dim dbh As IDBHandler
        Dim rdr As IDataReader
        Try
            dbh = DBPoolHandlerFactory.GetInstance.getNewHandler
            rdr = dbh.executeQry(cmd)
            While rdr.Read
                ' AddNew appends a blank interaction, which also wires its change handlers, and
                ' then populateInteraction fills it from the current row.
                populateInteraction(rdr, CType(coll.AddNew, MIMSInteraction))
            End While
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbh)

        Catch ex As Exception
            Trace.WriteLineIf(ErrorHandler.TraceBS.Enabled, "Class: MIMSInteractionDBLayer; Method: GetInteractions" + ex.Message)
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbh)
            Throw ex
        End Try

    End Sub

    Private Shared Sub populateInteraction(ByVal reader As IDataReader, ByVal int As MIMSInteraction, _
                                            Optional ByVal hasGeneric As Boolean = True)

        ' The values are set inside BeginEdit/EndEdit, and the flags are cleared before EndEdit,
        ' so a freshly loaded row reports itself as neither dirty nor new.
        int.BeginEdit()

        int.ClassCode1 = DBFunction.DBToInt(reader, "MIMS_CLA1CODE")
        int.ClassCode2 = DBFunction.DBToInt(reader, "MIMS_CLA2CODE")
        int.EffectCode = DBFunction.DBToInt(reader, "MIMS_EFFCODE")
        int.EffectText = DBFunction.DBtoString(reader("MIMS_IAEFFECT"))
        ' The class-code query passes False because its rows carry no description or generic
        ' columns; those fields are filled later from the callers' IAData.
        If hasGeneric Then
            int.ClassDesc1 = DBFunction.DBtoString(reader("MIMS_CLADESC1"))
            int.ClassDesc2 = DBFunction.DBtoString(reader("MIMS_CLADESC2"))

            int.GenericCode1 = DBFunction.DBToInt(reader, "MIMS_GENCODE1")
            int.GenericName1 = DBFunction.DBtoString(reader("MIMS_GENNAME1"))
            int.GenericCode2 = DBFunction.DBToInt(reader, "MIMS_GENCODE2")
            int.GenericName2 = DBFunction.DBtoString(reader("MIMS_ENNAME2"))
        End If

        int.IATCode = DBFunction.DBToInt(reader, "MIMS_IATCODE")
        int.IAText = DBFunction.DBtoString(reader("MIMS_IATEXT"))

        int.clearDirty()
        int.clearNew()
        int.EndEdit()
    End Sub

    Public Shared Function GetInteractions(ByVal i1 As IInteraction, ByVal i2 As IInteraction) As MIMSInteractions


        Dim int1, int2 As String
        int1 = ""
        int2 = ""

        Dim cnt As Integer

        Dim int As MIMSInteraction
        Dim int0 As MIMSInteraction

        Dim ints As MIMSInteractions
        Dim ints0 As New MIMSInteractions()
        Dim addInts As New MIMSInteractions()
        Dim ia As IAData

        ' Builds a comma list of class codes, such as codes 4 and 7 giving "4,7," before trimming.
        For Each ia In i1.IADatas
            int1 += CStr(ia.ClassCode) + ","
        Next

        For Each ia In i2.IADatas
            int2 += CStr(ia.ClassCode) + ","
        Next

        ' TrimEnd strips every trailing comma or space, turning "4,7," into "4,7" so the IN clause
        ' is valid.
        int1 = int1.TrimEnd(", ".ToCharArray())
        int2 = int2.TrimEnd(", ".ToCharArray())

        ' If either side has no IAData, an empty collection is returned without running a query.
        If int1 = "" Or int2 = "" Then
            Return ints0
        End If

        Dim SQL As String

        ' Each interaction row is joined to its effect text and its interaction text, and is
        ' limited to class 1 codes from i1 and class 2 codes from i2.
        SQL = "select * from mims_ia,mims_iaeffect,mims_iatext" + _
              " where mims_iaeffect.MIMS_EFFCODE = mims_ia.MIMS_EFFCODE" + _
              " and mims_ia.MIMS_IATCODE = mims_iatext.MIMS_IATCODE" + _
              " and mims_ia.MIMS_CLA1CODE in (" + int1 + ")" + _
              " and mims_ia.MIMS_CLA2CODE in (" + int2 + ")"

        Dim rdr As IDataReader
        Dim dbh As IDBHandler

        ' The handler is taken outside the Try, so a failure here propagates without the trace
        ' message.
        dbh = DBPoolHandlerFactory.GetInstance.getNewHandler()


        Try
            rdr = dbh.executeQry(SQL)

            While rdr.Read
                populateInteraction(rdr, CType(ints0.AddNew(), MIMSInteraction), False)
            End While

            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbh)

            ' For each row, the first i1 entry whose ClassCode matches ClassCode1 fills the row
            ' itself. Every later match gets a clone carrying that entry's generic. If two i1
            ' generics share class 4, one row becomes two.
            For Each int In ints0
                cnt = 0
                For Each ia In i1.IADatas
                    If ia.ClassCode = int.ClassCode1 Then
                        If cnt = 0 Then
                            int.GenericCode1 = ia.GenericCode
                            int.GenericName1 = ia.GenericName
                            int.ClassDesc1 = ia.ClassName

                        Else
                            int0 = int.Clone()
                            int0.GenericCode1 = ia.GenericCode
                            int0.GenericName1 = ia.GenericName
                            int0.ClassDesc1 = ia.ClassName
                            addInts.Add(int0)
                        End If
                        cnt += 1
                    End If
                Next
            Next

            ' Clones are held aside and appended only after the loop, so ints0 is not changed
            ' while it is being enumerated.
            For Each int In addInts
                ints0.Add(int)
            Next

            ' The list is reset so this pass appends only the clones made for the i2 side.
            addInts = New MIMSInteractions()

            ' This pass also runs over the clones from the i1 pass, so the result is a product.
            ' Two matching i1 entries and three matching i2 entries turn one query row into six
            ' interactions.
            For Each int In ints0
                cnt = 0
                For Each ia In i2.IADatas
                    If ia.ClassCode = int.ClassCode2 Then
                        If cnt = 0 Then
                            int.GenericCode2 = ia.GenericCode
                            int.GenericName2 = ia.GenericName
                            int.ClassDesc2 = ia.ClassName

                        Else
                            int0 = int.Clone()
                            int0.GenericCode2 = ia.GenericCode
                            int0.GenericName2 = ia.GenericName
                            int0.ClassDesc2 = ia.ClassName
                            addInts.Add(int0)
                        End If
                        cnt += 1
                    End If
                Next
            Next
            For Each int In addInts
                ints0.Add(int)
            Next

            ints = ints0

        Catch e As Exception
            ' The handler is returned before the exception is logged and rethrown.
            DBPoolHandlerFactory.GetInstance.freeDBHandler(dbh)

            Trace.WriteIf(ErrorHandler.TraceBS.Enabled, "Class MIMSInteractionDBLayer: Method: GetInteractions" + e.Message)

            Throw e
        End Try

        Return ints

    End Function


End Class


''' <summary>
''' A bindable list of MIMSInteraction. Items added through it get their change and RemoveMe events
''' wired, and removed items get them unwired.
''' </summary>
Public Class MIMSInteractions
    Inherits BindingListAdapter
    ''' <summary>
    ''' Corresponding item from list
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Default Public Property Item(ByVal index As Integer) As MIMSInteraction
        Get
            Return CType(MyBase.List(index), MIMSInteraction)
        End Get
        Set(ByVal Value As MIMSInteraction)
            MyBase.List(index) = Value
        End Set
    End Property

    ''' <summary>
    ''' Creates a new interaction and adds it to the end of the list
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function AddNew() As Object
        ' The new interaction is added first and then returned, so the caller fills an item that
        ' is already in the list.
        Dim int As New MIMSInteraction
        Add(int)
        Return int

    End Function

    ''' <summary>
    ''' Adds existing interaction to the end of the list
    ''' </summary>
    ''' <param name="ia"></param>
    ''' <remarks></remarks>
    Public Shadows Sub Add(ByVal ia As MIMSInteraction)
        ' Adding through List triggers OnInsertComplete, which attaches the item's handlers.
        MyBase.List.Add(ia)
    End Sub


    ''' <summary>
    ''' Overriden for connecting item changed attaching function
    ''' </summary>
    ''' <param name="index"></param>
    ''' <param name="value"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        ' Handlers are attached after the base insert completes.
        MyBase.OnInsertComplete(index, value)
        addHandlers(CType(value, MIMSInteraction))
    End Sub

    ''' <summary>
    ''' Overriden for detaching item handlers
    ''' </summary>
    ''' <param name="index"></param>
    ''' <param name="value"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        ' Handlers are detached before the base notification, so a removed item's later events no
        ' longer reach this list.
        removeHandlers(CType(value, MIMSInteraction))
        MyBase.OnRemoveComplete(index, value)
    End Sub

    ''' <summary>
    ''' Adds handlers to new item
    ''' </summary>
    ''' <param name="ia"></param>
    ''' <remarks></remarks>
    Private Sub addHandlers(ByVal ia As MIMSInteraction)
        AddHandler ia.PropertyChanged, AddressOf ItemPropertyChanged
        AddHandler ia.RemoveMe, AddressOf ItemRemoveMe
    End Sub

    ''' <summary>
    ''' Removes handlers from old item
    ''' </summary>
    ''' <param name="ia"></param>
    ''' <remarks></remarks>
    Private Sub removeHandlers(ByVal ia As MIMSInteraction)
        RemoveHandler ia.PropertyChanged, AddressOf ItemPropertyChanged
        RemoveHandler ia.RemoveMe, AddressOf ItemRemoveMe
    End Sub

    ''' <summary>
    ''' Property Changed event handler for items in collection
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ItemPropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        ' The sender's current position becomes the ItemChanged index; IndexOf gives -1 if the
        ' item is not in the list.
        OnListChanged(New ListChangedEventArgs(ListChangedType.ItemChanged, Me.List.IndexOf(sender)))
    End Sub

    ''' <summary>
    ''' Handle object Remove Me event
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ItemRemoveMe(ByVal sender As Object, ByVal e As EventArgs)
        ' Removing through List triggers OnRemoveComplete, which unhooks this handler from the
        ' item.
        MyBase.List.Remove(sender)
    End Sub

End Class
