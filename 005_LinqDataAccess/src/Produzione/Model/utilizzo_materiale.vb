Imports System.ComponentModel
Imports System.Data.Objects.DataClasses
Imports System.Runtime.Serialization
Imports System.Xml.Serialization

Namespace Produzione.Model

    ''' <summary>
    ''' Maps this class to "utilizzo_materiale", which holds a key, three required columns and a
    ''' navigation to materiale. Here quantita is a required Double, unlike the nullable one in
    ''' utilizzo_esplosivo.
    ''' </summary>
    <EdmEntityTypeAttribute(NamespaceName:="LinqDataAccess.Produzione.Model", Name:="utilizzo_materiale")>
    <Serializable()>
    <DataContractAttribute(IsReference:=True)>
    Public Class utilizzo_materiale
        Inherits EntityObject

        <EdmScalarPropertyAttribute(EntityKeyProperty:=True, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property id() As Global.System.Int32
            Get
                Return _id
            End Get
            Set(value As Global.System.Int32)
                ' Only a real change of the key is reported, because the tracker refuses reported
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
                ' This is reported on every assignment, so a tracked entity is marked modified
                ' even when rapportino keeps its value.
                ReportPropertyChanging("rapportino")
                _rapportino = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("rapportino")
            End Set
        End Property

        Private _rapportino As Global.System.Int32

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property materiale() As Global.System.Int32
            Get
                Return _materiale
            End Get
            Set(value As Global.System.Int32)
                ' The scalar materiale is reported unconditionally, like the other non-key
                ' columns.
                ReportPropertyChanging("materiale")
                _materiale = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("materiale")
            End Set
        End Property

        Private _materiale As Global.System.Int32

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property quantita() As Global.System.Double
            Get
                Return _quantita
            End Get
            Set(value As Global.System.Double)
                ' The value is non-nullable, so quantita always holds a number, and SetValidValue
                ' applies no range check to it.
                ReportPropertyChanging("quantita")
                _quantita = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("quantita")
            End Set
        End Property

        Private _quantita As Global.System.Double

        ''' <summary>
        ''' The scalar materiale already takes that name, so the navigation is materiale1 and
        ''' targets the "materiale" role of FK_utilizzo_materiale_materiale. XmlIgnore and
        ''' SoapIgnore keep XML and SOAP serialization off it.
        ''' </summary>
        <XmlIgnoreAttribute()>
        <SoapIgnoreAttribute()>
        <DataMemberAttribute()>
        <EdmRelationshipNavigationPropertyAttribute("LinqDataAccess.Produzione.Model", "FK_utilizzo_materiale_materiale", "materiale")>
        Public Property materiale1() As materiale
            Get
                ' The fully qualified association name and the role name must match the model, or
                ' the lookup fails.
                Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of materiale)("LinqDataAccess.Produzione.Model.FK_utilizzo_materiale_materiale", "materiale").Value
            End Get
            Set(value As materiale)
                ' Assigning through Value lets the relationship manager record the new related
                ' materiale, and Nothing removes the relationship.
                CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of materiale)("LinqDataAccess.Produzione.Model.FK_utilizzo_materiale_materiale", "materiale").Value = value
            End Set
        End Property

        ''' <summary>
        ''' Browsable(False) hides the EntityReference from designers. It is exposed for Load and
        ''' EntityKey work on the relationship.
        ''' </summary>
        <BrowsableAttribute(False)>
        <DataMemberAttribute()>
        Public Property materiale1Reference() As EntityReference(Of materiale)
            Get
                Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of materiale)("LinqDataAccess.Produzione.Model.FK_utilizzo_materiale_materiale", "materiale")
            End Get
            Set(value As EntityReference(Of materiale))
                ' A Nothing reference is ignored and does not clear the relationship.
                If (Not value Is Nothing) Then
                    ' InitializeRelatedReference wires in a reference created elsewhere, such as
                    ' during deserialization, instead of setting the related entity through Value.
                    CType(Me, IEntityWithRelationships).RelationshipManager.InitializeRelatedReference(Of materiale)("LinqDataAccess.Produzione.Model.FK_utilizzo_materiale_materiale", "materiale", value)
                End If
            End Set
        End Property

    End Class

End Namespace
