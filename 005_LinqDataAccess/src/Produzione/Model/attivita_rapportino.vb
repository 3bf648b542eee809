Imports System.ComponentModel
Imports System.Data.Objects.DataClasses
Imports System.Runtime.Serialization
Imports System.Xml.Serialization

Namespace Produzione.Model

    ''' <summary>
    ''' Entity Framework maps this class to the conceptual entity type attivita_rapportino in the
    ''' LinqDataAccess.Produzione.Model namespace. IsReference:=True makes the data contract
    ''' serializer write object references, so an entity reached twice through navigation properties
    ''' is emitted once instead of being repeated.
    ''' </summary>
    <EdmEntityTypeAttribute(NamespaceName:="LinqDataAccess.Produzione.Model", Name:="attivita_rapportino")>
    <Serializable()>
    <DataContractAttribute(IsReference:=True)>
    Public Class attivita_rapportino
        Inherits EntityObject

        ''' <summary>
        ''' EntityKeyProperty:=True makes Id the identity the ObjectContext uses to track, attach
        ''' and look up this entity.
        ''' </summary>
        <EdmScalarPropertyAttribute(EntityKeyProperty:=True, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property Id() As Global.System.Int32
            Get
                Return _Id
            End Get
            Set(value As Global.System.Int32)
                ' Only a real change reaches the change tracker. Entity Framework rejects
                ' modifying a key member of an attached entity, so with this check, assigning the
                ' current Id again does nothing instead of throwing.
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
        Public Property FK_Rapportino() As Global.System.Int32
            Get
                Return _FK_Rapportino
            End Get
            Set(value As Global.System.Int32)
                ' Unlike Id, there is no equality check here. Every assignment raises
                ' PropertyChanging and PropertyChanged and reaches the change tracker, even when
                ' the new value equals the old one.
                ReportPropertyChanging("FK_Rapportino")
                _FK_Rapportino = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("FK_Rapportino")
            End Set
        End Property

        Private _FK_Rapportino As Global.System.Int32

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True)>
        <DataMemberAttribute()>
        Public Property DescrizioneAttivita() As Global.System.String
            Get
                Return _DescrizioneAttivita
            End Get
            Set(value As Global.System.String)
                ReportPropertyChanging("DescrizioneAttivita")
                ' The True argument lets SetValidValue accept Nothing, matching IsNullable:=True
                ' above, so a null description is stored unchanged.
                _DescrizioneAttivita = StructuralObject.SetValidValue(value, True)
                ReportPropertyChanged("DescrizioneAttivita")
            End Set
        End Property

        Private _DescrizioneAttivita As Global.System.String

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property Generica() As Global.System.Boolean
            Get
                Return _Generica
            End Get
            Set(value As Global.System.Boolean)
                ReportPropertyChanging("Generica")
                _Generica = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("Generica")
            End Set
        End Property

        Private _Generica As Global.System.Boolean

        <XmlIgnoreAttribute()>
        <SoapIgnoreAttribute()>
        <DataMemberAttribute()>
        <EdmRelationshipNavigationPropertyAttribute("LinqDataAccess.Produzione.Model", "FK_attivita_rapportino_rapportino", "rapportino")>
        Public Property rapportino() As rapportino
            Get
                ' Reads the related rapportino through the FK_attivita_rapportino_rapportino
                ' association and its "rapportino" role. It returns Nothing when no related entity
                ' is present.
                Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of rapportino)("LinqDataAccess.Produzione.Model.FK_attivita_rapportino_rapportino", "rapportino").Value
            End Get
            Set(value As rapportino)
                ' Assigning Nothing removes the relationship. This setter changes only the
                ' association; it does not write the scalar FK_Rapportino.
                CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of rapportino)("LinqDataAccess.Produzione.Model.FK_attivita_rapportino_rapportino", "rapportino").Value = value
            End Set
        End Property

        ''' <summary>
        ''' Browsable(False) hides this property from designers and property grids. It exposes the
        ''' EntityReference itself, so callers can call Load, check IsLoaded or work with its
        ''' EntityKey rather than the related object.
        ''' </summary>
        <BrowsableAttribute(False)>
        <DataMemberAttribute()>
        Public Property rapportinoReference() As EntityReference(Of rapportino)
            Get
                Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of rapportino)("LinqDataAccess.Produzione.Model.FK_attivita_rapportino_rapportino", "rapportino")
            End Get
            Set(value As EntityReference(Of rapportino))
                ' A Nothing reference is ignored. Any other reference goes to
                ' InitializeRelatedReference, which installs it as this entity's end of the
                ' association, as when the data contract serializer rebuilds the object graph.
                If (Not value Is Nothing) Then
                    CType(Me, IEntityWithRelationships).RelationshipManager.InitializeRelatedReference(Of rapportino)("LinqDataAccess.Produzione.Model.FK_attivita_rapportino_rapportino", "rapportino", value)
                End If
            End Set
        End Property

    End Class

End Namespace
