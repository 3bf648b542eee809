Imports System.ComponentModel
Imports System.Data.Objects.DataClasses
Imports System.Runtime.Serialization
Imports System.Xml.Serialization

Namespace Produzione.Model

    ''' <summary>
    ''' Binds the class to the entity type lavoro in the LinqDataAccess.Produzione.Model namespace
    ''' of the conceptual model, so these names must match the model exactly. Serializable and
    ''' DataContract with IsReference:=True let instances go through binary and WCF serialization.
    ''' IsReference keeps an object that is reached twice in a graph as one shared instance.
    ''' </summary>
    <EdmEntityTypeAttribute(NamespaceName:="LinqDataAccess.Produzione.Model", Name:="lavoro")>
    <Serializable()>
    <DataContractAttribute(IsReference:=True)>
    Public Class lavoro
        Inherits EntityObject

        ''' <summary>
        ''' Entity key: the change tracker identifies each lavoro by this value, so one context
        ''' cannot hold two attached instances with the same id.
        ''' </summary>
        <EdmScalarPropertyAttribute(EntityKeyProperty:=True, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property id() As Global.System.Int32
            Get
                Return _id
            End Get
            Set(value As Global.System.Int32)
                ' Assigning the current key does nothing. Only a real change is reported, and the
                ' tracker refuses key changes on an entity it already tracks, so set id before the
                ' entity is added or attached.
                If (_id <> value) Then
                    ReportPropertyChanging("id")
                    _id = StructuralObject.SetValidValue(value)
                    ReportPropertyChanged("id")
                End If
            End Set
        End Property

        Private _id As Global.System.Int32

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property descrizione() As Global.System.String
            Get
                Return _descrizione
            End Get
            Set(value As Global.System.String)
                ReportPropertyChanging("descrizione")
                ' Passing False makes SetValidValue throw on Nothing. By then the Changing notice
                ' above has already gone out, but the field keeps its old value and no Changed
                ' notice follows.
                _descrizione = StructuralObject.SetValidValue(value, False)
                ReportPropertyChanged("descrizione")
            End Set
        End Property

        ''' <summary>
        ''' Starts as Nothing because the null check runs only in the setter, so a new lavoro whose
        ''' descrizione is never assigned still carries Nothing.
        ''' </summary>
        Private _descrizione As Global.System.String

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property zona() As Global.System.Int32
            Get
                Return _zona
            End Get
            Set(value As Global.System.Int32)
                ' Non-key setters report on every assignment, even when the new value equals the
                ' old one, so PropertyChanging and PropertyChanged fire each time.
                ReportPropertyChanging("zona")
                _zona = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("zona")
            End Set
        End Property

        Private _zona As Global.System.Int32

        ''' <summary>
        ''' Nullable in the model: Nothing means no value. Reading .Value while HasValue is False
        ''' throws, so test HasValue or use GetValueOrDefault.
        ''' </summary>
        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True)>
        <DataMemberAttribute()>
        Public Property ripiena() As Nullable(Of Global.System.Boolean)
            Get
                Return _ripiena
            End Get
            Set(value As Nullable(Of Global.System.Boolean))
                ReportPropertyChanging("ripiena")
                _ripiena = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("ripiena")
            End Set
        End Property

        Private _ripiena As Nullable(Of Global.System.Boolean)

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property attivo() As Global.System.Boolean
            Get
                Return _attivo
            End Get
            Set(value As Global.System.Boolean)
                ReportPropertyChanging("attivo")
                _attivo = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("attivo")
            End Set
        End Property

        Private _attivo As Global.System.Boolean

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property posizione() As Global.System.Int32
            Get
                Return _posizione
            End Get
            Set(value As Global.System.Int32)
                ReportPropertyChanging("posizione")
                _posizione = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("posizione")
            End Set
        End Property

        Private _posizione As Global.System.Int32

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property cemento() As Global.System.Double
            Get
                Return _cemento
            End Get
            Set(value As Global.System.Double)
                ReportPropertyChanging("cemento")
                ' SetValidValue passes value types through unchanged, so any Double, including a
                ' negative number or NaN, is stored as given.
                _cemento = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("cemento")
            End Set
        End Property

        Private _cemento As Global.System.Double

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property fluidificante() As Global.System.Double
            Get
                Return _fluidificante
            End Get
            Set(value As Global.System.Double)
                ReportPropertyChanging("fluidificante")
                _fluidificante = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("fluidificante")
            End Set
        End Property

        Private _fluidificante As Global.System.Double

    End Class

End Namespace
