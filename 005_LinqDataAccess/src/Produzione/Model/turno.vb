Imports System.ComponentModel
Imports System.Data.Objects.DataClasses
Imports System.Runtime.Serialization
Imports System.Xml.Serialization

Namespace Produzione.Model

    ''' <summary>
    ''' Maps this class to the "turno" entity type, which holds an integer key and one required
    ''' string.
    ''' </summary>
    <EdmEntityTypeAttribute(NamespaceName:="LinqDataAccess.Produzione.Model", Name:="turno")>
    <Serializable()>
    <DataContractAttribute(IsReference:=True)>
    Public Class turno
        Inherits EntityObject

        <EdmScalarPropertyAttribute(EntityKeyProperty:=True, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property id() As Global.System.Int32
            Get
                Return _id
            End Get
            Set(value As Global.System.Int32)
                ' The guard ensures only an actual change of the key reaches the change tracker,
                ' which refuses key changes on attached entities.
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
        Public Property nome() As Global.System.String
            Get
                Return _nome
            End Get
            Set(value As Global.System.String)
                ReportPropertyChanging("nome")
                ' Because of False, a Nothing nome makes SetValidValue throw a
                ' ConstraintException. The changing notification has already been raised at that
                ' point, so listeners can see a change that never completes.
                _nome = StructuralObject.SetValidValue(value, False)
                ReportPropertyChanged("nome")
            End Set
        End Property

        Private _nome As Global.System.String

    End Class

End Namespace
