Imports System.Data.EntityClient
Imports System.Data.SqlClient

Namespace DAL

    ''' <summary>
    ''' Process-wide connection settings of the PM database for this library's model. The caller sets
    ''' them and each new context is built from their current values.
    ''' </summary>
    Public NotInheritable Class ControlsDALGlobals

        Public Shared ReadOnly Instance As New ControlsDALGlobals

        Private Sub New()
        End Sub

        Public Property ServerName As String
        Public Property Catalog As String
        Public Property User As String
        Public Property Password As String

        ''' <summary>
        ''' Returns a new context, which the caller owns; the connection strings are built on each call.
        ''' </summary>
        Public Function GetNewProductionDataContext() As Model.PMDataModel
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
            entityBuilder.Metadata = "res://EVNODOR.Controls/DAL.Model.PMDataModel.csdl|res://EVNODOR.Controls/DAL.Model.PMDataModel.ssdl|res://EVNODOR.Controls/DAL.Model.PMDataModel.msl"
            Return New Model.PMDataModel(entityBuilder.ToString)
        End Function

    End Class

End Namespace
