Imports System.ComponentModel
Imports System.Data.Objects.DataClasses
Imports System.Runtime.Serialization
Imports System.Xml.Serialization

Namespace DAL.Model

    ''' <summary>
    ''' A worker row, the only entity of this model keyed by a string.
    ''' </summary>
    <EdmEntityTypeAttribute(NamespaceName:="EVNODOR.Controls.DAL.Model", Name:="operaio")>
    <Serializable()>
    <DataContractAttribute(IsReference:=True)>
    Public Class operaio
        Inherits EntityObject

        <EdmScalarPropertyAttribute(EntityKeyProperty:=True, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property matricola() As Global.System.String
            Get
                Return _matricola
            End Get
            Set(value As Global.System.String)
                ' Equal values are skipped, so assigning the current matricola again does not hit
                ' the key-change error on an attached worker.
                If (_matricola <> value) Then
                    ReportPropertyChanging("matricola")
                    ' Nothing throws a ConstraintException before the field changes.
                    _matricola = StructuralObject.SetValidValue(value, False)
                    ReportPropertyChanged("matricola")
                End If
            End Set
        End Property

        Private _matricola As Global.System.String

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property cognome() As Global.System.String
            Get
                Return _cognome
            End Get
            Set(value As Global.System.String)
                ReportPropertyChanging("cognome")
                ' Like nome, Nothing is refused, so a worker can only be stored with some non-null
                ' surname text.
                _cognome = StructuralObject.SetValidValue(value, False)
                ReportPropertyChanged("cognome")
            End Set
        End Property

        Private _cognome As Global.System.String

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property nome() As Global.System.String
            Get
                Return _nome
            End Get
            Set(value As Global.System.String)
                ' Not nullable; assigning Nothing throws a ConstraintException.
                ReportPropertyChanging("nome")
                _nome = StructuralObject.SetValidValue(value, False)
                ReportPropertyChanged("nome")
            End Set
        End Property

        Private _nome As Global.System.String

    End Class

End Namespace
