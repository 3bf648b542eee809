Imports System.ComponentModel
Imports System.Data.Objects.DataClasses
Imports System.Runtime.Serialization
Imports System.Xml.Serialization

Namespace DAL.Model

    ''' <summary>
    ''' A survey tied to exactly one site by FK_sondaggi_cantiere (One to Many), reachable both as
    ''' the scalar cantiere and as the cantiere1 reference.
    ''' </summary>
    <EdmEntityTypeAttribute(NamespaceName:="EVNODOR.Controls.DAL.Model", Name:="sondaggi")>
    <Serializable()>
    <DataContractAttribute(IsReference:=True)>
    Public Class sondaggi
        Inherits EntityObject

        ''' <summary>
        ''' The key: changing it on an attached survey throws, so id is set before AddObject; the
        ''' equality check lets the same value pass.
        ''' </summary>
        <EdmScalarPropertyAttribute(EntityKeyProperty:=True, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property id() As Global.System.Int32
            Get
                Return _id
            End Get
            Set(value As Global.System.Int32)
                If (_id <> value) Then
                    ReportPropertyChanging("id")
                    _id = StructuralObject.SetValidValue(value)
                    ReportPropertyChanged("id")
                End If
            End Set
        End Property

        Private _id As Global.System.Int32

        ''' <summary>
        ''' Holds the site id as a scalar, and FK_sondaggi_cantiere is declared as a constraint on
        ''' it, so it and cantiere1 describe the same link; being a non-nullable Int32, a new survey
        ''' points at id 0 until set.
        ''' </summary>
        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property cantiere() As Global.System.Int32
            Get
                Return _cantiere
            End Get
            Set(value As Global.System.Int32)
                ' Unlike the key, every assignment is reported as a change, even of the same
                ' value.
                ReportPropertyChanging("cantiere")
                _cantiere = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("cantiere")
            End Set
        End Property

        Private _cantiere As Global.System.Int32

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property nome() As Global.System.String
            Get
                Return _nome
            End Get
            Set(value As Global.System.String)
                ReportPropertyChanging("nome")
                _nome = StructuralObject.SetValidValue(value, False)
                ReportPropertyChanged("nome")
            End Set
        End Property

        Private _nome As Global.System.String

        ''' <summary>
        ''' inizio_foro and fine_foro are set independently; nothing here checks that the end comes
        ''' after the start.
        ''' </summary>
        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property inizio_foro() As Global.System.DateTime
            Get
                Return _inizio_foro
            End Get
            Set(value As Global.System.DateTime)
                ReportPropertyChanging("inizio_foro")
                _inizio_foro = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("inizio_foro")
            End Set
        End Property

        Private _inizio_foro As Global.System.DateTime

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property fine_foro() As Global.System.DateTime
            Get
                Return _fine_foro
            End Get
            Set(value As Global.System.DateTime)
                ReportPropertyChanging("fine_foro")
                _fine_foro = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("fine_foro")
            End Set
        End Property

        Private _fine_foro As Global.System.DateTime

        ''' <summary>
        ''' A Double, so sums of metri over many surveys can carry small binary rounding
        ''' differences.
        ''' </summary>
        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property metri() As Global.System.Double
            Get
                Return _metri
            End Get
            Set(value As Global.System.Double)
                ReportPropertyChanging("metri")
                _metri = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("metri")
            End Set
        End Property

        Private _metri As Global.System.Double

        ''' <summary>
        ''' A Double, so fractional counts can be stored.
        ''' </summary>
        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property turni() As Global.System.Double
            Get
                Return _turni
            End Get
            Set(value As Global.System.Double)
                ReportPropertyChanging("turni")
                _turni = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("turni")
            End Set
        End Property

        Private _turni As Global.System.Double

        ''' <summary>
        ''' XmlIgnore and SoapIgnore keep the site out of XML and SOAP output, while DataMember
        ''' still lets the data-contract serializer carry it.
        ''' </summary>
        <XmlIgnoreAttribute()>
        <SoapIgnoreAttribute()>
        <DataMemberAttribute()>
        <EdmRelationshipNavigationPropertyAttribute("EVNODOR.Controls.DAL.Model", "FK_sondaggi_cantiere", "cantiere")>
        Public Property cantiere1() As cantiere
            Get
                ' Reads Value from the reference on each call: while attached, lazy loading
                ' queries the site on first read; a detached survey shows only what was loaded
                ' before.
                Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of cantiere)("EVNODOR.Controls.DAL.Model.FK_sondaggi_cantiere", "cantiere").Value
            End Get
            Set(value As cantiere)
                ' Assigning a site relinks the survey through the same reference that
                ' cantiere1Reference returns.
                CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of cantiere)("EVNODOR.Controls.DAL.Model.FK_sondaggi_cantiere", "cantiere").Value = value
            End Set
        End Property

        ''' <summary>
        ''' Exposes the reference itself, for Load, IsLoaded or EntityKey; Browsable False hides it
        ''' from designers and property grids.
        ''' </summary>
        <BrowsableAttribute(False)>
        <DataMemberAttribute()>
        Public Property cantiere1Reference() As EntityReference(Of cantiere)
            Get
                Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of cantiere)("EVNODOR.Controls.DAL.Model.FK_sondaggi_cantiere", "cantiere")
            End Get
            Set(value As EntityReference(Of cantiere))
                ' Assigning Nothing is ignored and the current reference stays in place.
                If (Not value Is Nothing) Then
                    ' Binds the given reference as this survey's end of FK_sondaggi_cantiere, the
                    ' path a serializer takes through the DataMember setter.
                    CType(Me, IEntityWithRelationships).RelationshipManager.InitializeRelatedReference(Of cantiere)("EVNODOR.Controls.DAL.Model.FK_sondaggi_cantiere", "cantiere", value)
                End If
            End Set
        End Property

    End Class

End Namespace
