Imports System.ComponentModel
Imports System.Data.Objects.DataClasses
Imports System.Runtime.Serialization
Imports System.Xml.Serialization

Namespace Produzione.Model

    ''' <summary>
    ''' Maps the class to the entity type presenza. It carries scalar columns and two single-valued
    ''' navigation properties, operaio and stato_presenza, which are resolved through the
    ''' RelationshipManager inherited from EntityObject.
    ''' </summary>
    <EdmEntityTypeAttribute(NamespaceName:="LinqDataAccess.Produzione.Model", Name:="presenza")>
    <Serializable()>
    <DataContractAttribute(IsReference:=True)>
    Public Class presenza
        Inherits EntityObject

        <EdmScalarPropertyAttribute(EntityKeyProperty:=True, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property id() As Global.System.Int32
            Get
                Return _id
            End Get
            Set(value As Global.System.Int32)
                ' Assigning the current key is ignored, and a changed id is refused once the
                ' entity is tracked.
                If (_id <> value) Then
                    ReportPropertyChanging("id")
                    _id = StructuralObject.SetValidValue(value)
                    ReportPropertyChanged("id")
                End If
            End Set
        End Property

        Private _id As Global.System.Int32

        ''' <summary>
        ''' DateTime is not nullable, so a new presenza holds DateTime.MinValue until data is
        ''' assigned.
        ''' </summary>
        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property data() As Global.System.DateTime
            Get
                Return _data
            End Get
            Set(value As Global.System.DateTime)
                ReportPropertyChanging("data")
                _data = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("data")
            End Set
        End Property

        Private _data As Global.System.DateTime

        ''' <summary>
        ''' This setter stores only the string. It does not touch the operaio navigation property
        ''' below, whose link is held by the relationship manager.
        ''' </summary>
        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property matricola() As Global.System.String
            Get
                Return _matricola
            End Get
            Set(value As Global.System.String)
                ReportPropertyChanging("matricola")
                _matricola = StructuralObject.SetValidValue(value, False)
                ReportPropertyChanged("matricola")
            End Set
        End Property

        Private _matricola As Global.System.String

        ''' <summary>
        ''' stato is likewise an Int32 stored apart from the stato_presenza reference, and setting
        ''' one here does not assign the other.
        ''' </summary>
        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property stato() As Global.System.Int32
            Get
                Return _stato
            End Get
            Set(value As Global.System.Int32)
                ReportPropertyChanging("stato")
                _stato = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("stato")
            End Set
        End Property

        Private _stato As Global.System.Int32

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property turno() As Global.System.Int32
            Get
                Return _turno
            End Get
            Set(value As Global.System.Int32)
                ReportPropertyChanging("turno")
                _turno = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("turno")
            End Set
        End Property

        Private _turno As Global.System.Int32

        ''' <summary>
        ''' XmlIgnore and SoapIgnore keep this navigation property out of XML and SOAP output, so
        ''' those serializers do not follow the reference into operaio. DataMember still sends it
        ''' through DataContract serialization, where IsReference on the class handles shared
        ''' objects.
        ''' </summary>
        <XmlIgnoreAttribute()>
        <SoapIgnoreAttribute()>
        <DataMemberAttribute()>
        <EdmRelationshipNavigationPropertyAttribute("LinqDataAccess.Produzione.Model", "FK_presenza_operaio", "operaio")>
        Public Property operaio() As operaio
            Get
                ' Looks up the EntityReference for association FK_presenza_operaio and target role
                ' operaio, then returns its Value; the full name and the role must match the model
                ' exactly. Value is Nothing when no operaio is loaded or attached, and
                ' operaioReference.Load() fetches it.
                Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of operaio)("LinqDataAccess.Produzione.Model.FK_presenza_operaio", "operaio").Value
            End Get
            Set(value As operaio)
                ' Setting Value links this presenza to the given operaio through the relationship
                ' manager, and Nothing removes the link. The change is tracked as a relationship
                ' change.
                CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of operaio)("LinqDataAccess.Produzione.Model.FK_presenza_operaio", "operaio").Value = value
            End Set
        End Property

        ''' <summary>
        ''' Browsable(False) hides the raw EntityReference from designers and property grids, and
        ''' code uses it to call Load or check IsLoaded.
        ''' </summary>
        <BrowsableAttribute(False)>
        <DataMemberAttribute()>
        Public Property operaioReference() As EntityReference(Of operaio)
            Get
                Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of operaio)("LinqDataAccess.Produzione.Model.FK_presenza_operaio", "operaio")
            End Get
            Set(value As EntityReference(Of operaio))
                ' Nothing is ignored, so a serializer that passes no reference leaves the existing
                ' one in place. A non-null reference goes to InitializeRelatedReference, which
                ' rebuilds a deserialized entity's link rather than re-pointing an attached one.
                If (Not value Is Nothing) Then
                    CType(Me, IEntityWithRelationships).RelationshipManager.InitializeRelatedReference(Of operaio)("LinqDataAccess.Produzione.Model.FK_presenza_operaio", "operaio", value)
                End If
            End Set
        End Property

        <XmlIgnoreAttribute()>
        <SoapIgnoreAttribute()>
        <DataMemberAttribute()>
        <EdmRelationshipNavigationPropertyAttribute("LinqDataAccess.Produzione.Model", "FK_presenza_stato_presenza", "stato_presenza")>
        Public Property stato_presenza() As stato_presenza
            Get
                ' Follows the same pattern for FK_presenza_stato_presenza with role
                ' stato_presenza. Value is Nothing until the related row is loaded or attached.
                Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of stato_presenza)("LinqDataAccess.Produzione.Model.FK_presenza_stato_presenza", "stato_presenza").Value
            End Get
            Set(value As stato_presenza)
                CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of stato_presenza)("LinqDataAccess.Produzione.Model.FK_presenza_stato_presenza", "stato_presenza").Value = value
            End Set
        End Property

        <BrowsableAttribute(False)>
        <DataMemberAttribute()>
        Public Property stato_presenzaReference() As EntityReference(Of stato_presenza)
            Get
                Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of stato_presenza)("LinqDataAccess.Produzione.Model.FK_presenza_stato_presenza", "stato_presenza")
            End Get
            Set(value As EntityReference(Of stato_presenza))
                ' As with operaioReference, a Nothing assignment is dropped and a real reference
                ' goes to InitializeRelatedReference.
                If (Not value Is Nothing) Then
                    CType(Me, IEntityWithRelationships).RelationshipManager.InitializeRelatedReference(Of stato_presenza)("LinqDataAccess.Produzione.Model.FK_presenza_stato_presenza", "stato_presenza", value)
                End If
            End Set
        End Property

    End Class

End Namespace
