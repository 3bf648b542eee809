Imports System.ComponentModel
Imports System.Data.Objects.DataClasses
Imports System.Runtime.Serialization
Imports System.Xml.Serialization

Namespace Produzione.Model

    ''' <summary>
    ''' Maps this class to the "setup" entity type. Each setter is bracketed by
    ''' ReportPropertyChanging and ReportPropertyChanged, so an object context can track edits to
    ''' it.
    ''' </summary>
    <EdmEntityTypeAttribute(NamespaceName:="LinqDataAccess.Produzione.Model", Name:="setup")>
    <Serializable()>
    <DataContractAttribute(IsReference:=True)>
    Public Class setup
        Inherits EntityObject

        <EdmScalarPropertyAttribute(EntityKeyProperty:=True, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property id() As Global.System.Int32
            Get
                Return _id
            End Get
            Set(value As Global.System.Int32)
                ' Only a real change of the key is reported, because the tracker throws when a key
                ' change is reported on an attached entity.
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
        Public Property coefficiente() As Global.System.Int32
            Get
                Return _coefficiente
            End Get
            Set(value As Global.System.Int32)
                ' This is reported on every assignment, even of the same value, so a tracked setup
                ' is marked modified whenever coefficiente is set.
                ReportPropertyChanging("coefficiente")
                _coefficiente = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("coefficiente")
            End Set
        End Property

        Private _coefficiente As Global.System.Int32

    End Class

End Namespace
