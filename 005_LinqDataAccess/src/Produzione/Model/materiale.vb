Imports System.ComponentModel
Imports System.Data.Objects.DataClasses
Imports System.Runtime.Serialization
Imports System.Xml.Serialization

Namespace Produzione.Model

    ''' <summary>
    ''' Maps the class to the entity type materiale. It declares no navigation properties, so
    ''' related rows must be queried separately rather than reached from here.
    ''' </summary>
    <EdmEntityTypeAttribute(NamespaceName:="LinqDataAccess.Produzione.Model", Name:="materiale")>
    <Serializable()>
    <DataContractAttribute(IsReference:=True)>
    Public Class materiale
        Inherits EntityObject

        <EdmScalarPropertyAttribute(EntityKeyProperty:=True, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property id() As Global.System.Int32
            Get
                Return _id
            End Get
            Set(value As Global.System.Int32)
                ' Key guard: an equal value passes silently. A different id is reported as a key
                ' change and is refused once the entity is tracked.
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
                ' descrizione is required: False makes SetValidValue throw on Nothing.
                _descrizione = StructuralObject.SetValidValue(value, False)
                ReportPropertyChanged("descrizione")
            End Set
        End Property

        Private _descrizione As Global.System.String

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True)>
        <DataMemberAttribute()>
        Public Property unita() As Global.System.String
            Get
                Return _unita
            End Get
            Set(value As Global.System.String)
                ReportPropertyChanging("unita")
                ' True accepts Nothing, matching IsNullable:=True on the attribute, so unita may
                ' be left empty while descrizione may not. The flag passed here must agree with
                ' that attribute.
                _unita = StructuralObject.SetValidValue(value, True)
                ReportPropertyChanged("unita")
            End Set
        End Property

        Private _unita As Global.System.String

        ''' <summary>
        ''' InserimentoAutoRipiena is a plain Boolean with no null state, so a new materiale reads
        ''' False until it is set.
        ''' </summary>
        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property InserimentoAutoRipiena() As Global.System.Boolean
            Get
                Return _InserimentoAutoRipiena
            End Get
            Set(value As Global.System.Boolean)
                ReportPropertyChanging("InserimentoAutoRipiena")
                _InserimentoAutoRipiena = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("InserimentoAutoRipiena")
            End Set
        End Property

        Private _InserimentoAutoRipiena As Global.System.Boolean

        ''' <summary>
        ''' Nothing means no ValorePerMQRipiena value, which is distinct from 0. Callers using it in
        ''' arithmetic must handle HasValue = False first, since .Value then throws.
        ''' </summary>
        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True)>
        <DataMemberAttribute()>
        Public Property ValorePerMQRipiena() As Nullable(Of Global.System.Double)
            Get
                Return _ValorePerMQRipiena
            End Get
            Set(value As Nullable(Of Global.System.Double))
                ReportPropertyChanging("ValorePerMQRipiena")
                _ValorePerMQRipiena = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("ValorePerMQRipiena")
            End Set
        End Property

        Private _ValorePerMQRipiena As Nullable(Of Global.System.Double)

        ''' <summary>
        ''' Cemento and Fluidificante here are Boolean flags, while lavoro holds cemento and
        ''' fluidificante as Double amounts, so the matching names across the two classes do not
        ''' share a type.
        ''' </summary>
        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property Cemento() As Global.System.Boolean
            Get
                Return _Cemento
            End Get
            Set(value As Global.System.Boolean)
                ReportPropertyChanging("Cemento")
                _Cemento = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("Cemento")
            End Set
        End Property

        Private _Cemento As Global.System.Boolean

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property Fluidificante() As Global.System.Boolean
            Get
                Return _Fluidificante
            End Get
            Set(value As Global.System.Boolean)
                ReportPropertyChanging("Fluidificante")
                ' Like the other non-key setters, this one reports a change on every assignment,
                ' even when the flag keeps its value.
                _Fluidificante = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("Fluidificante")
            End Set
        End Property

        Private _Fluidificante As Global.System.Boolean

    End Class

End Namespace
