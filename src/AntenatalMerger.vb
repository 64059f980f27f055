' Turns a patient record into merged text for template fields, as RTF tables for list fields and
' plain strings for single values. AntenatalMerger chooses an obstetric section by the field's
' display name, CurrentRxList renders current medications and FamilyHistoryList renders family
' history. Each class builds its table layouts once in its constructor. Each GetText call loads
' the patient's data from the database layer on first use and keeps it until reset sets it back to
' Nothing. Since the cache ignores later records, a record for another patient would still show
' the first patient's data unless reset runs in between.
Option Explicit On

''' <summary>
''' Serves several obstetric fields from one cached, sorted list of pregnancies, and is its own
''' IComparer for that sort.
''' </summary>
Public Class AntenatalMerger
	Implements IComplexFieldMerger
	Implements IComparer
	''' <summary>
	''' The patient's pregnancies, loaded and sorted by whichever list-based field runs first;
	''' Nothing means not loaded yet.
	''' </summary>
	Private mAlls As ArrayList
	Private mCurrent As Obstetric
	Private pasttable As New RTFTableMaker
	Private nataltable As New RTFTableMaker
	Private visitTable As New RTFTableMaker
	Private initPath As New RTFTableMaker
	Private laterPath As New RTFTableMaker

	''' <summary>
	''' Defines five table layouts whose columns name properties of the bound items. Each table's
	''' headers are added in the same order as its columns, so a new column needs its header at the
	''' same position.
	''' </summary>
	Public Sub New()
		Dim def As RTFColumnDef

		def = New RTFColumnDef
		def.Name = "FinishDateStr"
		def.Size = "1500"
		pasttable.Columns.Add(def)
		def = New RTFColumnDef
		def.Name = "GestationStr"
		def.Size = "1000"
		pasttable.Columns.Add(def)
		def = New RTFColumnDef
		def.Name = "OutcomeStr"
		def.Size = "6200"
		pasttable.Columns.Add(def)
		def = New RTFColumnDef
		def.Name = "BabyWeights"
		def.Size = "1000"
		pasttable.Columns.Add(def)
		def = New RTFColumnDef
		def.Name = "BabySexs"
		def.Size = "750"
		pasttable.Columns.Add(def)
		pasttable.HeaderAsCol = False
		pasttable.Headers.Add("Date")
		pasttable.Headers.Add("Gest")
		pasttable.Headers.Add("Outcome")
		pasttable.Headers.Add("B.Weight")
		pasttable.Headers.Add("Sex")
		pasttable.IsDataTable = False
		pasttable.ShowHeader = True
		pasttable.TableBorder = False

		def = New RTFColumnDef
		def.Name = "RecordDateStr"
		def.Size = "1200"
		visitTable.Columns.Add(def)
		def = New RTFColumnDef
		def.Name = "SizeStr"
		def.Size = "975"
		visitTable.Columns.Add(def)
		def = New RTFColumnDef
		def.Name = "FH"
		def.Size = "555"
		visitTable.Columns.Add(def)
		def = New RTFColumnDef
		def.Name = "BPStr"
		def.Size = "840"
		visitTable.Columns.Add(def)
		def = New RTFColumnDef
		def.Name = "WeightStr"
		def.Size = "825"
		visitTable.Columns.Add(def)
		def = New RTFColumnDef
		def.Name = "FHH"
		def.Size = "690"
		visitTable.Columns.Add(def)
		def = New RTFColumnDef
		def.Name = "Urine"
		def.Size = "750"
		visitTable.Columns.Add(def)
		def = New RTFColumnDef
		def.Name = "Oedema"
		def.Size = "645"
		visitTable.Columns.Add(def)
		def = New RTFColumnDef
		def.Name = "Presentation"
		def.Size = "1800"
		visitTable.Columns.Add(def)
		def = New RTFColumnDef
		def.Name = "Comment"
		def.Size = "1800"
		visitTable.Columns.Add(def)
		visitTable.HeaderAsCol = False
		visitTable.Headers.Add("Date")
		visitTable.Headers.Add("Gest")
		visitTable.Headers.Add("FH")
		visitTable.Headers.Add("BP")
		visitTable.Headers.Add("Weight")
		visitTable.Headers.Add("FHH")
		visitTable.Headers.Add("Urine")
		visitTable.Headers.Add("Oed")
		visitTable.Headers.Add("Presentation")
		visitTable.Headers.Add("Comment")
		visitTable.IsDataTable = False
		visitTable.ShowHeader = True
		visitTable.TableBorder = False


		def = New RTFColumnDef
		def.Name = "LabourStr"
		def.Size = "1500"
		nataltable.Columns.Add(def)
		def = New RTFColumnDef
		def.Name = "Perineum"
		def.Size = "1500"
		nataltable.Columns.Add(def)
		def = New RTFColumnDef
		def.Name = "Placenta"
		def.Size = "1500"
		nataltable.Columns.Add(def)
		def = New RTFColumnDef
		def.Name = "Complication"
		def.Size = "3000"
		nataltable.Columns.Add(def)
		def = New RTFColumnDef
		def.Name = "Notes"
		def.Size = "3000"
		nataltable.Columns.Add(def)
		nataltable.HeaderAsCol = False
		nataltable.Headers.Add("Labour")
		nataltable.Headers.Add("Perineum")
		nataltable.Headers.Add("Placenta")
		nataltable.Headers.Add("Complication")
		nataltable.Headers.Add("Notes")
		nataltable.IsDataTable = False
		nataltable.ShowHeader = True
		nataltable.TableBorder = False


		def = New RTFColumnDef
		def.Name = "Test1HB"
		def.Size = "1100"
		initPath.Columns.Add(def)
		def = New RTFColumnDef
		def.Name = "Test1AB"
		def.Size = "1100"
		initPath.Columns.Add(def)
		def = New RTFColumnDef
		def.Name = "Test1PapSmear"
		def.Size = "1100"
		initPath.Columns.Add(def)
		def = New RTFColumnDef
		def.Name = "Test1MSU"
		def.Size = "1100"
		initPath.Columns.Add(def)
		def = New RTFColumnDef
		def.Name = "Test1Rubella"
		def.Size = "1100"
		initPath.Columns.Add(def)
		def = New RTFColumnDef
		def.Name = "Test1Syphilis"
		def.Size = "1100"
		initPath.Columns.Add(def)
		def = New RTFColumnDef
		def.Name = "Test1HepB"
		def.Size = "1100"
		initPath.Columns.Add(def)
		def = New RTFColumnDef
		def.Name = "Test1HIV"
		def.Size = "1100"
		initPath.Columns.Add(def)
		def = New RTFColumnDef
		def.Name = "Test1CMV"
		def.Size = "1100"
		initPath.Columns.Add(def)
		initPath.HeaderAsCol = False
		initPath.Headers.Add("HB")
		initPath.Headers.Add("Ab")
		initPath.Headers.Add("Pap")
		initPath.Headers.Add("MSU")
		initPath.Headers.Add("Rub")
		initPath.Headers.Add("Syph.")
		initPath.Headers.Add("HBV")
		initPath.Headers.Add("HIV")
		initPath.Headers.Add("CMV")
		initPath.IsDataTable = False
		initPath.ShowHeader = True
		initPath.TableBorder = False

		def = New RTFColumnDef
		def.Name = "Hb"
		def.Size = "1100"
		laterPath.Columns.Add(def)
		def = New RTFColumnDef
		def.Name = "Ab"
		def.Size = "1100"
		laterPath.Columns.Add(def)
		def = New RTFColumnDef
		def.Name = "GDM"
		def.Size = "1100"
		laterPath.Columns.Add(def)
		def = New RTFColumnDef
		def.Name = "GBS"
		def.Size = "1100"
		laterPath.Columns.Add(def)
		def = New RTFColumnDef
		def.Name = "CTG"
		def.Size = "1100"
		laterPath.Columns.Add(def)
		laterPath.HeaderAsCol = False
		laterPath.Headers.Add("HB")
		laterPath.Headers.Add("Ab")
		laterPath.Headers.Add("GDM")
		laterPath.Headers.Add("GBS")
		laterPath.Headers.Add("CTG")
		laterPath.IsDataTable = False
		laterPath.ShowHeader = True
		laterPath.TableBorder = False



	End Sub

	''' <summary>
	''' Clears the cached pregnancies so the next list-based field reloads them using the PATIENT_ID
	''' of the record it is given.
	''' </summary>
	Public Sub reset()
		mAlls = Nothing
	End Sub

	''' <summary>
	''' Selects output by the upper-cased DisplayName, so matching ignores case; an unknown name, or
	''' a rec of Nothing, returns an empty string.
	''' </summary>
	Public Function GetText(ByVal rec As Object, ByRef isRtf As Boolean, Optional ByVal merger As IFieldMerger = Nothing, Optional ByVal field As TemplateField = Nothing) As String Implements IComplexFieldMerger.GetText
		Dim text As String = ""
		Dim isLNMP As Boolean = False
		If Not rec Is Nothing Then
			Select Case UCase(field.DisplayName)
				Case "ANTENATAL HISTORY"
					' The list is keyed to the PATIENT_ID of the record seen on the first load;
					' later records reuse it until reset.
					If mAlls Is Nothing Then
						mAlls = ArrayList.Adapter(ObstetricDBLayer.getByPatientID(rec.Item("PATIENT_ID")))
						' After sorting, completed pregnancies come first in FinishDate order and
						' incomplete ones come last (see CompareItem).
						mAlls.Sort(Me)
					End If
					Dim obst As New Obstetrics
					' Each completed pregnancy gets its own pair of tables: obst is cleared and
					' refilled with that single item, so the past and natal tables show only it,
					' each after the heading string passed to getRTF.
					For Each antenatal As Obstetric In mAlls
						If antenatal.IsComplete Then
							obst.Clear()
							obst.Add(antenatal)
							pasttable.DataSource = obst
							text &= pasttable.getRTF("\b Labour\b0\par ", True)
							nataltable.DataSource = obst
							text &= nataltable.getRTF("\par ", True)

						End If
					Next
				Case "ANTENATAL VISITS"
					If mAlls Is Nothing Then
						mAlls = ArrayList.Adapter(ObstetricDBLayer.getByPatientID(rec.Item("PATIENT_ID")))
						mAlls.Sort(Me)
					End If
					Dim vr As New ObstetricRecords
					' Visits from all pregnancies go into one table in list order; within a
					' pregnancy they keep the order of Records, which is not sorted here.
					For Each antenatal As Obstetric In mAlls
						If Not antenatal.Records Is Nothing Then
							For Each visitrec As ObstetricRecord In antenatal.Records
								vr.Add(visitrec)
							Next
						End If
					Next
					visitTable.DataSource = vr
					text &= visitTable.getRTF(, True)
				Case "CURRENT PREGNANCY"
					' Loads and sorts like the other fields, so if this field runs first after
					' reset, later fields still get the list in date order.
					If mAlls Is Nothing Then
						mAlls = ArrayList.Adapter(ObstetricDBLayer.getByPatientID(rec.Item("PATIENT_ID")))
						mAlls.Sort(Me)
					End If
					Dim vr As New ObstetricRecords
					' Because incomplete pregnancies sort last, this shows the visits of the first
					' incomplete one found that has records, then stops; completed ones are
					' skipped.
					For Each antenatal As Obstetric In mAlls
						If Not antenatal.Records Is Nothing AndAlso Not antenatal.IsComplete Then
							visitTable.DataSource = antenatal.Records
							text &= visitTable.getRTF(, True)
							Exit For
						End If
					Next

				' Unlike ANTENATAL HISTORY, every completed pregnancy goes into a single table,
				' without the labour table.
				Case "PAST OBSTETRIC HISTORY"
					If mAlls Is Nothing Then
						mAlls = ArrayList.Adapter(ObstetricDBLayer.getByPatientID(rec.Item("PATIENT_ID")))
						mAlls.Sort(Me)
					End If
					Dim obst As New Obstetrics
					For Each antenatal As Obstetric In mAlls
						If antenatal.IsComplete Then
							obst.Add(antenatal)
						End If
					Next
					pasttable.DataSource = obst
					text &= pasttable.getRTF(, True)
				Case "EDC"

					If mAlls Is Nothing Then
						mAlls = ArrayList.Adapter(ObstetricDBLayer.getByPatientID(rec.Item("PATIENT_ID")))
						mAlls.Sort(Me)
					End If
					' EDC and LNMP both read the first incomplete pregnancy; if every pregnancy is
					' complete, the text stays empty.
					For Each antenatal As Obstetric In mAlls
						If Not antenatal.IsComplete Then
							text = antenatal.EDCOrScanStr
							Exit For
						End If
					Next
					' isLNMP marks plain-value fields so that the check below leaves isRtf
					' unchanged.
					isLNMP = True
				Case "GRAVIDA"
					' PATIENT_PREG_CODE is comma-separated, with element 0 read for gravida and
					' element 1 for parity. For example, "3,2" gives "3" here and "2" for PARITY,
					' while "0,2" gives an empty gravida because Val must exceed 0.
					Dim prgArr() As String = Me.PatientPregCodeStr(rec.Item("PATIENT_PREG_CODE").ToString)
					If Not prgArr Is Nothing Then
						If Trim(prgArr(0)) <> "" AndAlso Val(prgArr(0)) > 0 Then
							text = prgArr(0)

						Else
							text = ""
						End If
					End If
					isLNMP = True
				Case "LNMP"
					If mAlls Is Nothing Then
						mAlls = ArrayList.Adapter(ObstetricDBLayer.getByPatientID(rec.Item("PATIENT_ID")))
						mAlls.Sort(Me)
					End If
					For Each antenatal As Obstetric In mAlls
						If Not antenatal.IsComplete Then
							text = antenatal.LNMPStr
							Exit For
						End If
					Next
					isLNMP = True
				Case "PARITY"
					Dim prgArr() As String = Me.PatientPregCodeStr(rec.Item("PATIENT_PREG_CODE").ToString)
					If Not prgArr Is Nothing Then
						' Same rule as gravida on element 1: blank or non-positive values leave
						' the text empty.
						If Trim(prgArr(1)) <> "" AndAlso Val(prgArr(1)) > 0 Then
							text = prgArr(1)
						End If
					End If
					isLNMP = True
				Case "PREGNANCY PATHOLOGY RESULTS"
					If mAlls Is Nothing Then
						mAlls = ArrayList.Adapter(ObstetricDBLayer.getByPatientID(rec.Item("PATIENT_ID")))
						mAlls.Sort(Me)
					End If
					Dim vr As New Obstetrics
					For Each antenatal As Obstetric In mAlls
						' Uses the first incomplete pregnancy that has records. initPath reads the
						' Test1 properties from the pregnancy itself, while laterPath binds to
						' that pregnancy's Paths collection.
						If Not antenatal.Records Is Nothing AndAlso Not antenatal.IsComplete Then
							vr.Clear()
							vr.Add(antenatal)
							initPath.DataSource = vr
							text &= initPath.getRTF("Pathology\par ", True)

							laterPath.DataSource = antenatal.Paths
							text &= laterPath.getRTF("\par ", True)
							Exit For
						End If
					Next

			End Select
		End If
		' For table fields, isRtf becomes True only when the text is non-blank. It is never set to
		' False here, so otherwise the caller's value stands.
		If isLNMP = False Then
			If Trim(text) <> "" Then
				isRtf = True
			End If
		End If
		Return text

	End Function
	''' <summary>
	''' Splits the code on commas into a six-slot array so that callers can read fixed indexes. For
	''' example, "3,2" gives {"3","2","","","",""}. Only the whole string is trimmed, so callers
	''' trim each part.
	''' </summary>
	Default Public ReadOnly Property PatientPregCodeStr(ByVal code As String) As String()
		Get
			Dim values(5) As String
			Dim fields() As String = Trim(code).Split(CChar(","))
			Dim v As Integer
			For Each value As String In fields
				values(v) = value
				v += 1
			Next
			' Slots beyond the parsed parts are set to "" rather than left Nothing, so Trim and
			' Val in GetText see empty strings.
			For n As Integer = v To values.Length - 1 Step 1
				values(n) = ""
			Next
			Return values
		End Get
	End Property
	''' <summary>
	''' Completed pregnancies order by FinishDate ascending and incomplete ones sort after them,
	''' with any two incomplete ones comparing equal. Records order by RecordDate, and other types
	''' compare equal. y is cast to x's type, so both must be the same kind.
	''' </summary>
	Public Function CompareItem(ByVal x As Object, ByVal y As Object) As Integer
		If TypeOf x Is Obstetric Then
			Dim xBB As Obstetric = CType(x, Obstetric)
			Dim yBB As Obstetric = CType(y, Obstetric)

			If Not xBB.IsComplete AndAlso Not yBB.IsComplete Then Return 0
			If Not xBB.IsComplete Then Return 1
			If Not yBB.IsComplete Then Return -1
			Return xBB.FinishDate.CompareTo(yBB.FinishDate)
		ElseIf TypeOf x Is ObstetricRecord Then
			Dim xBB As ObstetricRecord = CType(x, ObstetricRecord)
			Dim yBB As ObstetricRecord = CType(y, ObstetricRecord)

			Return xBB.RecordDate.CompareTo(yBB.RecordDate)
		Else
			Return 0
		End If
	End Function
	''' <summary>
	''' Delegates to CompareItem, which gives mAlls.Sort(Me) its ordering.
	''' </summary>
	Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
		Return Me.CompareItem(x, y)
	End Function
