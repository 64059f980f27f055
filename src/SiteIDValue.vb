' Enumerates four site identifiers, valued zero to three in order.
Imports System
Imports System.Xml.Serialization

Public Enum SiteIDValue
    Edmonds
    Everett
    Homecare
    Northshore
End Enum
