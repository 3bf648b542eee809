Imports System.ComponentModel
Imports System.Data.Objects.DataClasses
Imports System.Runtime.Serialization
Imports System.Xml.Serialization

Namespace Produzione.Model

    ''' <summary>
    ''' Entity of the AttivitaMacchine set in ProduzioneDataModel. The Name here must equal the type
    ''' name in the model's metadata, or EF cannot map the class.
    ''' </summary>
    <EdmEntityTypeAttribute(NamespaceName:="LinqDataAccess.Produzione.Model", Name:="AttivitaMacchine")>
    <Serializable()>
    <DataContractAttribute(IsReference:=True)>
    Public Class AttivitaMacchine
        Inherits EntityObject

        ''' <summary>
        ''' Id is the key and is not nullable; for a new entity it stays 0 unless assigned.
        ''' </summary>
        <EdmScalarPropertyAttribute(EntityKeyProperty:=True, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property Id() As Global.System.Int32
            Get
                Return _Id
            End Get
            Set(value As Global.System.Int32)
                ' Equal values are skipped, so the key is only reported as changing when it really
                ' changes.
                If (_Id <> value) Then
                    ReportPropertyChanging("Id")
                    _Id = StructuralObject.SetValidValue(value)
                    ReportPropertyChanged("Id")
                End If
            End Set
        End Property

        Private _Id As Global.System.Int32

        ''' <summary>
        ''' FK_Macchina holds the machine's id as a plain integer. No relationship is declared for
        ''' it, so there is no navigation property to follow.
        ''' </summary>
        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property FK_Macchina() As Global.System.Int32
            Get
                Return _FK_Macchina
            End Get
            Set(value As Global.System.Int32)
                ReportPropertyChanging("FK_Macchina")
                _FK_Macchina = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("FK_Macchina")
            End Set
        End Property

        Private _FK_Macchina As Global.System.Int32

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property Descrizione() As Global.System.String
            Get
                Return _Descrizione
            End Get
            Set(value As Global.System.String)
                ReportPropertyChanging("Descrizione")
                ' The False argument marks the column as not nullable: assigning Nothing throws a
                ' ConstraintException instead of storing a null.
                _Descrizione = StructuralObject.SetValidValue(value, False)
                ReportPropertyChanged("Descrizione")
            End Set
        End Property

        Private _Descrizione As Global.System.String

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property Attivo() As Global.System.Boolean
            Get
                Return _Attivo
            End Get
            Set(value As Global.System.Boolean)
                ' Attivo is a non-nullable Boolean, so a new entity starts with False until it is
                ' set.
                ReportPropertyChanging("Attivo")
                _Attivo = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("Attivo")
            End Set
        End Property

        Private _Attivo As Global.System.Boolean

    End Class

End Namespace
