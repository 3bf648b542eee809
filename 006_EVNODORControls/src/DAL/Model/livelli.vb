Imports System.ComponentModel
Imports System.Data.Objects.DataClasses
Imports System.Runtime.Serialization
Imports System.Xml.Serialization

Namespace DAL.Model

    ''' <summary>
    ''' A level row, the ZeroOrOne end of FK_cantiere_livelli, with its sites reachable through the
    ''' cantiere collection.
    ''' </summary>
    <EdmEntityTypeAttribute(NamespaceName:="EVNODOR.Controls.DAL.Model", Name:="livelli")>
    <Serializable()>
    <DataContractAttribute(IsReference:=True)>
    Public Class livelli
        Inherits EntityObject

        <EdmScalarPropertyAttribute(EntityKeyProperty:=True, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property id() As Global.System.Int32
            Get
                Return _id
            End Get
            Set(value As Global.System.Int32)
                ' Equal values are skipped, so only a real change of key on an attached level
                ' reaches the state manager and makes it throw.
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
        Public Property descrizione() As Global.System.String
            Get
                Return _descrizione
            End Get
            Set(value As Global.System.String)
                ReportPropertyChanging("descrizione")
                ' Nothing is refused with a ConstraintException.
                _descrizione = StructuralObject.SetValidValue(value, False)
                ReportPropertyChanged("descrizione")
            End Set
        End Property

        Private _descrizione As Global.System.String

        <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)>
        <DataMemberAttribute()>
        Public Property attivo() As Global.System.Boolean
            Get
                Return _attivo
            End Get
            Set(value As Global.System.Boolean)
                ReportPropertyChanging("attivo")
                _attivo = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("attivo")
            End Set
        End Property

        Private _attivo As Global.System.Boolean

        ''' <summary>
        ''' XmlIgnore and SoapIgnore keep the collection out of XML and SOAP output, while
        ''' DataMember still lets the data-contract serializer carry it.
        ''' </summary>
        <XmlIgnoreAttribute()>
        <SoapIgnoreAttribute()>
        <DataMemberAttribute()>
        <EdmRelationshipNavigationPropertyAttribute("EVNODOR.Controls.DAL.Model", "FK_cantiere_livelli", "cantiere")>
        Public Property cantiere() As EntityCollection(Of cantiere)
            Get
                ' The getter asks the RelationshipManager on each read; with lazy loading on in
                ' PMDataModel, an attached level fills the collection from the database on first
                ' enumeration.
                Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedCollection(Of cantiere)("EVNODOR.Controls.DAL.Model.FK_cantiere_livelli", "cantiere")
            End Get
            Set(value As EntityCollection(Of cantiere))
                ' Assigning Nothing is ignored and the current collection stays, so links are
                ' removed through Remove or Clear on the collection.
                If (Not value Is Nothing) Then
                    ' Binds the given collection as this level's end of FK_cantiere_livelli, the
                    ' path a serializer takes through the DataMember setter.
                    CType(Me, IEntityWithRelationships).RelationshipManager.InitializeRelatedCollection(Of cantiere)("EVNODOR.Controls.DAL.Model.FK_cantiere_livelli", "cantiere", value)
                End If
            End Set
        End Property

    End Class

End Namespace
