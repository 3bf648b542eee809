Imports System.ComponentModel
Imports System.Data.Objects.DataClasses
Imports System.Runtime.Serialization
Imports System.Xml.Serialization

Namespace Produzione.Model

    ''' <summary>
    ''' Maps this class to "utilizzo_esplosivo". IsReference:=True lets the DataContract serializer
    ''' preserve shared references when the related esplosivo is serialized with it.
    ''' </summary>
    <EdmEntityTypeAttribute(NamespaceName:="LinqDataAccess.Produzione.Model", Name:="utilizzo_esplosivo")>
    <Serializable()>
    <DataContractAttribute(IsReference:=True)>
    Public Class utilizzo_esplosivo
        Inherits EntityObject

        <EdmScalarPropertyAttribute(EntityKeyProperty:=True, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property id() As Global.System.Int32
            Get
                Return _id
            End Get
            Set(value As Global.System.Int32)
                ' The key guard reports only a real change, because the tracker rejects reported
                ' key changes on an attached entity.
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
        Public Property rapportino() As Global.System.Int32
            Get
                Return _rapportino
            End Get
            Set(value As Global.System.Int32)
                ' This is reported on every assignment, so setting rapportino marks it modified on
                ' a tracked entity even when the value is unchanged.
                ReportPropertyChanging("rapportino")
                _rapportino = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("rapportino")
            End Set
        End Property

        Private _rapportino As Global.System.Int32

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property esplosivo() As Global.System.Int32
            Get
                Return _esplosivo
            End Get
            Set(value As Global.System.Int32)
                ReportPropertyChanging("esplosivo")
                _esplosivo = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("esplosivo")
            End Set
        End Property

        Private _esplosivo As Global.System.Int32

        ''' <summary>
        ''' IsNullable:=True matches the Nullable(Of Double) type, so an absent quantity is held as
        ''' Nothing rather than as zero.
        ''' </summary>
        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True)>
        <DataMemberAttribute()>
        Public Property quantita() As Nullable(Of Global.System.Double)
            Get
                Return _quantita
            End Get
            Set(value As Nullable(Of Global.System.Double))
                ReportPropertyChanging("quantita")
                ' The Nullable overload of SetValidValue accepts Nothing, so clearing the quantity
                ' is reported like any other change.
                _quantita = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("quantita")
            End Set
        End Property

        Private _quantita As Nullable(Of Global.System.Double)

        ''' <summary>
        ''' The scalar esplosivo already takes that name, so this navigation is esplosivo1 and
        ''' targets the "esplosivo" role of FK_utilizzo_esplosivo_esplosivo. XmlIgnore and
        ''' SoapIgnore keep XML and SOAP serialization off the related entity.
        ''' </summary>
        <XmlIgnoreAttribute()>
        <SoapIgnoreAttribute()>
        <DataMemberAttribute()>
        <EdmRelationshipNavigationPropertyAttribute("LinqDataAccess.Produzione.Model", "FK_utilizzo_esplosivo_esplosivo", "esplosivo")>
        Public Property esplosivo1() As esplosivo
            Get
                ' The fully qualified association name and the role name must match the model, or
                ' the relationship lookup fails.
                Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of esplosivo)("LinqDataAccess.Produzione.Model.FK_utilizzo_esplosivo_esplosivo", "esplosivo").Value
            End Get
            Set(value As esplosivo)
                ' Assigning through Value records the new related esplosivo in the relationship
                ' manager, and Nothing removes the relationship.
                CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of esplosivo)("LinqDataAccess.Produzione.Model.FK_utilizzo_esplosivo_esplosivo", "esplosivo").Value = value
            End Set
        End Property

        ''' <summary>
        ''' Browsable(False) hides the EntityReference from designers. It is exposed for
        ''' reference-level work such as Load or reading the EntityKey.
        ''' </summary>
        <BrowsableAttribute(False)>
        <DataMemberAttribute()>
        Public Property esplosivo1Reference() As EntityReference(Of esplosivo)
            Get
                Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of esplosivo)("LinqDataAccess.Produzione.Model.FK_utilizzo_esplosivo_esplosivo", "esplosivo")
            End Get
            Set(value As EntityReference(Of esplosivo))
                ' A Nothing reference is ignored rather than clearing the relationship.
                If (Not value Is Nothing) Then
                    ' InitializeRelatedReference wires an externally created reference, such as a
                    ' deserialized one, into this entity's relationship manager.
                    CType(Me, IEntityWithRelationships).RelationshipManager.InitializeRelatedReference(Of esplosivo)("LinqDataAccess.Produzione.Model.FK_utilizzo_esplosivo_esplosivo", "esplosivo", value)
                End If
            End Set
        End Property

    End Class

End Namespace
