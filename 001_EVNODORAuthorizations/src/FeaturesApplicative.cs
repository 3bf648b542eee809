/*
 * String constants naming application features as dotted keys. Keys under
 * EVNODOR.ProductionManagementDM are grouped by their third segment (Anagrafiche, Report,
 * Inserimento, Rettifica, Impostazioni, Autorizzazioni), mirroring the regions. Two further keys
 * sit under EVNODOR.PelroNia. Because these are const, their values are copied into every compiled
 * caller, so editing a value only reaches other assemblies once they are rebuilt.
 */
namespace EVNODOR.Authorizations {
    public static class FeaturesApplicative {
        #region AnagraficheTecniche
        /// <summary>
        /// Every key in this region follows the pattern EVNODOR.ProductionManagementDM.Anagrafiche
        /// plus an entity name.
        /// </summary>
        public const string PMDM_AnagraficaStatiPresenza = "EVNODOR.ProductionManagementDM.Anagrafiche.StatiPresenza";
        public const string PMDM_AnagraficaTurni = "EVNODOR.ProductionManagementDM.Anagrafiche.Turni";
        public const string PMDM_AnagraficaPersonale = "EVNODOR.ProductionManagementDM.Anagrafiche.Personale";
        /// <summary>
        /// Spelled without an accent, unlike the Indennità keys under Report and Rettifica. An
        /// ordinal comparison treats these as different text.
        /// </summary>
        public const string PMDM_AnagraficaIndennita = "EVNODOR.ProductionManagementDM.Anagrafiche.Indennita";
        public const string PMDM_AnagraficaCdc = "EVNODOR.ProductionManagementDM.Anagrafiche.Cdc";
        public const string PMDM_AnagraficaSubledger = "EVNODOR.ProductionManagementDM.Anagrafiche.Subledger";
        public const string PMDM_AnagraficaTipiLavoro = "EVNODOR.ProductionManagementDM.Anagrafiche.TipiLavoro";
        public const string PMDM_AnagraficaCantieri = "EVNODOR.ProductionManagementDM.Anagrafiche.Cantieri";
        public const string PMDM_AnagraficaLivelli = "EVNODOR.ProductionManagementDM.Anagrafiche.Livelli";
        public const string PMDM_AnagraficaMateriali = "EVNODOR.ProductionManagementDM.Anagrafiche.Materiali";
        public const string PMDM_AnagraficaEsplosivi = "EVNODOR.ProductionManagementDM.Anagrafiche.Esplosivi";
        public const string PMDM_AnagraficaMezzi = "EVNODOR.ProductionManagementDM.Anagrafiche.Mezzi";
        public const string PMDM_AnagraficaPostiInterventiOfficina = "EVNODOR.ProductionManagementDM.Anagrafiche.PostiInterventiOfficina";
        public const string PMDM_AnagraficaRepartiOfficina = "EVNODOR.ProductionManagementDM.Anagrafiche.RepartiOfficina";
        public const string PMDM_AnagraficaSistemiOfficina = "EVNODOR.ProductionManagementDM.Anagrafiche.SistemiOfficina";
        public const string PMDM_AnagraficaTipiInterventiOfficina = "EVNODOR.ProductionManagementDM.Anagrafiche.TipiInterventiOfficina";
        public const string PMDM_AnagraficaManutenzioniProgrammate = "EVNODOR.ProductionManagementDM.Anagrafiche.ManutenzioniProgrammate";
        #endregion AnagraficheTecniche

        #region Report
        public const string PMDM_ReportGlobale = "EVNODOR.ProductionManagementDM.Report.Globale";
        /// <summary>
        /// The value ends in IndiciRapportoTecnico, not RapportoTecnico, so anything matching by
        /// string must use the value rather than the constant's name.
        /// </summary>
        public const string PMDM_ReportRapportoTecnico = "EVNODOR.ProductionManagementDM.Report.IndiciRapportoTecnico";
        public const string PMDM_ReportKPISpecifici = "EVNODOR.ProductionManagementDM.Report.KPISpecifici";
        /// <summary>
        /// The value ends in ParzialiGasolio, which differs from the constant's suffix Gasolio.
        /// </summary>
        public const string PMDM_ReportGasolio = "EVNODOR.ProductionManagementDM.Report.ParzialiGasolio";
        /// <summary>
        /// Contains the non-ASCII character à, so a match depends on the source file's encoding and
        /// the comparison used.
        /// </summary>
        public const string PMDM_ReportIndennita = "EVNODOR.ProductionManagementDM.Report.Indennità";
        #endregion Report

