' Stand-in for the ADOX COM library (ADO extensions for data definition) that creates the .mdb
' files: Catalog.Create makes an empty database at the Data Source path and Tables.Append writes
' the table definition into it (see JetFile.vb). The classes carry the library's ProgIDs so that
' CreateObject("ADOX.Catalog") etc. make them. Only the members the program calls are here.
Imports System.Runtime.InteropServices
Imports Jet

Namespace Global.ADOX

    Public Enum DataTypeEnum
        adInteger = 3
        adDate = 7
        adVarWChar = 202
    End Enum

    Public Enum ColumnAttributesEnum
        adColNullable = 2
    End Enum

    Public Enum KeyTypeEnum
        adKeyPrimary = 1
    End Enum

    <ProgId("ADOX.Catalog")>
    Public Class Catalog
        Public ReadOnly Tables As Tables
        ''' <summary>The ADODB.Connection to the database; set by Create.</summary>
        Public ActiveConnection As Object

        Public Sub New()
            Tables = New Tables(Me)
        End Sub

        Public Function Create(ByVal ConnectString As String) As Object
            JetFile.Create(JetFile.DataSource(ConnectString))
            Dim conn As New ADODB.Connection
            conn.Open(ConnectString)
            ActiveConnection = conn
            Return conn
        End Function
    End Class

    Public Class Tables
        Private ReadOnly Owner As Catalog

        Friend Sub New(ByVal owner As Catalog)
            Me.Owner = owner
        End Sub

        Public Sub Append(ByVal Item As Object)
            Dim conn As ADODB.Connection = TryCast(Owner.ActiveConnection, ADODB.Connection)
            If conn Is Nothing OrElse conn.Path Is Nothing Then Throw New InvalidOperationException("The catalog has no open connection.")
            Dim t As Table = CType(Item, Table)
            If String.IsNullOrEmpty(t.Name) Then Throw New ArgumentException("The table has no name.")
            Dim def As New JetTable With {.Name = t.Name}
            For Each c As Column In t.Columns.Items
                def.Columns.Add(New JetColumn With {.Name = c.Name, .Type = c.Type, .Nullable = (c.Attributes And ColumnAttributesEnum.adColNullable) <> 0,
                                                    .AutoIncrement = c.Properties.AutoIncrement})
            Next
            JetFile.AddTable(conn.Path, def, t.Keys.KeyName, t.Keys.KeyColumn)
        End Sub
    End Class

    <ProgId("ADOX.Table")>
    Public Class Table
        Public Name As String
        Public ReadOnly Columns As New Columns
        Public ReadOnly Keys As New Keys
    End Class

    Public Class Columns
        Friend ReadOnly Items As New List(Of Column)

        ''' <summary>Item is a Column (which keeps its own Type) or a new column's name.</summary>
        Public Sub Append(ByVal Item As Object, Optional ByVal Type As DataTypeEnum = DataTypeEnum.adVarWChar, Optional ByVal DefinedSize As Integer = 0)
            ' DefinedSize is ignored here, so text columns get no length limit, whereas ADOX
            ' passes it to the provider as the column width.
            Dim c As Column = TryCast(Item, Column)
            If c Is Nothing Then c = New Column With {.Name = CStr(Item), .Type = Type}
            If Items.Exists(Function(x) String.Equals(x.Name, c.Name, StringComparison.OrdinalIgnoreCase)) Then Throw New ArgumentException("Column '" & c.Name & "' already exists.")
            Items.Add(c)
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Object) As Column
            Get
                ' Only names are looked up here, so an ordinal such as 0, which ADOX also accepts,
                ' is taken as the name "0" and is not found.
                Dim c As Column = Items.Find(Function(x) String.Equals(x.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                If c Is Nothing Then Throw New ArgumentException("Item cannot be found: " & CStr(Index))
                Return c
            End Get
        End Property
    End Class

    <ProgId("ADOX.Column")>
    Public Class Column
        Public Name As String
        Public Type As DataTypeEnum = DataTypeEnum.adVarWChar
        Public Attributes As ColumnAttributesEnum
        Public ParentCatalog As Catalog
        Public ReadOnly Properties As Properties

        Public Sub New()
            Properties = New Properties(Me)
        End Sub
    End Class

    ''' <summary>The provider's column properties; only AutoIncrement, and only once ParentCatalog is set.</summary>
    Public Class Properties
        Private ReadOnly Owner As Column
        Private ReadOnly AutoIncrementProperty As New [Property]

        Friend Sub New(ByVal owner As Column)
            Me.Owner = owner
        End Sub

        Friend ReadOnly Property AutoIncrement As Boolean
            Get
                Return AutoIncrementProperty.Value IsNot Nothing AndAlso CBool(AutoIncrementProperty.Value)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Object) As [Property]
            Get
                ' Only AutoIncrement is known here; the Jet provider's other column properties,
                ' such as Default or Description, throw as not found.
                If Owner.ParentCatalog Is Nothing OrElse Not "AutoIncrement".Equals(CStr(Index), StringComparison.OrdinalIgnoreCase) Then
                    Throw New ArgumentException("Item cannot be found: " & CStr(Index))
                End If
                Return AutoIncrementProperty
            End Get
        End Property
    End Class

    Public Class [Property]
        Public Value As Object
    End Class

    Public Class Keys
        Friend KeyName As String
        Friend KeyColumn As String

        Public Sub Append(ByVal Item As Object, Optional ByVal Type As KeyTypeEnum = KeyTypeEnum.adKeyPrimary, Optional ByVal Column As Object = Nothing)
            ' Type is ignored here, so each table keeps one key, taken as primary, while ADOX can
            ' also append unique and foreign keys, and several of them.
            If KeyColumn IsNot Nothing Then Throw New InvalidOperationException("The table already has a primary key.")
            KeyName = CStr(Item)
            KeyColumn = CStr(Column)
        End Sub
    End Class

End Namespace
