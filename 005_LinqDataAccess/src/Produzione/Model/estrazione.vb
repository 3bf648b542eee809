Imports System.ComponentModel
Imports System.Data.Objects.DataClasses
Imports System.Runtime.Serialization
Imports System.Xml.Serialization

Namespace Produzione.Model

    ''' <summary>
    ''' Entity type estrazione. Each row carries Double quantities plus an Int32 pala and links to
    ''' one rapportino and one macchine through two separate associations. Each association is
    ''' exposed as a value property and an EntityReference property.
    ''' </summary>
    <EdmEntityTypeAttribute(NamespaceName:="LinqDataAccess.Produzione.Model", Name:="estrazione")>
    <Serializable()>
    <DataContractAttribute(IsReference:=True)>
    Public Class estrazione
        Inherits EntityObject

        ''' <summary>
        ''' Key member: the ObjectContext identifies and tracks each estrazione by id.
        ''' </summary>
        <EdmScalarPropertyAttribute(EntityKeyProperty:=True, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property id() As Global.System.Int32
            Get
                Return _id
            End Get
            Set(value As Global.System.Int32)
                ' Compared before notifying because Entity Framework rejects changes to the key of
                ' an attached entity. Assigning the same id again is a no-op.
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
                ' This scalar keeps the name rapportino, so the related object is reached through
                ' rapportino1 further down. Writing this number does not change which rapportino1
                ' is related, and setting rapportino1 does not write this number.
                ReportPropertyChanging("rapportino")
                _rapportino = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("rapportino")
            End Set
        End Property

        Private _rapportino As Global.System.Int32

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property pala() As Global.System.Int32
            Get
                Return _pala
            End Get
            Set(value As Global.System.Int32)
                ' Int32 stored as given, without a range check; every assignment notifies.
                ReportPropertyChanging("pala")
                _pala = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("pala")
            End Set
        End Property

        Private _pala As Global.System.Int32

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property ore() As Global.System.Double
            Get
                Return _ore
            End Get
            Set(value As Global.System.Double)
                ' Double stored without validation. Unlike the key, the old and new values are not
                ' compared, so assigning 3.0 over 3.0 still raises PropertyChanging and
                ' PropertyChanged.
                ReportPropertyChanging("ore")
                _ore = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("ore")
            End Set
        End Property

        Private _ore As Global.System.Double

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property bianco() As Global.System.Double
            Get
                Return _bianco
            End Get
            Set(value As Global.System.Double)
                ' bianco, grigio, doc, sterile and sterile_talcoso all follow this pattern: any
                ' Double is accepted and each write notifies the change tracker, even if nothing
                ' changed.
                ReportPropertyChanging("bianco")
                _bianco = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("bianco")
            End Set
        End Property

        Private _bianco As Global.System.Double

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property grigio() As Global.System.Double
            Get
                Return _grigio
            End Get
            Set(value As Global.System.Double)
                ReportPropertyChanging("grigio")
                _grigio = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("grigio")
            End Set
        End Property

        Private _grigio As Global.System.Double

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property doc() As Global.System.Double
            Get
                Return _doc
            End Get
            Set(value As Global.System.Double)
                ReportPropertyChanging("doc")
                _doc = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("doc")
            End Set
        End Property

        Private _doc As Global.System.Double

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property sterile() As Global.System.Double
            Get
                Return _sterile
            End Get
            Set(value As Global.System.Double)
                ReportPropertyChanging("sterile")
                _sterile = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("sterile")
            End Set
        End Property

        Private _sterile As Global.System.Double

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property sterile_talcoso() As Global.System.Double
            Get
                Return _sterile_talcoso
            End Get
            Set(value As Global.System.Double)
                ReportPropertyChanging("sterile_talcoso")
                _sterile_talcoso = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("sterile_talcoso")
            End Set
        End Property

        Private _sterile_talcoso As Global.System.Double

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property tonnellateBenna() As Global.System.Double
            Get
                Return _tonnellateBenna
            End Get
            Set(value As Global.System.Double)
                ' Stored as given. This class computes none of its quantities from the others, so
                ' nothing here keeps this value consistent with the other Double fields.
                ReportPropertyChanging("tonnellateBenna")
                _tonnellateBenna = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("tonnellateBenna")
            End Set
        End Property

        Private _tonnellateBenna As Global.System.Double

        ''' <summary>
        ''' XmlIgnore and SoapIgnore keep the related rapportino out of XML and SOAP output, while
        ''' DataMember keeps it in data contract serialization.
        ''' </summary>
        <XmlIgnoreAttribute()>
        <SoapIgnoreAttribute()>
        <DataMemberAttribute()>
        <EdmRelationshipNavigationPropertyAttribute("LinqDataAccess.Produzione.Model", "FK_estrazione_rapportino", "rapportino")>
        Public Property rapportino1() As rapportino
            Get
                ' Returns the rapportino at the "rapportino" end of FK_estrazione_rapportino, or
                ' Nothing when none is related.
                Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of rapportino)("LinqDataAccess.Produzione.Model.FK_estrazione_rapportino", "rapportino").Value
            End Get
            Set(value As rapportino)
                ' Relinks this row, or unlinks it when assigned Nothing. The scalar rapportino
                ' above is not updated by this setter.
                CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of rapportino)("LinqDataAccess.Produzione.Model.FK_estrazione_rapportino", "rapportino").Value = value
            End Set
        End Property

        ''' <summary>
        ''' Hidden from designers. It gives direct access to the EntityReference for
        ''' FK_estrazione_rapportino, so callers can load or inspect the link.
        ''' </summary>
        <BrowsableAttribute(False)>
        <DataMemberAttribute()>
        Public Property rapportino1Reference() As EntityReference(Of rapportino)
            Get
                Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of rapportino)("LinqDataAccess.Produzione.Model.FK_estrazione_rapportino", "rapportino")
            End Get
            Set(value As EntityReference(Of rapportino))
                ' A Nothing reference is ignored, so the existing relationship end stays in place.
                ' Any other reference is installed through InitializeRelatedReference.
                If (Not value Is Nothing) Then
                    CType(Me, IEntityWithRelationships).RelationshipManager.InitializeRelatedReference(Of rapportino)("LinqDataAccess.Produzione.Model.FK_estrazione_rapportino", "rapportino", value)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Second association, FK_estrazione_macchine, which is independent of the rapportino link.
        ''' It follows the same serialization rules: skipped for XML and SOAP, included for data
        ''' contracts.
        ''' </summary>
        <XmlIgnoreAttribute()>
        <SoapIgnoreAttribute()>
        <DataMemberAttribute()>
        <EdmRelationshipNavigationPropertyAttribute("LinqDataAccess.Produzione.Model", "FK_estrazione_macchine", "macchine")>
        Public Property macchine() As macchine
            Get
                ' Returns the related macchine, or Nothing when this row has none.
                Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of macchine)("LinqDataAccess.Produzione.Model.FK_estrazione_macchine", "macchine").Value
            End Get
            Set(value As macchine)
                ' Assigning Nothing removes the link to macchine. No scalar column of this class
                ' is written here.
                CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of macchine)("LinqDataAccess.Produzione.Model.FK_estrazione_macchine", "macchine").Value = value
            End Set
        End Property

        ''' <summary>
        ''' Exposes the EntityReference for FK_estrazione_macchine and is hidden from designers by
        ''' Browsable(False).
        ''' </summary>
        <BrowsableAttribute(False)>
        <DataMemberAttribute()>
        Public Property macchineReference() As EntityReference(Of macchine)
            Get
                Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of macchine)("LinqDataAccess.Produzione.Model.FK_estrazione_macchine", "macchine")
            End Get
            Set(value As EntityReference(Of macchine))
                ' Only a non-Nothing reference is passed to InitializeRelatedReference. Passing
                ' Nothing leaves the current reference as it is.
                If (Not value Is Nothing) Then
                    CType(Me, IEntityWithRelationships).RelationshipManager.InitializeRelatedReference(Of macchine)("LinqDataAccess.Produzione.Model.FK_estrazione_macchine", "macchine", value)
                End If
            End Set
        End Property

    End Class

End Namespace
