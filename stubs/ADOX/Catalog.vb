' Stand-in for ADOX, Microsoft's ADO Extensions for DDL (a COM library, reached through its
' interop assembly), as frm_LogExport.CreateAccessDB uses it: a Catalog creates an Access (.mdb)
' file from a Jet connection string and appends a table of text columns to it. Only those members
' are here. The tables and columns keep what they are given; the file itself needs the Jet OLE DB
' engine, which exists only on Windows, so Catalog.Create fails with that reason and the Access
' export does not work here (see the README).
Public Enum DataTypeEnum
    adVarWChar = 202
End Enum

Public Class Column
    Public Property Name As String
    Public Property Type As DataTypeEnum
    Public Property DefinedSize As Integer
End Class

Public Class Columns
    Inherits List(Of Column)

    Public Sub Append(ByVal Item As String, ByVal Type As DataTypeEnum, ByVal DefinedSize As Integer)
        Add(New Column With {.Name = Item, .Type = Type, .DefinedSize = DefinedSize})
    End Sub
End Class

Public Class Table
    Public Property Name As String
    Public ReadOnly Property Columns As New Columns
End Class

Public Class Tables
    Inherits List(Of Table)

    Public Sub Append(ByVal Item As Table)
        Add(Item)
    End Sub
End Class

Public Class Catalog
    Public ReadOnly Property Tables As New Tables

    ''' <summary>
    ''' Creates the database that ConnectString names. Only the Jet engine creates Access files.
    ''' </summary>
    Public Function Create(ByVal ConnectString As String) As Object
        Throw New PlatformNotSupportedException("The Jet OLE DB engine that creates Access files is not available here: " & ConnectString)
    End Function
End Class
