Imports System.Data.Objects
Imports System.Data.Objects.DataClasses

' One EdmSchema attribute covers every entity class of the assembly, LinqDataAccess.Model.metri_esplorazione too.
<Assembly: EdmSchemaAttribute()>
<Assembly: EdmRelationshipAttribute("LinqDataAccess.Produzione.Model", "FK_rapportino_turno", "turno", System.Data.Metadata.Edm.RelationshipMultiplicity.One, GetType(Produzione.Model.turno), "rapportino", System.Data.Metadata.Edm.RelationshipMultiplicity.Many, GetType(Produzione.Model.rapportino), True)>
<Assembly: EdmRelationshipAttribute("LinqDataAccess.Produzione.Model", "FK_rapportino_operaio", "operaio", System.Data.Metadata.Edm.RelationshipMultiplicity.One, GetType(Produzione.Model.operaio), "rapportino", System.Data.Metadata.Edm.RelationshipMultiplicity.Many, GetType(Produzione.Model.rapportino), True)>
<Assembly: EdmRelationshipAttribute("LinqDataAccess.Produzione.Model", "FK_rapportino_cantiere", "cantiere", System.Data.Metadata.Edm.RelationshipMultiplicity.One, GetType(Produzione.Model.cantiere), "rapportino", System.Data.Metadata.Edm.RelationshipMultiplicity.Many, GetType(Produzione.Model.rapportino), True)>
<Assembly: EdmRelationshipAttribute("LinqDataAccess.Produzione.Model", "FK_rapportino_lavoro", "lavoro", System.Data.Metadata.Edm.RelationshipMultiplicity.One, GetType(Produzione.Model.lavoro), "rapportino", System.Data.Metadata.Edm.RelationshipMultiplicity.Many, GetType(Produzione.Model.rapportino), True)>
<Assembly: EdmRelationshipAttribute("LinqDataAccess.Produzione.Model", "FK_cdc_operai_rapportino", "rapportino", System.Data.Metadata.Edm.RelationshipMultiplicity.One, GetType(Produzione.Model.rapportino), "cdc_operai", System.Data.Metadata.Edm.RelationshipMultiplicity.Many, GetType(Produzione.Model.cdc_operai), True)>
<Assembly: EdmRelationshipAttribute("LinqDataAccess.Produzione.Model", "FK_cdc_operai_operaio", "operaio", System.Data.Metadata.Edm.RelationshipMultiplicity.One, GetType(Produzione.Model.operaio), "cdc_operai", System.Data.Metadata.Edm.RelationshipMultiplicity.Many, GetType(Produzione.Model.cdc_operai), True)>
<Assembly: EdmRelationshipAttribute("LinqDataAccess.Produzione.Model", "FK_estrazione_rapportino", "rapportino", System.Data.Metadata.Edm.RelationshipMultiplicity.One, GetType(Produzione.Model.rapportino), "estrazione", System.Data.Metadata.Edm.RelationshipMultiplicity.Many, GetType(Produzione.Model.estrazione), True)>
<Assembly: EdmRelationshipAttribute("LinqDataAccess.Produzione.Model", "FK_estrazione_macchine", "macchine", System.Data.Metadata.Edm.RelationshipMultiplicity.One, GetType(Produzione.Model.macchine), "estrazione", System.Data.Metadata.Edm.RelationshipMultiplicity.Many, GetType(Produzione.Model.estrazione), True)>
<Assembly: EdmRelationshipAttribute("LinqDataAccess.Produzione.Model", "FK_utilizzo_macchine_rapportino", "rapportino", System.Data.Metadata.Edm.RelationshipMultiplicity.One, GetType(Produzione.Model.rapportino), "utilizzo_macchine", System.Data.Metadata.Edm.RelationshipMultiplicity.Many, GetType(Produzione.Model.utilizzo_macchine), True)>
<Assembly: EdmRelationshipAttribute("LinqDataAccess.Produzione.Model", "FK_utilizzo_macchine_macchine", "macchine", System.Data.Metadata.Edm.RelationshipMultiplicity.One, GetType(Produzione.Model.macchine), "utilizzo_macchine", System.Data.Metadata.Edm.RelationshipMultiplicity.Many, GetType(Produzione.Model.utilizzo_macchine), True)>
<Assembly: EdmRelationshipAttribute("LinqDataAccess.Produzione.Model", "FK_utilizzo_esplosivo_rapportino", "rapportino", System.Data.Metadata.Edm.RelationshipMultiplicity.One, GetType(Produzione.Model.rapportino), "utilizzo_esplosivo", System.Data.Metadata.Edm.RelationshipMultiplicity.Many, GetType(Produzione.Model.utilizzo_esplosivo), True)>
<Assembly: EdmRelationshipAttribute("LinqDataAccess.Produzione.Model", "FK_utilizzo_esplosivo_esplosivo", "esplosivo", System.Data.Metadata.Edm.RelationshipMultiplicity.One, GetType(Produzione.Model.esplosivo), "utilizzo_esplosivo", System.Data.Metadata.Edm.RelationshipMultiplicity.Many, GetType(Produzione.Model.utilizzo_esplosivo), True)>
<Assembly: EdmRelationshipAttribute("LinqDataAccess.Produzione.Model", "FK_utilizzo_materiale_rapportino", "rapportino", System.Data.Metadata.Edm.RelationshipMultiplicity.One, GetType(Produzione.Model.rapportino), "utilizzo_materiale", System.Data.Metadata.Edm.RelationshipMultiplicity.Many, GetType(Produzione.Model.utilizzo_materiale), True)>
<Assembly: EdmRelationshipAttribute("LinqDataAccess.Produzione.Model", "FK_utilizzo_materiale_materiale", "materiale", System.Data.Metadata.Edm.RelationshipMultiplicity.One, GetType(Produzione.Model.materiale), "utilizzo_materiale", System.Data.Metadata.Edm.RelationshipMultiplicity.Many, GetType(Produzione.Model.utilizzo_materiale), True)>
<Assembly: EdmRelationshipAttribute("LinqDataAccess.Produzione.Model", "FK_ripiena_rapportino", "rapportino", System.Data.Metadata.Edm.RelationshipMultiplicity.One, GetType(Produzione.Model.rapportino), "ripiena", System.Data.Metadata.Edm.RelationshipMultiplicity.Many, GetType(Produzione.Model.ripiena), True)>
<Assembly: EdmRelationshipAttribute("LinqDataAccess.Produzione.Model", "FK_ripiena_macchine", "macchine", System.Data.Metadata.Edm.RelationshipMultiplicity.One, GetType(Produzione.Model.macchine), "ripiena", System.Data.Metadata.Edm.RelationshipMultiplicity.Many, GetType(Produzione.Model.ripiena), True)>
<Assembly: EdmRelationshipAttribute("LinqDataAccess.Produzione.Model", "FK_attivita_rapportino_rapportino", "rapportino", System.Data.Metadata.Edm.RelationshipMultiplicity.One, GetType(Produzione.Model.rapportino), "attivita_rapportino", System.Data.Metadata.Edm.RelationshipMultiplicity.Many, GetType(Produzione.Model.attivita_rapportino), True)>
<Assembly: EdmRelationshipAttribute("LinqDataAccess.Produzione.Model", "FK_presenza_operaio", "operaio", System.Data.Metadata.Edm.RelationshipMultiplicity.One, GetType(Produzione.Model.operaio), "presenza", System.Data.Metadata.Edm.RelationshipMultiplicity.Many, GetType(Produzione.Model.presenza), True)>
<Assembly: EdmRelationshipAttribute("LinqDataAccess.Produzione.Model", "FK_presenza_stato_presenza", "stato_presenza", System.Data.Metadata.Edm.RelationshipMultiplicity.One, GetType(Produzione.Model.stato_presenza), "presenza", System.Data.Metadata.Edm.RelationshipMultiplicity.Many, GetType(Produzione.Model.presenza), True)>

