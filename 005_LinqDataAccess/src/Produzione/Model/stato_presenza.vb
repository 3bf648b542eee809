Imports System.ComponentModel
Imports System.Data.Objects.DataClasses
Imports System.Runtime.Serialization
Imports System.Xml.Serialization

Namespace Produzione.Model

    ''' <summary>
    ''' Maps this class to "stato_presenza". Its key member is id_stato rather than id, so EntityKey
    ''' values and key lookups must use that name.
    ''' </summary>
    <EdmEntityTypeAttribute(NamespaceName:="LinqDataAccess.Produzione.Model", Name:="stato_presenza")>
    <Serializable()>
    <DataContractAttribute(IsReference:=True)>
    Public Class stato_presenza
        Inherits EntityObject

        <EdmScalarPropertyAttribute(EntityKeyProperty:=True, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property id_stato() As Global.System.Int32
            Get
                Return _id_stato
            End Get
            Set(value As Global.System.Int32)
                ' Same-value assignments skip reporting, which keeps a rewrite of the key on an
                ' attached entity from being rejected by the tracker.
                If (_id_stato <> value) Then
                    ReportPropertyChanging("id_stato")
                    _id_stato = StructuralObject.SetValidValue(value)
                    ReportPropertyChanged("id_stato")
                End If
            End Set
        End Property

        Private _id_stato As Global.System.Int32

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property descrizione() As Global.System.String
            Get
                Return _descrizione
            End Get
            Set(value As Global.System.String)
                ReportPropertyChanging("descrizione")
                ' The False argument declares descrizione non-nullable, so SetValidValue throws a
                ' ConstraintException when value is Nothing. That happens before the field changes
                ' but after ReportPropertyChanging has already run.
                _descrizione = StructuralObject.SetValidValue(value, False)
                ReportPropertyChanged("descrizione")
            End Set
        End Property

        Private _descrizione As Global.System.String

    End Class

End Namespace
