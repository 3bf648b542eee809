Imports System.ComponentModel
Imports System.Data.Objects.DataClasses
Imports System.Runtime.Serialization
Imports System.Xml.Serialization

Namespace Produzione.Model

    ''' <summary>
    ''' Maps the class to the entity type macchine. The attributes play the same roles as on lavoro,
    ''' and IsReference:=True keeps shared references intact during DataContract serialization.
    ''' </summary>
    <EdmEntityTypeAttribute(NamespaceName:="LinqDataAccess.Produzione.Model", Name:="macchine")>
    <Serializable()>
    <DataContractAttribute(IsReference:=True)>
    Public Class macchine
        Inherits EntityObject

        <EdmScalarPropertyAttribute(EntityKeyProperty:=True, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property id() As Global.System.Int32
            Get
                Return _id
            End Get
            Set(value As Global.System.Int32)
                ' Assigning the current id does nothing. A different id is reported as a key
                ' change, which the context refuses once this entity is tracked.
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
                ' Nothing is rejected with an exception after PropertyChanging has fired, and the
                ' old description stays in place.
                _descrizione = StructuralObject.SetValidValue(value, False)
                ReportPropertyChanged("descrizione")
            End Set
        End Property

        Private _descrizione As Global.System.String

        ''' <summary>
        ''' Nullable Double: Nothing stands for no tonnellate value and is distinct from 0, so check
        ''' HasValue before reading .Value.
        ''' </summary>
        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True)>
        <DataMemberAttribute()>
        Public Property tonnellate() As Nullable(Of Global.System.Double)
            Get
                Return _tonnellate
            End Get
            Set(value As Nullable(Of Global.System.Double))
                ReportPropertyChanging("tonnellate")
                _tonnellate = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("tonnellate")
            End Set
        End Property

        ''' <summary>
        ''' Starts as Nothing, so a new macchine has no tonnellate until one is assigned.
        ''' </summary>
        Private _tonnellate As Nullable(Of Global.System.Double)

        ''' <summary>
        ''' Not nullable, so an unassigned mq reads as 0 rather than Nothing, and callers cannot
        ''' tell an unset mq from a real zero.
        ''' </summary>
        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property mq() As Global.System.Double
            Get
                Return _mq
            End Get
            Set(value As Global.System.Double)
                ReportPropertyChanging("mq")
                _mq = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("mq")
            End Set
        End Property

        Private _mq As Global.System.Double

    End Class

End Namespace
