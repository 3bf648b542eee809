Imports System.ComponentModel
Imports System.Data.Objects.DataClasses
Imports System.Runtime.Serialization
Imports System.Xml.Serialization

Namespace DAL.Model

    ''' <summary>
    ''' A site row; it is the Many end of FK_cantiere_livelli and the One end of
    ''' FK_sondaggi_cantiere, yet exposes no navigation property, so those links are reached from
    ''' livelli.cantiere and sondaggi.cantiere1.
    ''' </summary>
    <EdmEntityTypeAttribute(NamespaceName:="EVNODOR.Controls.DAL.Model", Name:="cantiere")>
    <Serializable()>
    <DataContractAttribute(IsReference:=True)>
    Public Class cantiere
        Inherits EntityObject

        <EdmScalarPropertyAttribute(EntityKeyProperty:=True, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property id() As Global.System.Int32
            Get
                Return _id
            End Get
            Set(value As Global.System.Int32)
                ' Equal ids are skipped, so writing the current key again on an attached site does
                ' not raise the key-change error.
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
                ' Nothing is refused with a ConstraintException.
                _nome = StructuralObject.SetValidValue(value, False)
                ReportPropertyChanged("nome")
            End Set
        End Property

        Private _nome As Global.System.String

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True)>
        <DataMemberAttribute()>
        Public Property livello() As Nullable(Of Global.System.Int32)
            Get
                ' Nullable, in line with the ZeroOrOne multiplicity declared for the livelli end
                ' of FK_cantiere_livelli; Nothing means no level.
                Return _livello
            End Get
            Set(value As Nullable(Of Global.System.Int32))
                ReportPropertyChanging("livello")
                ' SetValidValue passes a Nullable through as it is, so Nothing is stored
                ' unchanged.
                _livello = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("livello")
            End Set
        End Property

        Private _livello As Nullable(Of Global.System.Int32)

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property attivo() As Global.System.Boolean
            Get
                ' A plain flag: nothing in this class hides inactive sites, so each query has to
                ' filter on attivo itself.
                Return _attivo
            End Get
            Set(value As Global.System.Boolean)
                ReportPropertyChanging("attivo")
                _attivo = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("attivo")
            End Set
        End Property

        Private _attivo As Global.System.Boolean

    End Class

End Namespace
