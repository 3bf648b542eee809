Imports System.ComponentModel
Imports System.Data.Objects.DataClasses
Imports System.Runtime.Serialization
Imports System.Xml.Serialization

Namespace Produzione.Model

    ''' <summary>
    ''' Maps the class to the entity type rapportino. It carries DateTime, Int32, Double, Decimal,
    ''' Boolean and String scalars, four single-valued navigation properties and seven collections,
    ''' all resolved through the RelationshipManager inherited from EntityObject.
    ''' </summary>
    <EdmEntityTypeAttribute(NamespaceName:="LinqDataAccess.Produzione.Model", Name:="rapportino")>
    <Serializable()>
    <DataContractAttribute(IsReference:=True)>
    Public Class rapportino
        Inherits EntityObject

        ''' <summary>
        ''' EntityKeyProperty:=True makes id the identity the context tracks, so two attached
        ''' rapportino instances cannot share it.
        ''' </summary>
        <EdmScalarPropertyAttribute(EntityKeyProperty:=True, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property id() As Global.System.Int32
            Get
                Return _id
            End Get
            Set(value As Global.System.Int32)
                ' Key guard: reassigning the same id is silent. A different id is a key change
                ' that the tracker refuses once the rapportino is attached, so set it before the
                ' entity is added or attached.
                If (_id <> value) Then
                    ReportPropertyChanging("id")
                    _id = StructuralObject.SetValidValue(value)
                    ReportPropertyChanged("id")
                End If
            End Set
        End Property

        Private _id As Global.System.Int32

        ''' <summary>
        ''' Holds DateTime.MinValue until assigned, since the field is a plain DateTime with no null
        ''' state.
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
        ''' settimana is stored as given. Nothing here checks it against data, so the two can
        ''' disagree unless callers keep them in step.
        ''' </summary>
        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property settimana() As Global.System.Int32
            Get
                Return _settimana
            End Get
            Set(value As Global.System.Int32)
                ReportPropertyChanging("settimana")
                _settimana = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("settimana")
            End Set
        End Property

        Private _settimana As Global.System.Int32

        ''' <summary>
        ''' The navigation property to the turno entity is named turno1 because this class already
        ''' has a member called turno. The same holds for cantiere1 and lavoro1.
        ''' </summary>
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

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property capoturno() As Global.System.String
            Get
                Return _capoturno
            End Get
            Set(value As Global.System.String)
                ' capoturno is required text: Nothing throws from SetValidValue after
                ' PropertyChanging has fired, and the old value stays in place.
                ReportPropertyChanging("capoturno")
                _capoturno = StructuralObject.SetValidValue(value, False)
                ReportPropertyChanged("capoturno")
            End Set
        End Property

        Private _capoturno As Global.System.String

        ''' <summary>
        ''' Like turno, the Int32 cantiere sits beside the cantiere1 navigation property, and this
        ''' setter changes only the scalar field.
        ''' </summary>
        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property cantiere() As Global.System.Int32
            Get
                Return _cantiere
            End Get
            Set(value As Global.System.Int32)
                ReportPropertyChanging("cantiere")
                _cantiere = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("cantiere")
            End Set
        End Property

        Private _cantiere As Global.System.Int32

        ''' <summary>
        ''' Same pairing as cantiere: the scalar lavoro is an Int32, while the lavoro entity is
        ''' reached through lavoro1.
        ''' </summary>
        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property lavoro() As Global.System.Int32
            Get
                Return _lavoro
            End Get
            Set(value As Global.System.Int32)
                ReportPropertyChanging("lavoro")
                _lavoro = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("lavoro")
            End Set
        End Property

        Private _lavoro As Global.System.Int32

        ''' <summary>
        ''' coefficiente is an Int32, so it holds whole numbers only. Like every non-key setter,
        ''' this one raises both notifications even when the value is unchanged.
        ''' </summary>
        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property coefficiente() As Global.System.Int32
            Get
                Return _coefficiente
            End Get
            Set(value As Global.System.Int32)
                ReportPropertyChanging("coefficiente")
                _coefficiente = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("coefficiente")
            End Set
        End Property

        Private _coefficiente As Global.System.Int32

        ''' <summary>
        ''' ore_tot is a Double and SetValidValue does no range check, so a negative or NaN total is
        ''' stored as given.
        ''' </summary>
        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property ore_tot() As Global.System.Double
            Get
                Return _ore_tot
            End Get
            Set(value As Global.System.Double)
                ReportPropertyChanging("ore_tot")
                _ore_tot = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("ore_tot")
            End Set
        End Property

        Private _ore_tot As Global.System.Double

        ''' <summary>
        ''' sotto_talco is three-state: True, False, or Nothing for no value, so test HasValue
        ''' before reading .Value.
        ''' </summary>
        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True)>
        <DataMemberAttribute()>
        Public Property sotto_talco() As Nullable(Of Global.System.Boolean)
            Get
                Return _sotto_talco
            End Get
            Set(value As Nullable(Of Global.System.Boolean))
                ReportPropertyChanging("sotto_talco")
                _sotto_talco = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("sotto_talco")
            End Set
        End Property

        Private _sotto_talco As Nullable(Of Global.System.Boolean)

        ''' <summary>
        ''' sotto_cemento works like sotto_talco, and notifications fire even when Nothing replaces
        ''' Nothing.
        ''' </summary>
        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True)>
        <DataMemberAttribute()>
        Public Property sotto_cemento() As Nullable(Of Global.System.Boolean)
            Get
                Return _sotto_cemento
            End Get
            Set(value As Nullable(Of Global.System.Boolean))
                ReportPropertyChanging("sotto_cemento")
                _sotto_cemento = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("sotto_cemento")
            End Set
        End Property

        Private _sotto_cemento As Nullable(Of Global.System.Boolean)

        ''' <summary>
        ''' dettaglio_turno is required text like capoturno, so Nothing is rejected. The field still
        ''' starts as Nothing on a new rapportino because the check runs only in the setter.
        ''' </summary>
        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property dettaglio_turno() As Global.System.String
            Get
                Return _dettaglio_turno
            End Get
            Set(value As Global.System.String)
                ReportPropertyChanging("dettaglio_turno")
                _dettaglio_turno = StructuralObject.SetValidValue(value, False)
                ReportPropertyChanged("dettaglio_turno")
            End Set
        End Property

        Private _dettaglio_turno As Global.System.String

        ''' <summary>
        ''' sabato and conteggia_sterile are plain Boolean flags that read False on a new rapportino
        ''' until they are set.
        ''' </summary>
        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property sabato() As Global.System.Boolean
            Get
                Return _sabato
            End Get
            Set(value As Global.System.Boolean)
                ReportPropertyChanging("sabato")
                _sabato = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("sabato")
            End Set
        End Property

        Private _sabato As Global.System.Boolean

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property conteggia_sterile() As Global.System.Boolean
            Get
                Return _conteggia_sterile
            End Get
            Set(value As Global.System.Boolean)
                ReportPropertyChanging("conteggia_sterile")
                _conteggia_sterile = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("conteggia_sterile")
            End Set
        End Property

        Private _conteggia_sterile As Global.System.Boolean

        ''' <summary>
        ''' metri_scavo uses Decimal rather than Double, so a decimal amount such as 0.1 is stored
        ''' exactly, and Nothing means no value was recorded.
        ''' </summary>
        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True)>
        <DataMemberAttribute()>
        Public Property metri_scavo() As Nullable(Of Global.System.Decimal)
            Get
                Return _metri_scavo
            End Get
            Set(value As Nullable(Of Global.System.Decimal))
                ReportPropertyChanging("metri_scavo")
                _metri_scavo = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("metri_scavo")
            End Set
        End Property

        Private _metri_scavo As Nullable(Of Global.System.Decimal)

        ''' <summary>
        ''' Navigation to the turno entity over FK_rapportino_turno. XmlIgnore and SoapIgnore keep
        ''' it out of XML and SOAP output, while DataMember keeps it in DataContract serialization.
        ''' </summary>
        <XmlIgnoreAttribute()>
        <SoapIgnoreAttribute()>
        <DataMemberAttribute()>
        <EdmRelationshipNavigationPropertyAttribute("LinqDataAccess.Produzione.Model", "FK_rapportino_turno", "turno")>
        Public Property turno1() As turno
            Get
                ' Returns the Value of the EntityReference for role turno. It is Nothing while no
                ' turno is loaded or attached, and turno1Reference.Load() fetches it.
                Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of turno)("LinqDataAccess.Produzione.Model.FK_rapportino_turno", "turno").Value
            End Get
            Set(value As turno)
                ' Assigning a turno links this rapportino to it through the relationship manager,
                ' and assigning Nothing removes the link.
                CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of turno)("LinqDataAccess.Produzione.Model.FK_rapportino_turno", "turno").Value = value
            End Set
        End Property

        ''' <summary>
        ''' Browsable(False) hides the raw reference from designers, and code uses it to call Load
        ''' or check IsLoaded.
        ''' </summary>
        <BrowsableAttribute(False)>
        <DataMemberAttribute()>
        Public Property turno1Reference() As EntityReference(Of turno)
            Get
                Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of turno)("LinqDataAccess.Produzione.Model.FK_rapportino_turno", "turno")
            End Get
            Set(value As EntityReference(Of turno))
                ' A Nothing assignment is ignored. A non-null reference is handed to
                ' InitializeRelatedReference, which rebuilds the link for deserialized entities
                ' rather than re-pointing attached ones.
                If (Not value Is Nothing) Then
                    CType(Me, IEntityWithRelationships).RelationshipManager.InitializeRelatedReference(Of turno)("LinqDataAccess.Produzione.Model.FK_rapportino_turno", "turno", value)
                End If
            End Set
        End Property

        <XmlIgnoreAttribute()>
        <SoapIgnoreAttribute()>
        <DataMemberAttribute()>
        <EdmRelationshipNavigationPropertyAttribute("LinqDataAccess.Produzione.Model", "FK_rapportino_operaio", "operaio")>
        Public Property operaio() As operaio
            Get
                ' Same pattern for FK_rapportino_operaio with role operaio. The association and
                ' role strings must match the model exactly, or the lookup fails at run time.
                Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of operaio)("LinqDataAccess.Produzione.Model.FK_rapportino_operaio", "operaio").Value
            End Get
            Set(value As operaio)
                CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of operaio)("LinqDataAccess.Produzione.Model.FK_rapportino_operaio", "operaio").Value = value
            End Set
        End Property

        ''' <summary>
        ''' Browsable(False) keeps this raw reference out of designers, and through it code can test
        ''' IsLoaded or call Load before reading operaio.
        ''' </summary>
        <BrowsableAttribute(False)>
        <DataMemberAttribute()>
        Public Property operaioReference() As EntityReference(Of operaio)
            Get
                Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of operaio)("LinqDataAccess.Produzione.Model.FK_rapportino_operaio", "operaio")
            End Get
            Set(value As EntityReference(Of operaio))
                ' A Nothing assignment is dropped, so serialization that omits the reference
                ' leaves the current one in place.
                If (Not value Is Nothing) Then
                    CType(Me, IEntityWithRelationships).RelationshipManager.InitializeRelatedReference(Of operaio)("LinqDataAccess.Produzione.Model.FK_rapportino_operaio", "operaio", value)
                End If
            End Set
        End Property

        <XmlIgnoreAttribute()>
        <SoapIgnoreAttribute()>
        <DataMemberAttribute()>
        <EdmRelationshipNavigationPropertyAttribute("LinqDataAccess.Produzione.Model", "FK_rapportino_cantiere", "cantiere")>
        Public Property cantiere1() As cantiere
            Get
                ' Reads the cantiere entity over FK_rapportino_cantiere. It is separate from the
                ' Int32 cantiere scalar, which this getter neither reads nor writes.
                Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of cantiere)("LinqDataAccess.Produzione.Model.FK_rapportino_cantiere", "cantiere").Value
            End Get
            Set(value As cantiere)
                CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of cantiere)("LinqDataAccess.Produzione.Model.FK_rapportino_cantiere", "cantiere").Value = value
            End Set
        End Property

        ''' <summary>
        ''' Raw EntityReference for the cantiere association. Its EntityKey identifies the related
        ''' cantiere even when the entity itself is not loaded.
        ''' </summary>
        <BrowsableAttribute(False)>
        <DataMemberAttribute()>
        Public Property cantiere1Reference() As EntityReference(Of cantiere)
            Get
                Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of cantiere)("LinqDataAccess.Produzione.Model.FK_rapportino_cantiere", "cantiere")
            End Get
            Set(value As EntityReference(Of cantiere))
                ' Only non-null references are installed, because InitializeRelatedReference
                ' serves deserialization and does not re-point an already attached rapportino.
                If (Not value Is Nothing) Then
                    CType(Me, IEntityWithRelationships).RelationshipManager.InitializeRelatedReference(Of cantiere)("LinqDataAccess.Produzione.Model.FK_rapportino_cantiere", "cantiere", value)
                End If
            End Set
        End Property

        <XmlIgnoreAttribute()>
        <SoapIgnoreAttribute()>
        <DataMemberAttribute()>
        <EdmRelationshipNavigationPropertyAttribute("LinqDataAccess.Produzione.Model", "FK_rapportino_lavoro", "lavoro")>
        Public Property lavoro1() As lavoro
            Get
                ' Reads the lavoro entity over FK_rapportino_lavoro, giving access to its
                ' descrizione, cemento and fluidificante without going through the Int32 lavoro
                ' property above.
                Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of lavoro)("LinqDataAccess.Produzione.Model.FK_rapportino_lavoro", "lavoro").Value
            End Get
            Set(value As lavoro)
                ' Assigning lavoro1 links the lavoro entity, or unlinks it when given Nothing. The
                ' Int32 lavoro property above is a separate member set through its own setter.
                CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of lavoro)("LinqDataAccess.Produzione.Model.FK_rapportino_lavoro", "lavoro").Value = value
            End Set
        End Property

        <BrowsableAttribute(False)>
        <DataMemberAttribute()>
        Public Property lavoro1Reference() As EntityReference(Of lavoro)
            Get
                ' Raw reference for lavoro1, hidden from designers; calling Load on it fetches the
                ' lavoro when Value is Nothing.
                Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of lavoro)("LinqDataAccess.Produzione.Model.FK_rapportino_lavoro", "lavoro")
            End Get
            Set(value As EntityReference(Of lavoro))
                If (Not value Is Nothing) Then
                    CType(Me, IEntityWithRelationships).RelationshipManager.InitializeRelatedReference(Of lavoro)("LinqDataAccess.Produzione.Model.FK_rapportino_lavoro", "lavoro", value)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Collection side of FK_cdc_operai_rapportino: many cdc_operai rows belong to one
        ''' rapportino and are exposed as an EntityCollection.
        ''' </summary>
        <XmlIgnoreAttribute()>
        <SoapIgnoreAttribute()>
        <DataMemberAttribute()>
        <EdmRelationshipNavigationPropertyAttribute("LinqDataAccess.Produzione.Model", "FK_cdc_operai_rapportino", "cdc_operai")>
        Public Property cdc_operai() As EntityCollection(Of cdc_operai)
            Get
                ' GetRelatedCollection returns the collection the relationship manager keeps for
                ' this association. Adding or removing items changes the relationship, and each
                ' item's reference back to this rapportino is kept in step. An empty collection
                ' may only mean the rows were never loaded, so Load or IsLoaded tells the two
                ' cases apart.
                Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedCollection(Of cdc_operai)("LinqDataAccess.Produzione.Model.FK_cdc_operai_rapportino", "cdc_operai")
            End Get
            Set(value As EntityCollection(Of cdc_operai))
                ' Nothing is ignored. A non-null collection goes to InitializeRelatedCollection,
                ' which installs a deserialized collection rather than merging items into an
                ' attached one.
                If (Not value Is Nothing) Then
                    CType(Me, IEntityWithRelationships).RelationshipManager.InitializeRelatedCollection(Of cdc_operai)("LinqDataAccess.Produzione.Model.FK_cdc_operai_rapportino", "cdc_operai", value)
                End If
            End Set
        End Property

        <XmlIgnoreAttribute()>
        <SoapIgnoreAttribute()>
        <DataMemberAttribute()>
        <EdmRelationshipNavigationPropertyAttribute("LinqDataAccess.Produzione.Model", "FK_estrazione_rapportino", "estrazione")>
        Public Property estrazione() As EntityCollection(Of estrazione)
            Get
                ' Same collection pattern for estrazione over FK_estrazione_rapportino, and the
                ' association and role names must match the model exactly.
                Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedCollection(Of estrazione)("LinqDataAccess.Produzione.Model.FK_estrazione_rapportino", "estrazione")
            End Get
            Set(value As EntityCollection(Of estrazione))
                ' A Nothing assignment leaves the existing estrazione collection in place.
                If (Not value Is Nothing) Then
                    CType(Me, IEntityWithRelationships).RelationshipManager.InitializeRelatedCollection(Of estrazione)("LinqDataAccess.Produzione.Model.FK_estrazione_rapportino", "estrazione", value)
                End If
            End Set
        End Property

        <XmlIgnoreAttribute()>
        <SoapIgnoreAttribute()>
        <DataMemberAttribute()>
        <EdmRelationshipNavigationPropertyAttribute("LinqDataAccess.Produzione.Model", "FK_utilizzo_macchine_rapportino", "utilizzo_macchine")>
        Public Property utilizzo_macchine() As EntityCollection(Of utilizzo_macchine)
            Get
                ' Collection over FK_utilizzo_macchine_rapportino. New items added here while the
                ' rapportino is attached join the context and are saved with it.
                Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedCollection(Of utilizzo_macchine)("LinqDataAccess.Produzione.Model.FK_utilizzo_macchine_rapportino", "utilizzo_macchine")
            End Get
            Set(value As EntityCollection(Of utilizzo_macchine))
                If (Not value Is Nothing) Then
                    CType(Me, IEntityWithRelationships).RelationshipManager.InitializeRelatedCollection(Of utilizzo_macchine)("LinqDataAccess.Produzione.Model.FK_utilizzo_macchine_rapportino", "utilizzo_macchine", value)
                End If
            End Set
        End Property

        <XmlIgnoreAttribute()>
        <SoapIgnoreAttribute()>
        <DataMemberAttribute()>
        <EdmRelationshipNavigationPropertyAttribute("LinqDataAccess.Produzione.Model", "FK_utilizzo_esplosivo_rapportino", "utilizzo_esplosivo")>
        Public Property utilizzo_esplosivo() As EntityCollection(Of utilizzo_esplosivo)
            Get
                ' utilizzo_esplosivo follows the same pattern over
                ' FK_utilizzo_esplosivo_rapportino.
                Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedCollection(Of utilizzo_esplosivo)("LinqDataAccess.Produzione.Model.FK_utilizzo_esplosivo_rapportino", "utilizzo_esplosivo")
            End Get
            Set(value As EntityCollection(Of utilizzo_esplosivo))
                If (Not value Is Nothing) Then
                    CType(Me, IEntityWithRelationships).RelationshipManager.InitializeRelatedCollection(Of utilizzo_esplosivo)("LinqDataAccess.Produzione.Model.FK_utilizzo_esplosivo_rapportino", "utilizzo_esplosivo", value)
                End If
            End Set
        End Property

        <XmlIgnoreAttribute()>
        <SoapIgnoreAttribute()>
        <DataMemberAttribute()>
        <EdmRelationshipNavigationPropertyAttribute("LinqDataAccess.Produzione.Model", "FK_utilizzo_materiale_rapportino", "utilizzo_materiale")>
        Public Property utilizzo_materiale() As EntityCollection(Of utilizzo_materiale)
            Get
                ' utilizzo_materiale uses FK_utilizzo_materiale_rapportino. Removing an item from
                ' the collection breaks the relationship but does not by itself delete the entity.
                Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedCollection(Of utilizzo_materiale)("LinqDataAccess.Produzione.Model.FK_utilizzo_materiale_rapportino", "utilizzo_materiale")
            End Get
            Set(value As EntityCollection(Of utilizzo_materiale))
                If (Not value Is Nothing) Then
                    CType(Me, IEntityWithRelationships).RelationshipManager.InitializeRelatedCollection(Of utilizzo_materiale)("LinqDataAccess.Produzione.Model.FK_utilizzo_materiale_rapportino", "utilizzo_materiale", value)
                End If
            End Set
        End Property

        <XmlIgnoreAttribute()>
        <SoapIgnoreAttribute()>
        <DataMemberAttribute()>
        <EdmRelationshipNavigationPropertyAttribute("LinqDataAccess.Produzione.Model", "FK_ripiena_rapportino", "ripiena")>
        Public Property ripiena() As EntityCollection(Of ripiena)
            Get
                ' This ripiena is a collection of ripiena entities, while lavoro.ripiena is a
                ' Nullable Boolean, so the shared name does not mean a shared type.
                Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedCollection(Of ripiena)("LinqDataAccess.Produzione.Model.FK_ripiena_rapportino", "ripiena")
            End Get
            Set(value As EntityCollection(Of ripiena))
                ' As with the other collection setters, only a non-null collection is installed.
                If (Not value Is Nothing) Then
                    CType(Me, IEntityWithRelationships).RelationshipManager.InitializeRelatedCollection(Of ripiena)("LinqDataAccess.Produzione.Model.FK_ripiena_rapportino", "ripiena", value)
                End If
            End Set
        End Property

        <XmlIgnoreAttribute()>
        <SoapIgnoreAttribute()>
        <DataMemberAttribute()>
        <EdmRelationshipNavigationPropertyAttribute("LinqDataAccess.Produzione.Model", "FK_attivita_rapportino_rapportino", "attivita_rapportino")>
        Public Property attivita_rapportino() As EntityCollection(Of attivita_rapportino)
            Get
                ' attivita_rapportino runs over FK_attivita_rapportino_rapportino and has the same
                ' null-ignoring setter as the other collections.
                Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedCollection(Of attivita_rapportino)("LinqDataAccess.Produzione.Model.FK_attivita_rapportino_rapportino", "attivita_rapportino")
            End Get
            Set(value As EntityCollection(Of attivita_rapportino))
                If (Not value Is Nothing) Then
                    CType(Me, IEntityWithRelationships).RelationshipManager.InitializeRelatedCollection(Of attivita_rapportino)("LinqDataAccess.Produzione.Model.FK_attivita_rapportino_rapportino", "attivita_rapportino", value)
                End If
            End Set
        End Property

    End Class

End Namespace
