Imports System.ComponentModel
Imports System.Data.Objects.DataClasses
Imports System.Runtime.Serialization
Imports System.Xml.Serialization

Namespace Produzione.Model

    ''' <summary>
    ''' Entity type cantiere in the same conceptual model. It holds only scalar columns and has no
    ''' navigation properties to other entities.
    ''' </summary>
    <EdmEntityTypeAttribute(NamespaceName:="LinqDataAccess.Produzione.Model", Name:="cantiere")>
    <Serializable()>
    <DataContractAttribute(IsReference:=True)>
    Public Class cantiere
        Inherits EntityObject

        ''' <summary>
        ''' Key member: the ObjectContext identifies and tracks cantiere instances by id.
        ''' </summary>
        <EdmScalarPropertyAttribute(EntityKeyProperty:=True, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property id() As Global.System.Int32
            Get
                Return _id
            End Get
            Set(value As Global.System.Int32)
                ' The value is compared first because Entity Framework refuses changes to the key
                ' of an attached entity. Re-assigning the current id is therefore a no-op.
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
                ' False forbids Nothing, so a null nome makes SetValidValue throw a
                ' ConstraintException. ReportPropertyChanging has already run by then, so a
                ' Changing notification goes out with no matching Changed and the field keeps its
                ' old value.
                _nome = StructuralObject.SetValidValue(value, False)
                ReportPropertyChanged("nome")
            End Set
        End Property

        Private _nome As Global.System.String

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property zona() As Global.System.Int32
            Get
                Return _zona
            End Get
            Set(value As Global.System.Int32)
                ' Int32 values pass SetValidValue unchanged with no range check. Notifications
                ' fire on every assignment, equal or not; attivo and posizione below behave the
                ' same way.
                ReportPropertyChanging("zona")
                _zona = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("zona")
            End Set
        End Property

        Private _zona As Global.System.Int32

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

    End Class

End Namespace