End Class

''' <summary>
''' Renders the patient's current medications as a name, strength and dosage table, fetched once
''' until reset.
''' </summary>
Public Class CurrentRxList
	Implements IComplexFieldMerger
	Private mRxs As CurrentMedications
	Private table As New RTFTableMaker

	Public Sub New()
		Dim def As RTFColumnDef
		def = New RTFColumnDef
		def.Name = "Name"
		def.Size = "4500"
		table.Columns.Add(def)
		def = New RTFColumnDef
		def.Name = "Strength"
		def.Size = "2000"
		table.Columns.Add(def)
		def = New RTFColumnDef
		def.Name = "FreqDosageInfo"
		def.Size = "2000"
		table.Columns.Add(def)
		table.HeaderAsCol = False
		table.Headers.Add("Name")
		table.Headers.Add("Strength")
		table.Headers.Add("Dosage/Freq")
		table.IsDataTable = False
		table.ShowHeader = True
		table.TableBorder = False
	End Sub

	Public Sub reset()
		mRxs = Nothing
	End Sub

	Public Function GetText(ByVal rec As Object, ByRef isRtf As Boolean, Optional ByVal merger As IFieldMerger = Nothing, Optional ByVal field As TemplateField = Nothing) As String Implements IComplexFieldMerger.GetText
		Dim text As String = ""
		If Not rec Is Nothing Then
			' The True argument is passed as given to CurrentMedicationDBLayer; the result is
			' reused on later calls regardless of rec.
			If mRxs Is Nothing Then mRxs = CurrentMedicationDBLayer.GetCurrentMedications(rec.Item("PATIENT_ID"), True)
			table.DataSource = mRxs
			text = table.getRTF(, True)
		End If
		' A missing or empty list, which includes the case where rec is Nothing, replaces any
		' rendered table with plain "None" and leaves isRtf unchanged.
		If Not mRxs Is Nothing AndAlso mRxs.Count > 0 Then
			isRtf = True
		Else
			text = "None"
		End If
		Return text
	End Function
