' Declares employee and supplier types, with four members each, numbered from zero.
Imports System
Imports System.Xml.Serialization
Imports GPC.ExceptionHandler
Imports GPC.Application.Common

Public Enum EmployeeType
	Clerical
	Licensed
	Technical
    Physician
End Enum

Public Enum SupplierType
	Placement
	Equipment
	Licensed
    Lab
End Enum
