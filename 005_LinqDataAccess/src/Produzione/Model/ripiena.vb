Imports System.ComponentModel
Imports System.Data.Objects.DataClasses
Imports System.Runtime.Serialization
Imports System.Xml.Serialization

Namespace Produzione.Model

    ''' <summary>
    ''' Maps this class to the "ripiena" entity type of the conceptual model. NamespaceName and Name
    ''' must match the model exactly, or the Entity Framework cannot resolve the type when it
    ''' materializes query results. IsReference:=True makes DataContract serialization keep object
    ''' identity, so an entity reached twice through relationships is written once and referenced
    ''' after that.
    ''' </summary>
    <EdmEntityTypeAttribute(NamespaceName:="LinqDataAccess.Produzione.Model", Name:="ripiena")>
    <Serializable()>
    <DataContractAttribute(IsReference:=True)>
    Public Class ripiena
        Inherits EntityObject

        ''' <summary>
        ''' EntityKeyProperty:=True marks id as the entity key, so the object context identifies and
        ''' tracks each ripiena by this value.
        ''' </summary>
        <EdmScalarPropertyAttribute(EntityKeyProperty:=True, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property id() As Global.System.Int32
            Get
                Return _id
            End Get
            Set(value As Global.System.Int32)
                ' The equality guard stops a same-value assignment from being reported. The change
                ' tracker rejects a reported change to the key of an attached entity, so rewriting
                ' an unchanged id, for example while deserializing, would otherwise throw.
                If (_id <> value) Then
                    ' Changing is reported before the field is written, so the tracker can capture
                    ' the original value and PropertyChanging listeners still see the old one.
                    ReportPropertyChanging("id")
                    _id = StructuralObject.SetValidValue(value)
                    ReportPropertyChanged("id")
                End If
            End Set
        End Property

        Private _id As Global.System.Int32

        ''' <summary>
        ''' Unlike the key, non-key setters report every assignment, so assigning the current value
        ''' still marks the property modified on a tracked entity.
        ''' </summary>
        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property rapportino() As Global.System.Int32
            Get
                Return _rapportino
            End Get
            Set(value As Global.System.Int32)
                ReportPropertyChanging("rapportino")
                _rapportino = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("rapportino")
            End Set
        End Property

        Private _rapportino As Global.System.Int32

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property mezzo() As Global.System.Int32
            Get
                Return _mezzo
            End Get
            Set(value As Global.System.Int32)
                ReportPropertyChanging("mezzo")
                _mezzo = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("mezzo")
            End Set
        End Property

        Private _mezzo As Global.System.Int32

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property ore() As Global.System.Double
            Get
                Return _ore
            End Get
            Set(value As Global.System.Double)
                ReportPropertyChanging("ore")
                _ore = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("ore")
            End Set
        End Property

        Private _ore As Global.System.Double

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property viaggi() As Global.System.Int32
            Get
                Return _viaggi
            End Get
            Set(value As Global.System.Int32)
                ReportPropertyChanging("viaggi")
                _viaggi = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("viaggi")
            End Set
        End Property

        Private _viaggi As Global.System.Int32

        ''' <summary>
        ''' XmlIgnore and SoapIgnore keep the XML and SOAP serializers from walking into the related
        ''' entity, while DataMember still lets DataContract serialization carry it.
        ''' </summary>
        <XmlIgnoreAttribute()>
        <SoapIgnoreAttribute()>
        <DataMemberAttribute()>
        <EdmRelationshipNavigationPropertyAttribute("LinqDataAccess.Produzione.Model", "FK_ripiena_macchine", "macchine")>
        Public Property macchine() As macchine
            Get
                ' The association is looked up by its fully qualified name and the target role
                ' name. Both strings must match the model, or the lookup fails when the property
                ' is used.
                Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of macchine)("LinqDataAccess.Produzione.Model.FK_ripiena_macchine", "macchine").Value
            End Get
            Set(value As macchine)
                ' Assigning through Value lets the relationship manager record the new related
                ' macchine, and assigning Nothing clears the relationship.
                CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of macchine)("LinqDataAccess.Produzione.Model.FK_ripiena_macchine", "macchine").Value = value
            End Set
        End Property

        ''' <summary>
        ''' Browsable(False) hides the raw EntityReference from property grids and designers. It is
        ''' exposed for reference-level work such as Load or reading the related EntityKey.
        ''' </summary>
        <BrowsableAttribute(False)>
        <DataMemberAttribute()>
        Public Property macchineReference() As EntityReference(Of macchine)
            Get
                Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of macchine)("LinqDataAccess.Produzione.Model.FK_ripiena_macchine", "macchine")
            End Get
            Set(value As EntityReference(Of macchine))
                ' A Nothing value is ignored, so a serializer that supplies no reference leaves
                ' the existing one in place.
                If (Not value Is Nothing) Then
                    ' InitializeRelatedReference wires in a reference object created elsewhere,
                    ' such as one produced by deserialization, instead of replacing the related
                    ' entity through Value.
                    CType(Me, IEntityWithRelationships).RelationshipManager.InitializeRelatedReference(Of macchine)("LinqDataAccess.Produzione.Model.FK_ripiena_macchine", "macchine", value)
                End If
            End Set
        End Property

    End Class

End Namespace