End Class

''' <summary>
''' Renders family history as a date and condition table, fetched once until reset, with plain-text
''' fallbacks when there is none.
''' </summary>
Public Class FamilyHistoryList
	Implements IComplexFieldMerger
	Private mAlls As FamilyHistories
	Private table As New RTFTableMaker

	Public Sub New()
		Dim def As RTFColumnDef
		def = New RTFColumnDef
		def.Name = "HistDateStr"
		def.Size = "2000"
		table.Columns.Add(def)
		def = New RTFColumnDef
		def.Name = "Condition"
		def.Size = "4500"
		table.Columns.Add(def)
		table.HeaderAsCol = False
		table.Headers.Add("Date")
		table.Headers.Add("Condition")
		table.IsDataTable = False
		table.ShowHeader = True
		table.TableBorder = False
	End Sub

	Public Sub reset()
		mAlls = Nothing
	End Sub

	Public Function GetText(ByVal rec As Object, ByRef isRtf As Boolean, Optional ByVal merger As IFieldMerger = Nothing, Optional ByVal field As TemplateField = Nothing) As String Implements IComplexFieldMerger.GetText
		Dim text As String = ""
		If Not rec Is Nothing Then
			If mAlls Is Nothing Then mAlls = FamilyHistoryDBLayer.getMedHistByPatient(rec.Item("PATIENT_ID"))
			table.DataSource = mAlls
			text = table.getRTF(, True)
		End If
		' With no entries, the fallback text depends on the record's no-known-history flag.
		If Not mAlls Is Nothing AndAlso mAlls.Count > 0 Then
			isRtf = True
		Else
			' The rec check is needed because an empty mAlls may come from a rec of Nothing, in
			' which case the flag cannot be read and "None Recorded" is returned.
			If Not rec Is Nothing AndAlso rec.Item("PATIENT_NO_KNOWN_FAM_HISTORY").ToString = "1" Then
				text = "No Known Family History"
			Else
				text = "None Recorded"
			End If

		End If
		Return text
	End Function
End Class
