Imports System.Data.EntityClient
Imports System.Data.SqlClient

''' <summary>
''' Process-wide connection settings of the PM database. The caller sets them (the program does so on
''' every New Database) and each new context is built from their current values.
''' </summary>
Public NotInheritable Class LinqDALGlobals

    Public Shared ReadOnly Instance As New LinqDALGlobals

    Private Sub New()
    End Sub

    Public Property ServerName As String
    Public Property Catalog As String
    Public Property User As String
    Public Property Password As String

    ''' <summary>
    ''' Returns a new context, which the caller owns. The connection strings are built here on each
    ''' call, so a changed setting takes effect on the next context.
    ''' </summary>
    Public Function GetNewProduzioneDataContext() As Produzione.Model.ProduzioneDataModel
        Dim sqlBuilder As New SqlConnectionStringBuilder
        sqlBuilder.DataSource = ServerName
        sqlBuilder.InitialCatalog = Catalog
        sqlBuilder.IntegratedSecurity = False
        sqlBuilder.UserID = User
        sqlBuilder.Password = Password
        ' MARS lets lazy navigation loads run while an outer query's reader is still open.
        sqlBuilder.MultipleActiveResultSets = True

        Dim entityBuilder As New EntityConnectionStringBuilder
        entityBuilder.Provider = "System.Data.SqlClient"
        entityBuilder.ProviderConnectionString = sqlBuilder.ToString
        ' The metadata names this assembly: a wildcard would make EF load every referenced assembly.
        entityBuilder.Metadata = "res://LinqDataAccess/Produzione.Model.ProduzioneDataModel.csdl|res://LinqDataAccess/Produzione.Model.ProduzioneDataModel.ssdl|res://LinqDataAccess/Produzione.Model.ProduzioneDataModel.msl"
        Return New Produzione.Model.ProduzioneDataModel(entityBuilder.ToString)
    End Function

End Class
