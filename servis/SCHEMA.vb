''' <summary>
''' Two shared collections, created empty and visible program-wide.
''' </summary>
Module SCHEMA
    Public KimNerde As New Hashtable
    Public KimIcerik As New ArrayList


End Module
