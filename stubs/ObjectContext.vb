' Stand-in for the Entity Framework object layer (System.Data.Entity), which does not run under Mono here:
' only the members that Model1.Designer.vb and its callers use. Each entity set is the table of that name in
' the database that the connection's "provider connection string" names, reached through the SqlCe stand-in.
Imports System.Configuration
Imports System.Data.Common
Imports System.Data.EntityClient
Imports System.Data.Objects.DataClasses
Imports System.Data.SqlServerCe
Imports System.Globalization
Imports System.Reflection

Namespace System.Data.Objects.DataClasses

    <AttributeUsage(AttributeTargets.Class)>
    Public NotInheritable Class EdmEntityTypeAttribute
        Inherits Attribute
        Public NamespaceName As String
        Public Name As String
    End Class

    <AttributeUsage(AttributeTargets.Property)>
    Public NotInheritable Class EdmScalarPropertyAttribute
        Inherits Attribute
        Public EntityKeyProperty As Boolean
        Public IsNullable As Boolean = True
    End Class

    Public MustInherit Class StructuralObject

        ' No change tracking is kept: SaveChanges inserts the objects that were added.
        Protected Sub ReportPropertyChanging(ByVal member As String)
        End Sub

        Protected Sub ReportPropertyChanged(ByVal member As String)
        End Sub

        Protected Shared Function SetValidValue(Of T)(ByVal value As T) As T
            Return value
        End Function

        Protected Shared Function SetValidValue(ByVal value As String, ByVal isNullable As Boolean) As String
            If value Is Nothing AndAlso Not isNullable Then Throw New ConstraintException("This property cannot be set to a null value.")
            Return value
        End Function
    End Class

    Public MustInherit Class EntityObject
        Inherits StructuralObject
    End Class

End Namespace

Namespace System.Data.EntityClient

    Public Class EntityConnection

        ' "name=X" takes the connection string X from the config; its "provider connection string" names the database.
        Public Sub New(ByVal connectionString As String)
            Dim builder As New DbConnectionStringBuilder With {.ConnectionString = connectionString}
            If builder.ContainsKey("name") Then
                builder.ConnectionString = ConfigurationManager.ConnectionStrings(CStr(builder("name"))).ConnectionString
            End If
            StoreConnection = New SqlCeConnection(CStr(builder("provider connection string")))
        End Sub

        Public ReadOnly Property StoreConnection As SqlCeConnection
    End Class

End Namespace

Namespace System.Data.Objects

    Public Class ObjectContextOptions
        Public Property LazyLoadingEnabled As Boolean
    End Class

    Public Class ObjectContext
        Implements IDisposable

        Private ReadOnly added As New List(Of KeyValuePair(Of String, Object))

        Public Sub New(ByVal connectionString As String, ByVal defaultContainerName As String)
            Me.New(New EntityConnection(connectionString), defaultContainerName)
        End Sub

        ''' <summary>
        ''' The container name is dropped here, whereas Entity Framework's ObjectContext keeps it as
        ''' DefaultContainerName.
        ''' </summary>
        Public Sub New(ByVal connection As EntityConnection, ByVal defaultContainerName As String)
            Me.Connection = connection
        End Sub

        Public ReadOnly Property Connection As EntityConnection
        Public ReadOnly Property ContextOptions As New ObjectContextOptions

        Public Function CreateObjectSet(Of TEntity As {Class, New})(ByVal entitySetName As String) As ObjectSet(Of TEntity)
            Return New ObjectSet(Of TEntity)(Connection.StoreConnection, entitySetName)
        End Function

        Public Sub AddObject(ByVal entitySetName As String, ByVal entity As Object)
            added.Add(New KeyValuePair(Of String, Object)(entitySetName, entity))
        End Sub

        ' Inserts each added object as a row of its set's table, all in one transaction; returns how many.
        Public Function SaveChanges() As Integer
            ' Modified and deleted objects are never written by this stub, unlike Entity
            ' Framework's SaveChanges, which saves every tracked change.
            Dim con = Connection.StoreConnection
            con.Open()
            Try
                Using tx = con.BeginTransaction()
                    For Each pair In added
                        Dim props = ScalarProperties(pair.Value.GetType())
                        Dim com As New SqlCeCommand(String.Format("INSERT INTO [{0}] ([{1}]) VALUES (@{2})", pair.Key,
                            String.Join("], [", props.Select(Function(p) p.Name)), String.Join(", @", props.Select(Function(p) p.Name))), con)
                        com.Transaction = tx
                        For Each p In props
                            com.Parameters.AddWithValue("@" & p.Name, If(p.GetValue(pair.Value), DBNull.Value))
                        Next
                        com.ExecuteNonQuery()
                    Next
                    tx.Commit()
                End Using
            Finally
                con.Close()
            End Try
            Dim count = added.Count
            added.Clear()
            Return count
        End Function

        Friend Shared Function ScalarProperties(ByVal type As Type) As PropertyInfo()
            Return type.GetProperties().Where(Function(p) p.IsDefined(GetType(EdmScalarPropertyAttribute))).ToArray()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Connection.StoreConnection.Dispose()
        End Sub
    End Class

    ' Enumerating the set reads the rows of its table into entities by their scalar properties.
    Public Class ObjectSet(Of TEntity As {Class, New})
        Implements IEnumerable(Of TEntity)

        Private ReadOnly con As SqlCeConnection
        Private ReadOnly name As String

        Friend Sub New(ByVal con As SqlCeConnection, ByVal name As String)
            Me.con = con
            Me.name = name
        End Sub

        ''' <summary>
        ''' Each enumeration runs a full SELECT and builds new objects, so LINQ operators on the set
        ''' run in memory; Entity Framework's ObjectSet is an IQueryable that turns them into SQL.
        ''' </summary>
        Public Function GetEnumerator() As IEnumerator(Of TEntity) Implements IEnumerable(Of TEntity).GetEnumerator
            Dim rows As New List(Of TEntity)
            Dim props = ObjectContext.ScalarProperties(GetType(TEntity))
            con.Open()
            Try
                Using reader = New SqlCeCommand("SELECT * FROM [" & name & "]", con).ExecuteReader()
                    While reader.Read()
                        Dim entity As New TEntity()
                        For Each p In props
                            Dim value = reader(p.Name)
                            If value IsNot DBNull.Value Then
                                p.SetValue(entity, Convert.ChangeType(value, If(Nullable.GetUnderlyingType(p.PropertyType), p.PropertyType), CultureInfo.InvariantCulture))
                            End If
                        Next
                        rows.Add(entity)
                    End While
                End Using
            Finally
                con.Close()
            End Try
            Return rows.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

End Namespace
