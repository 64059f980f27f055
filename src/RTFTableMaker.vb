''' <summary>
''' Builds an RTF table as one string, from either a DataTable or an IList of row objects. getRTF
''' can first derive the column list from the DataTable through retrieveStructure. It then writes a
''' preamble and emits each row by filling the getTableDef template with String.Format; the header
''' cells come from getColumnHeaders. Columns holds RTFColumnDef entries: Name selects each value
''' and Size sets the cell width in twips. The row template, the header array and every data row are
''' all built from that one column list, so they agree on the number of cells. GeneralRowObj is a
''' plain row object with eight string columns.
''' </summary>
Public Class RTFTableMaker
    Private mIsDataTable As Boolean
    Private mHeaders As New ArrayList
    Private mHeaderAsCol As Boolean
    Private mShowHeader As Boolean = True
    Private mBoldHeader As Boolean = True
    Private mReplace_US As Boolean = True
    Private mColumns As New ArrayList
    ''' <summary>
    ''' These public fields are the same storage the properties use, so writing the field or the
    ''' property changes one value.
    ''' </summary>
    Public mTableBorder As Boolean = True
    Public mDataSource As Object 'either array or dataset/DT
    Public mRetrieveColumns As Boolean = False

    ''' <summary>
    ''' Shared by all instances. The string converts to 2000 twips, used for any column whose Size
    ''' is zero or less.
    ''' </summary>
    Public Shared DEFAULT_COLUMN_WIDTH As Integer = "2000"

    ''' <summary>
    ''' Supplies header text only when HeaderAsCol is False; retrieveStructure rebuilds it only when
    ''' HeaderAsCol is True.
    ''' </summary>
    Public ReadOnly Property Headers() As ArrayList
        Get
            Return mHeaders
        End Get
    End Property

    Public ReadOnly Property Columns() As ArrayList
        Get
            Return mColumns
        End Get
    End Property

    Public Property TableBorder() As Boolean
        Get
            Return mTableBorder
        End Get
        Set(ByVal Value As Boolean)
            mTableBorder = Value
        End Set
    End Property

    ''Determines whether fields are from a datatable or arraylist
    Public Property IsDataTable() As Boolean
        Get
            Return mIsDataTable
        End Get
        Set(ByVal Value As Boolean)
            mIsDataTable = Value
        End Set
    End Property
    ''Determines whether the header is displayed in columns or in a new row
    Public Property HeaderAsCol() As Boolean
        Get
            Return mHeaderAsCol
        End Get
        Set(ByVal Value As Boolean)
            mHeaderAsCol = Value
        End Set
    End Property
    Public Property ShowHeader() As Boolean
        Get
            Return mShowHeader
        End Get
        Set(ByVal Value As Boolean)
            mShowHeader = Value
        End Set
    End Property

    ''This bold header , true by default
    Public Property BoldHeader() As Boolean
        Get
            Return mBoldHeader
        End Get
        Set(ByVal Value As Boolean)
            mBoldHeader = Value
        End Set
    End Property

    Public Property Replace_US() As Boolean
        Get
            Return mReplace_US
        End Get
        Set(ByVal Value As Boolean)
            mReplace_US = Value
        End Set
    End Property

    Public Property DataSource() As Object
        Get
            Return mDataSource
        End Get
        Set(ByVal Value As Object)
            mDataSource = Value
        End Set
    End Property

    Public Property RetrieveColumns() As Boolean
        Get
            Return mRetrieveColumns
        End Get
        Set(ByVal Value As Boolean)
            mRetrieveColumns = Value
        End Set
    End Property


    Private Function getheader() As String
        ' A fixed RTF preamble that opens the outer group; getRTF closes it with "}" when
        ' rtfheader is True. The string contains braces but never passes through String.Format.
        Return "{\rtf1{{\fonttbl{\f0\froman\fcharset0\fprq2 Times New Roman;}}{\stylesheet{\s0\f0\fs20 [Normal];}{\*\cs10\additive Default Paragraph Font;}}{\colortbl;\red0\green0\blue0;\red255\green255\blue255;\red180\green0\blue0;\red0\green180\blue0;\red0\green0\blue180;\red0\green0\blue0;\red0\green0\blue0;}}\pard "
    End Function

    ''' <summary>
    ''' Replaces Columns with one entry per DataTable column, all the same width: 10000 twips
    ''' divided by the column count. For example, 4 columns give 2500 each, and 3 give 3333 after
    ''' the Integer conversion. A table with no columns makes the division infinite, and the
    ''' conversion to Integer throws.
    ''' </summary>
    Private Sub retrieveStructure()
        Dim dTable As DataTable = DataSource
        Dim DEFAULT_COLIMN_WIDTH As Integer
        Dim def As RTFColumnDef
        DEFAULT_COLIMN_WIDTH = 10000 / dTable.Columns.Count

        Columns.Clear()
        If HeaderAsCol Then Headers.Clear()
        For Each column As DataColumn In dTable.Columns
            ' Resets def to its default value before each column is filled, so nothing carries
            ' over from the previous column.
            def = Nothing
            def.Name = column.ColumnName
            'set the cell width
            def.Size = DEFAULT_COLIMN_WIDTH

            If HeaderAsCol Then
                If Replace_US = True Then
                    Headers.Add(column.ColumnName.Replace("_", " "))
                Else
                    Headers.Add(column.ColumnName)
                End If
            End If

            Columns.Add(def)
        Next
    End Sub

    ''' <summary>
    ''' When IsDataTable and RetrieveColumns are both set, the structure is rebuilt first, because
    ''' the header and every row are formatted from Columns. pre goes after the preamble and before
    ''' the table. With rtfheader False both the preamble and the closing brace are left out, so the
    ''' result can be spliced into other RTF; rtf then starts as Nothing, which &amp; treats as "".
    ''' </summary>
    Public Function getRTF(Optional ByVal pre As String = Nothing, Optional ByVal rtfheader As Boolean = True) As String
        'getting rtf needs the structure
        If IsDataTable AndAlso RetrieveColumns Then retrieveStructure()


        Dim rtf As String
        If rtfheader = True Then
            rtf = getheader()
        End If

        If Not pre Is Nothing Then
            rtf = rtf & pre

        End If

        If ShowHeader Then
            ' The header row uses the same template as the data rows, so header cells line up with
            ' the columns below.
            rtf = rtf & String.Format(getTableDef(), getColumnHeaders())
        End If

        ' Only a non-DataTable IList takes this path. Everything else goes to the Else branch,
        ' which casts DataSource to DataTable, so there it must be a non-null DataTable.
        If Not DataSource Is Nothing AndAlso (Not IsDataTable) AndAlso (TypeOf (DataSource) Is IList) Then

            'should be nested arraylists if not datatable 
            Dim Row As Object
            Dim Value As Object
            For Each Row In CType(DataSource, IList)
                ' The array has Columns.Count + 1 slots. The last stays Nothing, and no
                ' placeholder in the row template refers to it.
                Dim values(Columns.Count) As String
                Dim c As Integer = 0
                For Each column As RTFColumnDef In Columns
                    ' The cell value is whatever GetPropertyValue returns for the column Name on
                    ' this row object.
                    Value = GetPropertyValue(column.Name, Row)
                    If Not Value Is Nothing Then
                        If TypeOf Value Is Date Then
                            ' The escaped slash writes a literal "/" whatever the current
                            ' culture's date separator is.
                            values(c) = CType(Value, Date).ToString("dd\/MM\/yyyy")
                        ElseIf TypeOf Value Is String Then
                            ' Backslashes are escaped first; done later, the backslashes added
                            ' before braces would be doubled again. Braces are escaped so they do
                            ' not open RTF groups, and CRLF becomes a paragraph break.
                            values(c) = Value.ToString.Replace("\", "\\").Replace("{", "\{").Replace("}", "\}").Replace(vbCrLf, "\par ")
                        Else
                            'not negative,
                            If Not column.CanHaveNegative AndAlso ( _
                            TypeOf Value Is Integer OrElse _
                            TypeOf Value Is Single OrElse _
                            TypeOf Value Is Decimal OrElse _
                            TypeOf Value Is Double) AndAlso _
                            (Value < 0) Then
                                ' In a column that does not allow negatives, a negative Integer,
                                ' Single, Decimal or Double becomes an empty cell, so -5 prints as
                                ' blank. Other numeric types, such as Long, print as they are. The
                                ' comparison with zero is late-bound on Object.
                                values(c) = ""
                            Else
                                values(c) = Value.ToString
                            End If
                        End If
                    Else
                        values(c) = ""
                    End If
                    c += 1

                Next
                ' Each record adds a full row definition from \trowd to \row, so the output grows
                ' by one complete table row per record.
                rtf = rtf & String.Format(getTableDef(), values)
            Next
        Else
            For Each Row As DataRow In CType(DataSource, DataTable).Rows
                Dim values(Columns.Count) As String
                Dim c As Integer = 0
                For Each column As RTFColumnDef In Columns
                    Dim Value As Object
                    ' DBNull becomes "" and goes through the string branch, giving an empty cell.
                    ' A column Name that the table lacks makes Row(name) throw.
                    If IsDBNull(Row(column.Name)) Then
                        Value = ""
                    Else
                        Value = Row(column.Name)
                    End If

                    If Not Value Is Nothing Then
                        If TypeOf Value Is Date Then
                            values(c) = CType(Value, Date).ToString("dd\/MM\/yyyy")
                        ElseIf TypeOf Value Is String Then
                            values(c) = Value.ToString.Replace("\", "\\").Replace("{", "\{").Replace("}", "\}").Replace(vbCrLf, "\par ")
                        Else
                            'not negative,
                            If Not column.CanHaveNegative AndAlso ( _
                            TypeOf Value Is Integer OrElse _
                            TypeOf Value Is Single OrElse _
                            TypeOf Value Is Decimal OrElse _
                            TypeOf Value Is Double) AndAlso _
                            (Value < 0) Then
                                values(c) = ""
                            Else
                                values(c) = Value.ToString
                            End If
                        End If
                    Else
                        values(c) = ""
                    End If
                    c += 1

                Next
                rtf = rtf & String.Format(getTableDef(), values)
            Next
        End If


        ' Closes the group opened by the preamble; it is written only when the preamble was.
        If rtfheader Then rtf = rtf & "}"
        Return rtf
    End Function

    ''' <summary>
    ''' Always returns exactly Columns.Count entries, the shape String.Format needs for the row
    ''' template. With HeaderAsCol the text comes from the trimmed column names, with underscores
    ''' optionally turned into spaces. Otherwise it comes from Headers in order.
    ''' </summary>
    Private Function getColumnHeaders() As String()
        Dim x As Integer
        Dim colHeaders(Columns.Count - 1) As String
        x = 0
        If HeaderAsCol Then
            For Each column As RTFColumnDef In Columns
                If Replace_US = True Then
                    colHeaders(x) = Trim(column.Name).Replace("_", " ")
                Else
                    colHeaders(x) = Trim(column.Name)
                End If
                x += 1
            Next
        Else
            'may have less headers than columns
            Dim h As String
            For Each h In Headers
                ' Headers beyond the column count are dropped here, and the loop below pads any
                ' missing ones with "".
                If x < Me.Columns.Count() Then
                    colHeaders(x) = h
                End If

                x += 1

            Next
            'create empty columns for housekeeping
            While x < Columns.Count
                colHeaders(x) = ""
                x += 1
            End While
        End If
        'bold the headers
        If BoldHeader Then
            x = 0
            While x < Columns.Count
                ' Every header, padded empty ones included, is wrapped in bold on and off: "Name"
                ' becomes "\b Name\b0 ".
                colHeaders(x) = "\b " & colHeaders(x) & "\b0 "
                x += 1
            End While
        End If
        Return colHeaders
    End Function

    ''' <summary>
    ''' Builds the row template: the row definition, optional single-line borders on all four sides
    ''' of each cell, and cumulative right cell edges in twips. Sizes 3000, 0 and 1500 give
    ''' \cellx3000, \cellx5000 (using the default 2000) and \cellx6500. With no columns it returns
    ''' "", so headers and rows add nothing.
    ''' </summary>
    Private Function getTableDef() As String
        Dim TableDef As String = ""
        Dim width As Integer = 0
        If Not Columns Is Nothing AndAlso Columns.Count > 0 Then
            Dim colCount As Integer = Columns.Count

            TableDef = "\trowd\trgaph30\trpaddl30\trpaddt0\trpaddr30\trpaddb0\trpaddfr3\trpaddfb3"

            For Each def As RTFColumnDef In Columns
                If TableBorder Then
                    TableDef &= "\clbrdrt\brdrs\brdrw12"
                    TableDef &= "\clbrdrr\brdrs\brdrw12"
                    TableDef &= "\clbrdrb\brdrs\brdrw12"
                    TableDef &= "\clbrdrl\brdrs\brdrw12"
                End If

                'we may not be given the width of each column, so we divide
                'the whole table into x parts 
                If def.Size > 0 Then
                    width = width + def.Size
                Else
                    width += DEFAULT_COLUMN_WIDTH
                End If

                TableDef &= "\cellx" & width

            Next
            ' Adds one " {i}\cell" placeholder per column. These must be the template's only
            ' braces, because String.Format reads braces as placeholders.
            TableDef &= "\pard\intbl\plain\f0\fs20"
            Dim i As Integer
            For i = 0 To Columns.Count - 1
                TableDef &= " {" & i & "}\cell"
            Next
            TableDef &= "\intbl\row\pard"

        End If
        Return TableDef
    End Function

