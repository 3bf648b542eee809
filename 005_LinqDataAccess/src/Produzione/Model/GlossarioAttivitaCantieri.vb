Imports System.ComponentModel
Imports System.Data.Objects.DataClasses
Imports System.Runtime.Serialization
Imports System.Xml.Serialization

Namespace Produzione.Model

    ''' <summary>
    ''' Entity of the GlossarioAttivitaCantieri set. No relationship attribute in
    ''' ProduzioneDataModel involves it, so it is read on its own.
    ''' </summary>
    <EdmEntityTypeAttribute(NamespaceName:="LinqDataAccess.Produzione.Model", Name:="GlossarioAttivitaCantieri")>
    <Serializable()>
    <DataContractAttribute(IsReference:=True)>
    Public Class GlossarioAttivitaCantieri
        Inherits EntityObject

        ''' <summary>
        ''' Integer key of the entity; a new object starts with Id 0.
        ''' </summary>
        <EdmScalarPropertyAttribute(EntityKeyProperty:=True, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property Id() As Global.System.Int32
            Get
                Return _Id
            End Get
            Set(value As Global.System.Int32)
                ' The key setter fires change notifications only for a different value.
                If (_Id <> value) Then
                    ReportPropertyChanging("Id")
                    _Id = StructuralObject.SetValidValue(value)
                    ReportPropertyChanged("Id")
                End If
            End Set
        End Property

        Private _Id As Global.System.Int32

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property Nome() As Global.System.String
            Get
                Return _Nome
            End Get
            Set(value As Global.System.String)
                ReportPropertyChanging("Nome")
                ' Nome is declared not nullable: SetValidValue with False rejects Nothing with a
                ' ConstraintException, while an empty string passes.
                _Nome = StructuralObject.SetValidValue(value, False)
                ReportPropertyChanged("Nome")
            End Set
        End Property

        Private _Nome As Global.System.String

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property Attivo() As Global.System.Boolean
            Get
                Return _Attivo
            End Get
            Set(value As Global.System.Boolean)
                ' Like the other non-key scalars, Attivo reports a change on every assignment,
                ' even of the same value.
                ReportPropertyChanging("Attivo")
                _Attivo = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("Attivo")
            End Set
        End Property

        Private _Attivo As Global.System.Boolean

    End Class

End Namespace
