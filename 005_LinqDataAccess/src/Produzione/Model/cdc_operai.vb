Imports System.ComponentModel
Imports System.Data.Objects.DataClasses
Imports System.Runtime.Serialization
Imports System.Xml.Serialization

Namespace Produzione.Model

    ''' <summary>
    ''' Entity type cdc_operai. Besides its scalar columns, it refers to one operaio through the
    ''' FK_cdc_operai_operaio association, which is exposed both as the object and as its
    ''' EntityReference.
    ''' </summary>
    <EdmEntityTypeAttribute(NamespaceName:="LinqDataAccess.Produzione.Model", Name:="cdc_operai")>
    <Serializable()>
    <DataContractAttribute(IsReference:=True)>
    Public Class cdc_operai
        Inherits EntityObject

        ''' <summary>
        ''' Entity key used by the ObjectContext to identify and track each cdc_operai instance.
        ''' </summary>
        <EdmScalarPropertyAttribute(EntityKeyProperty:=True, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property id() As Global.System.Int32
            Get
                Return _id
            End Get
            Set(value As Global.System.Int32)
                ' Checking for equality first keeps a repeated assignment of the same key from
                ' reaching Entity Framework. Entity Framework rejects key changes on attached
                ' entities.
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
        Public Property matricola() As Global.System.String
            Get
                Return _matricola
            End Get
            Set(value As Global.System.String)
                ReportPropertyChanging("matricola")
                ' False makes SetValidValue throw a ConstraintException for a null matricola, and
                ' that happens after PropertyChanging has already been raised.
                _matricola = StructuralObject.SetValidValue(value, False)
                ReportPropertyChanged("matricola")
            End Set
        End Property

        Private _matricola As Global.System.String

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property rapportino() As Global.System.Int32
            Get
                ' rapportino here is a plain Int32 column. This class declares no navigation
                ' property for it, so it yields only the number and no related object.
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
        Public Property ore() As Global.System.Double
            Get
                Return _ore
            End Get
            Set(value As Global.System.Double)
                ' Double values go through SetValidValue unchanged, with no range check. Setting
                ' ore to 8.5 twice raises two Changing/Changed pairs because there is no equality
                ' check.
                ReportPropertyChanging("ore")
                _ore = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("ore")
            End Set
        End Property

        Private _ore As Global.System.Double

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property db() As Global.System.Double
            Get
                Return _db
            End Get
            Set(value As Global.System.Double)
                ' Handled like ore: no validation, and notifications on every assignment.
                ReportPropertyChanging("db")
                _db = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("db")
            End Set
        End Property

        Private _db As Global.System.Double

        ''' <summary>
        ''' XmlIgnore and SoapIgnore keep the navigation out of XML and SOAP serialization, while
        ''' DataMember keeps it in data contract serialization, where IsReference:=True on the class
        ''' preserves shared references.
        ''' </summary>
        <XmlIgnoreAttribute()>
        <SoapIgnoreAttribute()>
        <DataMemberAttribute()>
        <EdmRelationshipNavigationPropertyAttribute("LinqDataAccess.Produzione.Model", "FK_cdc_operai_operaio", "operaio")>
        Public Property operaio() As operaio
            Get
                ' Returns the operaio at the "operaio" end of FK_cdc_operai_operaio, or Nothing
                ' when none is related.
                Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of operaio)("LinqDataAccess.Produzione.Model.FK_cdc_operai_operaio", "operaio").Value
            End Get
            Set(value As operaio)
                ' Assigning another operaio relinks this row, and assigning Nothing removes the
                ' link. No scalar property of this class is written here.
                CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of operaio)("LinqDataAccess.Produzione.Model.FK_cdc_operai_operaio", "operaio").Value = value
            End Set
        End Property

        ''' <summary>
        ''' Hidden from designers. It returns the EntityReference itself, for loading, checking
        ''' IsLoaded or reading the key without touching the related operaio.
        ''' </summary>
        <BrowsableAttribute(False)>
        <DataMemberAttribute()>
        Public Property operaioReference() As EntityReference(Of operaio)
            Get
                Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of operaio)("LinqDataAccess.Produzione.Model.FK_cdc_operai_operaio", "operaio")
            End Get
            Set(value As EntityReference(Of operaio))
                ' Nothing is ignored. A non-null reference is installed through
                ' InitializeRelatedReference as this entity's end of FK_cdc_operai_operaio.
                If (Not value Is Nothing) Then
                    CType(Me, IEntityWithRelationships).RelationshipManager.InitializeRelatedReference(Of operaio)("LinqDataAccess.Produzione.Model.FK_cdc_operai_operaio", "operaio", value)
                End If
            End Set
        End Property

    End Class

End Namespace
