Option Strict On
Option Explicit On

Imports System
Imports System.Data.Objects
Imports System.Data.Objects.DataClasses
Imports System.Runtime.Serialization
Imports System.Xml.Serialization


<System.Data.Objects.DataClasses.EdmEntityTypeAttribute(NamespaceName:="MyDataModel", Name:="Chat"),  _
 System.Runtime.Serialization.DataContractAttribute(IsReference:=true),  _
 Serializable()>  _
Partial Public Class Chat
    Inherits System.Data.Objects.DataClasses.EntityObject
    
    Public Shared Function CreateChat(id As Integer) As Chat
        Dim chat As Chat = New Chat()
        chat.ID = id
        Return chat
    End Function
    
    Private _ID As Integer
    
    <System.Runtime.Serialization.DataMemberAttribute(),  _
     System.Data.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty:=true, IsNullable:=false)>  _
    Public Property ID() As Integer
        Get
            Return Me._ID
        End Get
        Set
            If (Me._ID <> value) Then
                Me.ReportPropertyChanging("ID")
                Me._ID = System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value)
                Me.ReportPropertyChanged("ID")
            End If
        End Set
    End Property
    
    Private _User_Nick As String
    
    <System.Runtime.Serialization.DataMemberAttribute(),  _
     System.Data.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true)>  _
    Public Property User_Nick() As String
        Get
            Return Me._User_Nick
        End Get
        Set
            Me.ReportPropertyChanging("User_Nick")
            Me._User_Nick = System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value,true)
            Me.ReportPropertyChanged("User_Nick")
        End Set
    End Property
    
    Private _Time As Global.System.Nullable(Of Date)
    
    <System.Runtime.Serialization.DataMemberAttribute(),  _
     System.Data.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true)>  _
    Public Property Time() As Global.System.Nullable(Of Date)
        Get
            Return Me._Time
        End Get
        Set
            Me.ReportPropertyChanging("Time")
            Me._Time = System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value)
            Me.ReportPropertyChanged("Time")
        End Set
    End Property
    
    Private _Msg As String
    
    <System.Runtime.Serialization.DataMemberAttribute(),  _
     System.Data.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true)>  _
    Public Property Msg() As String
        Get
            Return Me._Msg
        End Get
        Set
            Me.ReportPropertyChanging("Msg")
            Me._Msg = System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value,true)
            Me.ReportPropertyChanged("Msg")
        End Set
    End Property
    
End Class

Partial Public Class MyDataEntities
    Inherits System.Data.Objects.ObjectContext
    
    Private _Chats As ObjectSet(Of Chat)
    
    Public Sub New()
        MyBase.New("name=MyDataEntities", "MyDataEntities")
        Me.ContextOptions.LazyLoadingEnabled = true
    End Sub
    
    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString, "MyDataEntities")
        Me.ContextOptions.LazyLoadingEnabled = true
    End Sub
    
    Public Sub New(ByVal connection As System.Data.EntityClient.EntityConnection)
        MyBase.New(connection, "MyDataEntities")
        Me.ContextOptions.LazyLoadingEnabled = true
    End Sub
    
    Public ReadOnly Property Chats() As System.Data.Objects.ObjectSet(Of Chat)
        Get
            If (Me._Chats Is Nothing) Then
                Me._Chats = MyBase.CreateObjectSet(Of Chat)("Chats")
            End If
            Return Me._Chats
        End Get
    End Property
    
    Public Sub AddToChats(ByVal chat As Chat)
        MyBase.AddObject("Chats", chat)
    End Sub
    
End Class
