Imports System.Data.Objects
Imports System.Data.Objects.DataClasses

<Assembly: EdmSchemaAttribute()>
<Assembly: EdmRelationshipAttribute("EVNODOR.Controls.DAL.Model", "FK_cantiere_livelli", "livelli", System.Data.Metadata.Edm.RelationshipMultiplicity.ZeroOrOne, GetType(DAL.Model.livelli), "cantiere", System.Data.Metadata.Edm.RelationshipMultiplicity.Many, GetType(DAL.Model.cantiere), True)>
<Assembly: EdmRelationshipAttribute("EVNODOR.Controls.DAL.Model", "FK_sondaggi_cantiere", "cantiere", System.Data.Metadata.Edm.RelationshipMultiplicity.One, GetType(DAL.Model.cantiere), "sondaggi", System.Data.Metadata.Edm.RelationshipMultiplicity.Many, GetType(DAL.Model.sondaggi), True)>

Namespace DAL.Model

    ''' <summary>
    ''' Context over the PM database: levels, sites, surveys and attendance anomalies; operaio is only read
    ''' for the workers' names. Lazy loading is on.
    ''' </summary>
    Public Partial Class PMDataModel
        Inherits ObjectContext

        ''' <summary>
        ''' Expects an entity connection string carrying the model metadata, as ControlsDALGlobals
        ''' builds it; "PMDataModel" names the default container, so set names such as "livelli"
        ''' resolve without a prefix.
        ''' </summary>
        Public Sub New(ByVal connectionString As String)
            MyBase.New(connectionString, "PMDataModel")
            ' Because it is set in the constructor, every context of this model loads navigation
            ' properties such as livelli.cantiere or sondaggi.cantiere1 with a query on first
            ' read, which needs the context still undisposed.
            MyBase.ContextOptions.LazyLoadingEnabled = True
        End Sub

        Public ReadOnly Property livelli() As ObjectSet(Of livelli)
            Get
                ' The set is created on first read and kept in the field, so all later queries
                ' through this property on this context share one ObjectSet.
                If (_livelli Is Nothing) Then
                    _livelli = MyBase.CreateObjectSet(Of livelli)("livelli")
                End If
                Return _livelli
            End Get
        End Property

        ''' <summary>
        ''' Stays Nothing until livelli is first read.
        ''' </summary>
        Private _livelli As ObjectSet(Of livelli)

        Public ReadOnly Property sondaggi() As ObjectSet(Of sondaggi)
            Get
                If (_sondaggi Is Nothing) Then
                    ' The string must match an entity set name in the model's container, or
                    ' creation fails at run time.
                    _sondaggi = MyBase.CreateObjectSet(Of sondaggi)("sondaggi")
                End If
                Return _sondaggi
            End Get
        End Property

        Private _sondaggi As ObjectSet(Of sondaggi)

        Public ReadOnly Property anomalie_presenze_operai() As ObjectSet(Of anomalie_presenze_operai)
            Get
                If (_anomalie_presenze_operai Is Nothing) Then
                    _anomalie_presenze_operai = MyBase.CreateObjectSet(Of anomalie_presenze_operai)("anomalie_presenze_operai")
                End If
                Return _anomalie_presenze_operai
            End Get
        End Property

        Private _anomalie_presenze_operai As ObjectSet(Of anomalie_presenze_operai)

        Public ReadOnly Property operaio() As ObjectSet(Of operaio)
            Get
                ' The same cached pattern as the other sets; operaio is keyed by matricola, a
                ' string, so lookups compare text.
                If (_operaio Is Nothing) Then
                    _operaio = MyBase.CreateObjectSet(Of operaio)("operaio")
                End If
                Return _operaio
            End Get
        End Property

        Private _operaio As ObjectSet(Of operaio)

    End Class

End Namespace
