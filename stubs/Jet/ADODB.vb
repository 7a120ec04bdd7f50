' Stand-in for the ADODB COM library (ActiveX Data Objects) that appends records to the .mdb files
' kept by JetFile.vb: Connection.Open on an existing database, Recordset.Open on a SELECT, then
' AddNew, Fields(name).Value and Update write one row; State tells whether one is open. Only the
' members the program calls are here.
Imports Jet

Namespace Global.ADODB

    Public Enum CursorTypeEnum
        adOpenKeyset = 1
    End Enum

    Public Enum LockTypeEnum
        adLockOptimistic = 3
    End Enum

    Public Enum ObjectStateEnum
        adStateClosed = 0
        adStateOpen = 1
    End Enum

    Public Class Connection
        ''' <summary>The open database file; Nothing while closed.</summary>
        Friend Path As String

        ''' <summary>
        ''' A second Open on an open connection here just switches to the new file, whereas ADO
        ''' raises an error when the object is already open.
        ''' </summary>
        Public Sub Open(ByVal ConnectionString As String)
            Dim p As String = JetFile.DataSource(ConnectionString)
            JetFile.Load(p)
            Path = p
        End Sub

        Public Sub Close()
            If Path Is Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
            Path = Nothing
        End Sub

        Public ReadOnly Property State As ObjectStateEnum
            Get
                Return If(Path Is Nothing, ObjectStateEnum.adStateClosed, ObjectStateEnum.adStateOpen)
            End Get
        End Property
    End Class

    Public Class Recordset
        Private Conn As Connection
        Private Table As JetTable
        Friend Buffer As Object()
        Public ReadOnly Fields As Fields

        Public Sub New()
            Fields = New Fields(Me)
        End Sub

        ''' <summary>
        ''' CursorType and LockType are ignored here, while ADO uses them to choose the cursor and
        ''' the locking.
        ''' </summary>
        Public Sub Open(ByVal Source As Object, ByVal ActiveConnection As Object, ByVal CursorType As CursorTypeEnum, ByVal LockType As LockTypeEnum)
            Conn = CType(ActiveConnection, Connection)
            If Conn.Path Is Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
            Table = JetFile.Query(Conn.Path, CStr(Source), Nothing)
        End Sub

        ''' <summary>
        ''' Unlike ADO, where Fields read the current row after Open, there is no current row here,
        ''' so any Fields access outside AddNew…Update throws.
        ''' </summary>
        Friend Function Column(ByVal name As String) As Integer
            If Buffer Is Nothing Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
            Return Table.IndexOf(name)
        End Function

        Friend Function ColumnDef(ByVal index As Integer) As JetColumn
            Return Table.Columns(index)
        End Function

        Public Sub AddNew()
            If Table Is Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
            Buffer = Enumerable.Repeat(Of Object)(DBNull.Value, Table.Columns.Count).ToArray
        End Sub

        Public Sub Update()
            If Buffer Is Nothing Then Throw New InvalidOperationException("No record is being added.")
            JetFile.Insert(Conn.Path, Table.Name, Buffer)
            Buffer = Nothing
        End Sub

        Public Sub Close()
            If Table Is Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
            Table = Nothing
            Buffer = Nothing
        End Sub

        Public ReadOnly Property State As ObjectStateEnum
            Get
                Return If(Table Is Nothing, ObjectStateEnum.adStateClosed, ObjectStateEnum.adStateOpen)
            End Get
        End Property
    End Class

    Public Class Fields
        Private ReadOnly Owner As Recordset

        Friend Sub New(ByVal owner As Recordset)
            Me.Owner = owner
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Object) As Field
            Get
                Return New Field(Owner, Owner.Column(CStr(Index)))
            End Get
        End Property
    End Class

    Public Class Field
        Private ReadOnly Owner As Recordset
        Private ReadOnly Index As Integer

        Friend Sub New(ByVal owner As Recordset, ByVal index As Integer)
            Me.Owner = owner
            Me.Index = index
        End Sub

        ''' <summary>The value in the record being added, converted to the column's type.</summary>
        Public Property Value As Object
            Get
                Return Owner.Buffer(Index)
            End Get
            Set(ByVal v As Object)
                Owner.Buffer(Index) = JetFile.ToColumnType(Owner.ColumnDef(Index), v)
            End Set
        End Property
    End Class

End Namespace
