Imports System.ComponentModel
Imports System.Data.Objects.DataClasses
Imports System.Runtime.Serialization
Imports System.Xml.Serialization

Namespace DAL.Model

    ''' <summary>
    ''' The attributes map the class to the model's entity type of that name; IsReference keeps
    ''' object identity when a data-contract serializer writes graphs.
    ''' </summary>
    <EdmEntityTypeAttribute(NamespaceName:="EVNODOR.Controls.DAL.Model", Name:="anomalie_presenze_operai")>
    <Serializable()>
    <DataContractAttribute(IsReference:=True)>
    Public Class anomalie_presenze_operai
        Inherits EntityObject

        ''' <summary>
        ''' Id is the entity key: changing it on an attached object makes the state manager throw,
        ''' so it has to be set before AddObject.
        ''' </summary>
        <EdmScalarPropertyAttribute(EntityKeyProperty:=True, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property Id() As Global.System.Int32
            Get
                Return _Id
            End Get
            Set(value As Global.System.Int32)
                ' Only the key setter skips equal values, so reassigning the current Id does not
                ' trip the key-change check; the other setters report a change even when the value
                ' is the same.
                If (_Id <> value) Then
                    ReportPropertyChanging("Id")
                    ' For a value type SetValidValue returns the value unchanged; the
                    ' Changing/Changed pair around it is what marks the property modified for
                    ' SaveChanges.
                    _Id = StructuralObject.SetValidValue(value)
                    ReportPropertyChanged("Id")
                End If
            End Set
        End Property

        Private _Id As Global.System.Int32

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property Matricola() As Global.System.String
            Get
                Return _Matricola
            End Get
            Set(value As Global.System.String)
                ReportPropertyChanging("Matricola")
                ' False means not nullable: assigning Nothing throws a ConstraintException at once
                ' rather than failing later in SaveChanges.
                _Matricola = StructuralObject.SetValidValue(value, False)
                ReportPropertyChanged("Matricola")
            End Set
        End Property

        Private _Matricola As Global.System.String

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property Data() As Global.System.DateTime
            Get
                Return _Data
            End Get
            Set(value As Global.System.DateTime)
                ' DateTime keeps the time of day, so a query matching Data against a date at
                ' midnight misses rows stored with a time part.
                ReportPropertyChanging("Data")
                _Data = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("Data")
            End Set
        End Property

        Private _Data As Global.System.DateTime

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property TipoVariazione() As Global.System.String
            Get
                Return _TipoVariazione
            End Get
            Set(value As Global.System.String)
                ReportPropertyChanging("TipoVariazione")
                ' TipoVariazione is free text here; this class enforces no set of allowed values,
                ' only that it is not Nothing.
                _TipoVariazione = StructuralObject.SetValidValue(value, False)
                ReportPropertyChanged("TipoVariazione")
            End Set
        End Property

        Private _TipoVariazione As Global.System.String

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True)>
        <DataMemberAttribute()>
        Public Property Note() As Global.System.String
            Get
                Return _Note
            End Get
            Set(value As Global.System.String)
                ReportPropertyChanging("Note")
                ' True allows Nothing; Note is the only nullable property of this entity.
                _Note = StructuralObject.SetValidValue(value, True)
                ReportPropertyChanged("Note")
            End Set
        End Property

        Private _Note As Global.System.String

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property MatricolaCapoturno() As Global.System.String
            Get
                Return _MatricolaCapoturno
            End Get
            Set(value As Global.System.String)
                ' Typed as a string like operaio.matricola, but no relationship in this model
                ' links these columns to operaio, so any join has to be written in the query.
                ReportPropertyChanging("MatricolaCapoturno")
                _MatricolaCapoturno = StructuralObject.SetValidValue(value, False)
                ReportPropertyChanged("MatricolaCapoturno")
            End Set
        End Property

        Private _MatricolaCapoturno As Global.System.String

    End Class

End Namespace
