Imports System.ComponentModel
Imports System.Data.Objects.DataClasses
Imports System.Runtime.Serialization
Imports System.Xml.Serialization

Namespace Produzione.Model

    ''' <summary>
    ''' Entity type esplosivo, with only a key and a required description and no relationships
    ''' declared in this class.
    ''' </summary>
    <EdmEntityTypeAttribute(NamespaceName:="LinqDataAccess.Produzione.Model", Name:="esplosivo")>
    <Serializable()>
    <DataContractAttribute(IsReference:=True)>
    Public Class esplosivo
        Inherits EntityObject

        <EdmScalarPropertyAttribute(EntityKeyProperty:=True, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property id() As Global.System.Int32
            Get
                Return _id
            End Get
            Set(value As Global.System.Int32)
                ' An unchanged id is skipped, so it never reaches Entity Framework's check against
                ' modifying keys of attached entities.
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
                ' A null descrizione makes SetValidValue throw a ConstraintException after
                ' PropertyChanging has been raised, and the old value is kept.
                _descrizione = StructuralObject.SetValidValue(value, False)
                ReportPropertyChanged("descrizione")
            End Set
        End Property

        Private _descrizione As Global.System.String

    End Class

End Namespace