Namespace Produzione.Model

    ''' <summary>
    ''' Context over the PM database. Lazy loading is on: the callers walk navigation properties of
    ''' the entities they get, often while the outer query is still being read (MARS).
    ''' </summary>
    Public Partial Class ProduzioneDataModel
        Inherits ObjectContext

        ''' <summary>
        ''' Expects an EntityClient connection string whose metadata holds the csdl, ssdl and msl of
        ''' the model, as LinqDALGlobals.GetNewProduzioneDataContext builds it.
        ''' </summary>
        Public Sub New(ByVal connectionString As String)
            ' The second argument is the default container name. It must match the EntityContainer
            ' in the metadata, and every set name below is resolved inside it.
            MyBase.New(connectionString, "ProduzioneDataModel")
            ' With lazy loading on, the first read of a navigation property, such as a report's
            ' site, triggers a query of its own.
            MyBase.ContextOptions.LazyLoadingEnabled = True
        End Sub

        ''' <summary>
        ''' Reports. Through the relationships declared above, each report points to one turno,
        ''' operaio, cantiere and lavoro, and owns many cdc_operai, estrazione, utilizzo_macchine,
        ''' utilizzo_esplosivo, utilizzo_materiale, ripiena and attivita_rapportino rows.
        ''' </summary>
        Public ReadOnly Property rapportino() As ObjectSet(Of rapportino)
            Get
                ' The set is created on the first read and reused afterwards, so every query of
                ' this context starts from the same ObjectSet.
                If (_rapportino Is Nothing) Then
                    ' The string is the entity set name in the container. A mismatch fails when
                    ' the set is created here, not when the context is built.
                    _rapportino = MyBase.CreateObjectSet(Of rapportino)("rapportino")
                End If
                Return _rapportino
            End Get
        End Property

        ''' <summary>
        ''' Nothing until rapportino is first read.
        ''' </summary>
        Private _rapportino As ObjectSet(Of rapportino)

        ''' <summary>
        ''' Attendance rows. FK_presenza_operaio and FK_presenza_stato_presenza tie each one to a
        ''' single worker and a single state.
        ''' </summary>
        Public ReadOnly Property presenza() As ObjectSet(Of presenza)
            Get
                If (_presenza Is Nothing) Then
                    ' As with the other sets, this ObjectSet also serves AddObject and
                    ' DeleteObject for new and removed attendance rows.
                    _presenza = MyBase.CreateObjectSet(Of presenza)("presenza")
                End If
                ' Returns the cached set; a query built on it runs only when it is enumerated.
                Return _presenza
            End Get
        End Property

        ''' <summary>
        ''' Cached per context instance; a new context from LinqDALGlobals starts with all these
        ''' fields empty.
        ''' </summary>
        Private _presenza As ObjectSet(Of presenza)

        ''' <summary>
        ''' Activities of a report; through FK_attivita_rapportino_rapportino each one belongs to
        ''' exactly one rapportino.
        ''' </summary>
        Public ReadOnly Property attivita_rapportino() As ObjectSet(Of attivita_rapportino)
            Get
                If (_attivita_rapportino Is Nothing) Then
                    _attivita_rapportino = MyBase.CreateObjectSet(Of attivita_rapportino)("attivita_rapportino")
                End If
                Return _attivita_rapportino
            End Get
        End Property

        ''' <summary>
        ''' Stays Nothing on a context that never reads attivita_rapportino, so unused sets are
        ''' never created.
        ''' </summary>
        Private _attivita_rapportino As ObjectSet(Of attivita_rapportino)

        ''' <summary>
        ''' Sites. Through FK_rapportino_cantiere one cantiere can be referenced by many reports,
        ''' and either side can be reached lazily.
        ''' </summary>
        Public ReadOnly Property cantiere() As ObjectSet(Of cantiere)
            Get
                If (_cantiere Is Nothing) Then
                    _cantiere = MyBase.CreateObjectSet(Of cantiere)("cantiere")
                End If
                Return _cantiere
            End Get
        End Property

        ''' <summary>
        ''' Per-context cache: two contexts each hold their own cantiere set and track their own
        ''' instances of the same site.
        ''' </summary>
        Private _cantiere As ObjectSet(Of cantiere)

        ''' <summary>
        ''' Work types. FK_rapportino_lavoro gives each report exactly one lavoro and each lavoro
        ''' many reports.
        ''' </summary>
        Public ReadOnly Property lavoro() As ObjectSet(Of lavoro)
            Get
                If (_lavoro Is Nothing) Then
                    _lavoro = MyBase.CreateObjectSet(Of lavoro)("lavoro")
                End If
                Return _lavoro
            End Get
        End Property

        ''' <summary>
        ''' Filled on first access to lavoro and never reset for the context's life.
        ''' </summary>
        Private _lavoro As ObjectSet(Of lavoro)

        ''' <summary>
        ''' Backfill rows; each one hangs on one report and one machine, through
        ''' FK_ripiena_rapportino and FK_ripiena_macchine.
        ''' </summary>
        Public ReadOnly Property ripiena() As ObjectSet(Of ripiena)
            Get
                If (_ripiena Is Nothing) Then
                    _ripiena = MyBase.CreateObjectSet(Of ripiena)("ripiena")
                End If
                Return _ripiena
            End Get
        End Property

        Private _ripiena As ObjectSet(Of ripiena)

        ''' <summary>
        ''' Material usage. Every row has one report and one material, through
        ''' FK_utilizzo_materiale_rapportino and FK_utilizzo_materiale_materiale.
        ''' </summary>
        Public ReadOnly Property utilizzo_materiale() As ObjectSet(Of utilizzo_materiale)
            Get
                If (_utilizzo_materiale Is Nothing) Then
                    _utilizzo_materiale = MyBase.CreateObjectSet(Of utilizzo_materiale)("utilizzo_materiale")
                End If
                Return _utilizzo_materiale
            End Get
        End Property

        Private _utilizzo_materiale As ObjectSet(Of utilizzo_materiale)

        ''' <summary>
        ''' Materials are the "one" side of FK_utilizzo_materiale_materiale, with many usage rows on
        ''' the other side.
        ''' </summary>
        Public ReadOnly Property materiale() As ObjectSet(Of materiale)
            Get
                If (_materiale Is Nothing) Then
                    _materiale = MyBase.CreateObjectSet(Of materiale)("materiale")
                End If
                Return _materiale
            End Get
        End Property

        ''' <summary>
        ''' Cache of the materiale set, independent of the utilizzo_materiale cache; reading one set
        ''' does not create the other.
        ''' </summary>
        Private _materiale As ObjectSet(Of materiale)

        ''' <summary>
        ''' No relationship declared above involves this type, so its rows are queried directly
        ''' through this set.
        ''' </summary>
        Public ReadOnly Property GlossarioAttivitaCantieri() As ObjectSet(Of GlossarioAttivitaCantieri)
            Get
                If (_GlossarioAttivitaCantieri Is Nothing) Then
                    ' The set name repeats the type name, as for every set of this context.
                    _GlossarioAttivitaCantieri = MyBase.CreateObjectSet(Of GlossarioAttivitaCantieri)("GlossarioAttivitaCantieri")
                End If
                Return _GlossarioAttivitaCantieri
            End Get
        End Property

        Private _GlossarioAttivitaCantieri As ObjectSet(Of GlossarioAttivitaCantieri)

        ''' <summary>
        ''' This type is also outside every declared relationship. FK_Macchina is a plain column, so
        ''' a machine's rows are found by filtering on it.
        ''' </summary>
        Public ReadOnly Property AttivitaMacchine() As ObjectSet(Of AttivitaMacchine)
            Get
                If (_AttivitaMacchine Is Nothing) Then
                    _AttivitaMacchine = MyBase.CreateObjectSet(Of AttivitaMacchine)("AttivitaMacchine")
                End If
                Return _AttivitaMacchine
            End Get
        End Property

        ''' <summary>
        ''' Stays Nothing until AttivitaMacchine is read; reading it twice returns the same
        ''' instance.
        ''' </summary>
        Private _AttivitaMacchine As ObjectSet(Of AttivitaMacchine)

        ''' <summary>
        ''' No relationship declared above involves setup either, so this set is its only entry
        ''' point in the context.
        ''' </summary>
        Public ReadOnly Property setup() As ObjectSet(Of setup)
            Get
                If (_setup Is Nothing) Then
                    _setup = MyBase.CreateObjectSet(Of setup)("setup")
                End If
                Return _setup
            End Get
        End Property

        ''' <summary>
        ''' Private cache behind setup, filled on first access.
        ''' </summary>
        Private _setup As ObjectSet(Of setup)

        ''' <summary>
        ''' Typed with the full Global path because the class lives in the Model namespace, not
        ''' Produzione.Model. The assembly-wide EdmSchema attribute still maps it.
        ''' </summary>
        Public ReadOnly Property metri_esplorazione() As ObjectSet(Of Global.LinqDataAccess.Model.metri_esplorazione)
            Get
                If (_metri_esplorazione Is Nothing) Then
                    ' The set name metri_esplorazione must exist in the same ProduzioneDataModel
                    ' container as the other sets.
                    _metri_esplorazione = MyBase.CreateObjectSet(Of Global.LinqDataAccess.Model.metri_esplorazione)("metri_esplorazione")
                End If
                Return _metri_esplorazione
            End Get
        End Property

        ''' <summary>
        ''' Cached like the others, but it holds entities of the type from the Model namespace.
        ''' </summary>
        Private _metri_esplorazione As ObjectSet(Of Global.LinqDataAccess.Model.metri_esplorazione)

    End Class

End Namespace