End Class

''general data object but this will simulate a table with columns only
Public Class GeneralRowObj
    ''' <summary>
    ''' Holds eight string cell values for one row; the properties only store and return them.
    ''' </summary>
    Private mCol1 As String
    Private mCol2 As String
    Private mCol3 As String
    Private mCol4 As String
    Private mCol5 As String
    Private mCol6 As String
    Private mCol7 As String
    Private mCol8 As String

    Public Property Col1() As String
        Get
            Return mCol1
        End Get
        Set(ByVal Value As String)
            mCol1 = Value
        End Set
    End Property

    Public Property Col2() As String
        Get
            Return mCol2
        End Get
        Set(ByVal Value As String)
            mCol2 = Value
        End Set
    End Property

    Public Property Col3() As String
        Get
            Return mCol3
        End Get
        Set(ByVal Value As String)
            mCol3 = Value
        End Set
    End Property

    Public Property Col4() As String
        Get
            Return mCol4
        End Get
        Set(ByVal Value As String)
            mCol4 = Value
        End Set
    End Property

    Public Property Col5() As String
        Get
            Return mCol5
        End Get
        Set(ByVal Value As String)
            mCol5 = Value
        End Set
    End Property

    Public Property Col6() As String
        Get
            Return mCol6
        End Get
        Set(ByVal Value As String)
            mCol6 = Value
        End Set
    End Property

    Public Property Col7() As String
        Get
            Return mCol7
        End Get
        Set(ByVal Value As String)
            mCol7 = Value
        End Set
    End Property

    Public Property Col8() As String
        Get
            Return mCol8
        End Get
        Set(ByVal Value As String)
            mCol8 = Value
        End Set
    End Property
End Class
