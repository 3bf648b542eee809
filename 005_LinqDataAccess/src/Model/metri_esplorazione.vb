Imports System.ComponentModel
Imports System.Data.Objects.DataClasses
Imports System.Runtime.Serialization
Imports System.Xml.Serialization

Namespace Model

    ''' <summary>
    ''' Maps this class to the EDM type metri_esplorazione of namespace
    ''' LinqDataAccess.Produzione.Model, although the class sits in the Model namespace.
    ''' ProduzioneDataModel exposes it as the metri_esplorazione set.
    ''' </summary>
    <EdmEntityTypeAttribute(NamespaceName:="LinqDataAccess.Produzione.Model", Name:="metri_esplorazione")>
    <Serializable()>
    <DataContractAttribute(IsReference:=True)>
    Public Class metri_esplorazione
        Inherits EntityObject

        ''' <summary>
        ''' This is the entity key: the context identifies a tracked row by Id.
        ''' </summary>
        <EdmScalarPropertyAttribute(EntityKeyProperty:=True, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property Id() As Global.System.Int32
            Get
                Return _Id
            End Get
            Set(value As Global.System.Int32)
                ' Assigning the value Id already holds raises no change notification, so setting
                ' the key of a tracked entity to its own number reports nothing.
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
        Public Property Data() As Global.System.DateTime
            Get
                Return _Data
            End Get
            Set(value As Global.System.DateTime)
                ' Unlike Id, this setter reports a change on every assignment, even of an equal
                ' value.
                ReportPropertyChanging("Data")
                _Data = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("Data")
            End Set
        End Property

        Private _Data As Global.System.DateTime

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property Turno() As Global.System.Int32
            Get
                Return _Turno
            End Get
            Set(value As Global.System.Int32)
                ' Turno is kept as a plain integer; no navigation property ties it to another
                ' entity.
                ReportPropertyChanging("Turno")
                _Turno = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("Turno")
            End Set
        End Property

        Private _Turno As Global.System.Int32

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property Metri() As Global.System.Decimal
            Get
                Return _Metri
            End Get
            Set(value As Global.System.Decimal)
                ReportPropertyChanging("Metri")
                ' SetValidValue returns the Decimal unchanged. Metri is a non-nullable value type,
                ' so assigning Nothing in VB stores 0.
                _Metri = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("Metri")
            End Set
        End Property

        Private _Metri As Global.System.Decimal

    End Class

End Namespace