        #region InserimentoProduzione
        public const string PMDM_InserimentoCernita = "EVNODOR.ProductionManagementDM.Inserimento.Cernita";
        public const string PMDM_InserimentoTrasportato = "EVNODOR.ProductionManagementDM.Inserimento.Trasportato";
        public const string PMDM_InserimentoMetriAvanzamento = "EVNODOR.ProductionManagementDM.Inserimento.MetriAvanzamento";
        public const string PMDM_InserimentoSondaggi = "EVNODOR.ProductionManagementDM.Inserimento.Sondaggi";
        /// <summary>
        /// The constant says ConsumoMateriali, while the value says ConsumiMateriali. The same
        /// applies to the gasolio key below.
        /// </summary>
        public const string PMDM_InserimentoConsumoMateriali = "EVNODOR.ProductionManagementDM.Inserimento.ConsumiMateriali";
        public const string PMDM_InserimentoConsumoGasolio = "EVNODOR.ProductionManagementDM.Inserimento.ConsumiGasolio";
        /// <summary>
        /// The value ends in Budget, without the DatiBudget wording of the constant name.
        /// </summary>
        public const string PMDM_InserimentoDatiBudget = "EVNODOR.ProductionManagementDM.Inserimento.Budget";
        /// <summary>
        /// The value ends in KPI, without the ObbiettiviKPI wording of the constant name.
        /// </summary>
        public const string PMDM_InserimentoObbiettiviKPI = "EVNODOR.ProductionManagementDM.Inserimento.KPI";
        public const string PMDM_InserimentoGiorniLavorativi = "EVNODOR.ProductionManagementDM.Inserimento.GiorniLavorativi";
        #endregion InserimentoProduzione

        #region RettificaProduzione
        public const string PMDM_RettificaTrasportato = "EVNODOR.ProductionManagementDM.Rettifica.Trasportato";
        public const string PMDM_RettificaProduzione = "EVNODOR.ProductionManagementDM.Rettifica.Produzione";
        public const string PMDM_RettificaConsumiMateriali = "EVNODOR.ProductionManagementDM.Rettifica.ConsumiMateriali";
        public const string PMDM_RettificaPresenzePersonale = "EVNODOR.ProductionManagementDM.Rettifica.PresenzePersonale";
        /// <summary>
        /// Uses the accented Indennità, like the Report key.
        /// </summary>
        public const string PMDM_RettificaIndennita = "EVNODOR.ProductionManagementDM.Rettifica.Indennità";
        /// <summary>
        /// Sits under the Rettifica segment even though its name has no Rettifica prefix.
        /// </summary>
        public const string PMDM_VerificaAnomalie = "EVNODOR.ProductionManagementDM.Rettifica.VerificaAnomalie";
        #endregion RettificaProduzione

        #region Impostazioni
        /// <summary>
        /// Only key in the Impostazioni segment.
        /// </summary>
        public const string PMDM_ImpostazioniGasolio = "EVNODOR.ProductionManagementDM.Impostazioni.Gasolio";
        #endregion Impostazioni

        #region Autorizzazioni
        /// <summary>
        /// These keys name the authorization screens themselves: modules, features, groups, users
        /// and user groups.
        /// </summary>
        public const string PMDM_ModuliApplicativi = "EVNODOR.ProductionManagementDM.Autorizzazioni.ModuliApplicativi";
        public const string PMDM_FunzionalitaApplicative = "EVNODOR.ProductionManagementDM.Autorizzazioni.FunzionalitaApplicative";
        public const string PMDM_GruppiFunzionali = "EVNODOR.ProductionManagementDM.Autorizzazioni.GruppiFunzionali";
        public const string PMDM_Utenti = "EVNODOR.ProductionManagementDM.Autorizzazioni.Utenti";
        public const string PMDM_GruppiUtenti = "EVNODOR.ProductionManagementDM.Autorizzazioni.GruppiUtenti";
        #endregion Autorizzazioni

        /// <summary>
        /// The PMDI prefix maps to the EVNODOR.PelroNia root, not ProductionManagementDM, and these
        /// keys have no third grouping segment.
        /// </summary>
        public const string PMDI_InserimentoCapiturno = "EVNODOR.PelroNia.InserimentoCapiturno";
        public const string PMDI_RettificaDati = "EVNODOR.PelroNia.RettificaDati";
    }
}
