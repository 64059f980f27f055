Partial Public Class DSBillPayment
    Inherits Global.System.Data.DataSet
    
    Partial Public Class PAYMENT_REPORT_NEWDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property LASTNAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLASTNAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property FIRSTNAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFIRSTNAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MIColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMI
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property DOCIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDOCID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property STAFFCODEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSTAFFCODE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PAYMENTDATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPAYMENTDATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RECEIVEDTITLEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRECEIVEDTITLE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RECEIVEDLNAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRECEIVEDLNAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RECEIVEDFNAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRECEIVEDFNAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RECEIVEDMIColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRECEIVEDMI
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PAIDTITLEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPAIDTITLE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PAIDLNAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPAIDLNAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PAIDFNAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPAIDFNAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PAIDMIColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPAIDMI
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property WRITTENAMTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWRITTENAMT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BILLDOCPROVColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBILLDOCPROV
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property GSTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnGST
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property CHEQUE2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCHEQUE2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property CHEQUE2NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCHEQUE2NO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property CHEQUE3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCHEQUE3
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property CHEQUE3NOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCHEQUE3NO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property CHEQUETOTALColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCHEQUETOTAL
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PAYMENTIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPAYMENTID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Default Public ReadOnly Property Item(ByVal index As Integer) As PAYMENT_REPORT_NEWRow
            Get
                Return CType(Me.Rows(index),PAYMENT_REPORT_NEWRow)
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddPAYMENT_REPORT_NEWRow(ByVal row As PAYMENT_REPORT_NEWRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddPAYMENT_REPORT_NEWRow( _
                    ByVal AMOUNT As Decimal,  _
                    ByVal RECEIPTNO As String,  _
                    ByVal CASH As Decimal,  _
                    ByVal EFTPOS As Decimal,  _
                    ByVal CHEQUE As Decimal,  _
                    ByVal CHEQUENO As String,  _
                    ByVal CREDITCARD As Decimal,  _
                    ByVal CCAUTHNO As String,  _
                    ByVal ONLINEAMT As Decimal,  _
                    ByVal OTHERAMT As Decimal,  _
                    ByVal TITLE As String,  _
                    ByVal LASTNAME As String,  _
                    ByVal FIRSTNAME As String,  _
                    ByVal MI As String,  _
                    ByVal DOCID As Integer,  _
                    ByVal STAFFCODE As String,  _
                    ByVal PAYMENTDATE As Date,  _
                    ByVal RECEIVEDTITLE As String,  _
                    ByVal RECEIVEDLNAME As String,  _
                    ByVal RECEIVEDFNAME As String,  _
                    ByVal RECEIVEDMI As String,  _
                    ByVal PAIDTITLE As String,  _
                    ByVal PAIDLNAME As String,  _
                    ByVal PAIDFNAME As String,  _
                    ByVal PAIDMI As String,  _
                    ByVal WRITTENAMT As Decimal,  _
                    ByVal BILLDOCPROV As String,  _
                    ByVal GST As Decimal,  _
                    ByVal CHEQUE2 As Decimal,  _
                    ByVal CHEQUE2NO As String,  _
                    ByVal CHEQUE3 As Decimal,  _
                    ByVal CHEQUE3NO As String,  _
                    ByVal CHEQUETOTAL As Decimal,  _
                    ByVal PAYMENTID As Integer) As PAYMENT_REPORT_NEWRow
            Dim rowPAYMENT_REPORT_NEWRow As PAYMENT_REPORT_NEWRow = CType(Me.NewRow,PAYMENT_REPORT_NEWRow)
            Dim columnValuesArray() As Object = New Object() {AMOUNT, RECEIPTNO, CASH, EFTPOS, CHEQUE, CHEQUENO, CREDITCARD, CCAUTHNO, ONLINEAMT, OTHERAMT, TITLE, LASTNAME, FIRSTNAME, MI, DOCID, STAFFCODE, PAYMENTDATE, RECEIVEDTITLE, RECEIVEDLNAME, RECEIVEDFNAME, RECEIVEDMI, PAIDTITLE, PAIDLNAME, PAIDFNAME, PAIDMI, WRITTENAMT, BILLDOCPROV, GST, CHEQUE2, CHEQUE2NO, CHEQUE3, CHEQUE3NO, CHEQUETOTAL, PAYMENTID}
            rowPAYMENT_REPORT_NEWRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowPAYMENT_REPORT_NEWRow)
            Return rowPAYMENT_REPORT_NEWRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As PAYMENT_REPORT_NEWDataTable = CType(MyBase.Clone,PAYMENT_REPORT_NEWDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New PAYMENT_REPORT_NEWDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnAMOUNT = MyBase.Columns("AMOUNT")
            Me.columnRECEIPTNO = MyBase.Columns("RECEIPTNO")
            Me.columnCASH = MyBase.Columns("CASH")
            Me.columnEFTPOS = MyBase.Columns("EFTPOS")
            Me.columnCHEQUE = MyBase.Columns("CHEQUE")
            Me.columnCHEQUENO = MyBase.Columns("CHEQUENO")
            Me.columnCREDITCARD = MyBase.Columns("CREDITCARD")
            Me.columnCCAUTHNO = MyBase.Columns("CCAUTHNO")
            Me.columnONLINEAMT = MyBase.Columns("ONLINEAMT")
            Me.columnOTHERAMT = MyBase.Columns("OTHERAMT")
            Me.columnTITLE = MyBase.Columns("TITLE")
            Me.columnLASTNAME = MyBase.Columns("LASTNAME")
            Me.columnFIRSTNAME = MyBase.Columns("FIRSTNAME")
            Me.columnMI = MyBase.Columns("MI")
            Me.columnDOCID = MyBase.Columns("DOCID")
            Me.columnSTAFFCODE = MyBase.Columns("STAFFCODE")
            Me.columnPAYMENTDATE = MyBase.Columns("PAYMENTDATE")
            Me.columnRECEIVEDTITLE = MyBase.Columns("RECEIVEDTITLE")
            Me.columnRECEIVEDLNAME = MyBase.Columns("RECEIVEDLNAME")
            Me.columnRECEIVEDFNAME = MyBase.Columns("RECEIVEDFNAME")
            Me.columnRECEIVEDMI = MyBase.Columns("RECEIVEDMI")
            Me.columnPAIDTITLE = MyBase.Columns("PAIDTITLE")
            Me.columnPAIDLNAME = MyBase.Columns("PAIDLNAME")
            Me.columnPAIDFNAME = MyBase.Columns("PAIDFNAME")
            Me.columnPAIDMI = MyBase.Columns("PAIDMI")
            Me.columnWRITTENAMT = MyBase.Columns("WRITTENAMT")
            Me.columnBILLDOCPROV = MyBase.Columns("BILLDOCPROV")
            Me.columnGST = MyBase.Columns("GST")
            Me.columnCHEQUE2 = MyBase.Columns("CHEQUE2")
            Me.columnCHEQUE2NO = MyBase.Columns("CHEQUE2NO")
            Me.columnCHEQUE3 = MyBase.Columns("CHEQUE3")
            Me.columnCHEQUE3NO = MyBase.Columns("CHEQUE3NO")
            Me.columnCHEQUETOTAL = MyBase.Columns("CHEQUETOTAL")
            Me.columnPAYMENTID = MyBase.Columns("PAYMENTID")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnAMOUNT = New Global.System.Data.DataColumn("AMOUNT", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAMOUNT)
            Me.columnRECEIPTNO = New Global.System.Data.DataColumn("RECEIPTNO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRECEIPTNO)
            Me.columnCASH = New Global.System.Data.DataColumn("CASH", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCASH)
            Me.columnEFTPOS = New Global.System.Data.DataColumn("EFTPOS", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEFTPOS)
            Me.columnCHEQUE = New Global.System.Data.DataColumn("CHEQUE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCHEQUE)
            Me.columnCHEQUENO = New Global.System.Data.DataColumn("CHEQUENO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCHEQUENO)
            Me.columnCREDITCARD = New Global.System.Data.DataColumn("CREDITCARD", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCREDITCARD)
            Me.columnCCAUTHNO = New Global.System.Data.DataColumn("CCAUTHNO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCCAUTHNO)
            Me.columnONLINEAMT = New Global.System.Data.DataColumn("ONLINEAMT", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnONLINEAMT)
            Me.columnOTHERAMT = New Global.System.Data.DataColumn("OTHERAMT", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOTHERAMT)
            Me.columnTITLE = New Global.System.Data.DataColumn("TITLE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTITLE)
            Me.columnLASTNAME = New Global.System.Data.DataColumn("LASTNAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLASTNAME)
            Me.columnFIRSTNAME = New Global.System.Data.DataColumn("FIRSTNAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFIRSTNAME)
            Me.columnMI = New Global.System.Data.DataColumn("MI", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMI)
            Me.columnDOCID = New Global.System.Data.DataColumn("DOCID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDOCID)
            Me.columnSTAFFCODE = New Global.System.Data.DataColumn("STAFFCODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSTAFFCODE)
            Me.columnPAYMENTDATE = New Global.System.Data.DataColumn("PAYMENTDATE", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPAYMENTDATE)
            Me.columnRECEIVEDTITLE = New Global.System.Data.DataColumn("RECEIVEDTITLE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRECEIVEDTITLE)
            Me.columnRECEIVEDLNAME = New Global.System.Data.DataColumn("RECEIVEDLNAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRECEIVEDLNAME)
            Me.columnRECEIVEDFNAME = New Global.System.Data.DataColumn("RECEIVEDFNAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRECEIVEDFNAME)
            Me.columnRECEIVEDMI = New Global.System.Data.DataColumn("RECEIVEDMI", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRECEIVEDMI)
            Me.columnPAIDTITLE = New Global.System.Data.DataColumn("PAIDTITLE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPAIDTITLE)
            Me.columnPAIDLNAME = New Global.System.Data.DataColumn("PAIDLNAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPAIDLNAME)
            Me.columnPAIDFNAME = New Global.System.Data.DataColumn("PAIDFNAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPAIDFNAME)
            Me.columnPAIDMI = New Global.System.Data.DataColumn("PAIDMI", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPAIDMI)
            Me.columnWRITTENAMT = New Global.System.Data.DataColumn("WRITTENAMT", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWRITTENAMT)
            Me.columnBILLDOCPROV = New Global.System.Data.DataColumn("BILLDOCPROV", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBILLDOCPROV)
            Me.columnGST = New Global.System.Data.DataColumn("GST", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGST)
            Me.columnCHEQUE2 = New Global.System.Data.DataColumn("CHEQUE2", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCHEQUE2)
            Me.columnCHEQUE2NO = New Global.System.Data.DataColumn("CHEQUE2NO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCHEQUE2NO)
            Me.columnCHEQUE3 = New Global.System.Data.DataColumn("CHEQUE3", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCHEQUE3)
            Me.columnCHEQUE3NO = New Global.System.Data.DataColumn("CHEQUE3NO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCHEQUE3NO)
            Me.columnCHEQUETOTAL = New Global.System.Data.DataColumn("CHEQUETOTAL", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCHEQUETOTAL)
            Me.columnPAYMENTID = New Global.System.Data.DataColumn("PAYMENTID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPAYMENTID)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewPAYMENT_REPORT_NEWRow() As PAYMENT_REPORT_NEWRow
            Return CType(Me.NewRow,PAYMENT_REPORT_NEWRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New PAYMENT_REPORT_NEWRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(PAYMENT_REPORT_NEWRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.PAYMENT_REPORT_NEWRowChangedEvent) Is Nothing) Then
                RaiseEvent PAYMENT_REPORT_NEWRowChanged(Me, New PAYMENT_REPORT_NEWRowChangeEvent(CType(e.Row,PAYMENT_REPORT_NEWRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.PAYMENT_REPORT_NEWRowChangingEvent) Is Nothing) Then
                RaiseEvent PAYMENT_REPORT_NEWRowChanging(Me, New PAYMENT_REPORT_NEWRowChangeEvent(CType(e.Row,PAYMENT_REPORT_NEWRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.PAYMENT_REPORT_NEWRowDeletedEvent) Is Nothing) Then
                RaiseEvent PAYMENT_REPORT_NEWRowDeleted(Me, New PAYMENT_REPORT_NEWRowChangeEvent(CType(e.Row,PAYMENT_REPORT_NEWRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.PAYMENT_REPORT_NEWRowDeletingEvent) Is Nothing) Then
                RaiseEvent PAYMENT_REPORT_NEWRowDeleting(Me, New PAYMENT_REPORT_NEWRowChangeEvent(CType(e.Row,PAYMENT_REPORT_NEWRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemovePAYMENT_REPORT_NEWRow(ByVal row As PAYMENT_REPORT_NEWRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DSBillPayment = New DSBillPayment()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "PAYMENT_REPORT_NEWDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Try 
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    dsSchema.Write(s1)
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                        s2.SetLength(0)
                        schema.Write(s2)
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0
                            
                            Do While ((s1.Position <> s1.Length)  _
                                        AndAlso (s1.ReadByte = s2.ReadByte))
                                
                                
                            Loop
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If
                        
                    Loop
                Finally
                    If (Not (s1) Is Nothing) Then
                        s1.Close
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close
                    End If
                End Try
            End If
            xs.Add(dsSchema)
            Return type
        End Function
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0"),  _
     Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class PR_PAT_OUTSTANDINGDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnV_BILLED_FROM As Global.System.Data.DataColumn
        
        Private columnV_BILL_DATE As Global.System.Data.DataColumn
        
        Private columnV_AMOUNT As Global.System.Data.DataColumn
        
        Private columnV_PAID_AMOUNT As Global.System.Data.DataColumn
        
        Private columnV_DUE_AMOUNT As Global.System.Data.DataColumn
        
        Private columnV_BILL_FOR_LNAME As Global.System.Data.DataColumn
        
        Private columnV_BILL_FOR_FNAME As Global.System.Data.DataColumn
        
        Private columnV_BILL_FOR_MI As Global.System.Data.DataColumn
        
        Private columnV_BILL_TO_LNAME As Global.System.Data.DataColumn
        
        Private columnV_BILL_TO_FNAME As Global.System.Data.DataColumn
        
        Private columnV_BILL_TO_MI As Global.System.Data.DataColumn
        
        Private columnV_INVOICE As Global.System.Data.DataColumn
        
        Private columnBILLID As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "PR_PAT_OUTSTANDING"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_BILLED_FROMColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_BILLED_FROM
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_BILL_DATEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_BILL_DATE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_AMOUNTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_AMOUNT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_PAID_AMOUNTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_PAID_AMOUNT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_DUE_AMOUNTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_DUE_AMOUNT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_BILL_FOR_LNAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_BILL_FOR_LNAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_BILL_FOR_FNAMEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_BILL_FOR_FNAME
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property V_BILL_FOR_MIColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnV_BILL_FOR_MI
            End Get
        End Property
        
    End Class
    
End Class
