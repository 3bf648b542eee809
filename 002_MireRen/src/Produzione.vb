' Reads extraction reports from the SQL database and turns them into production figures for the
' zona values 0, 1, 3 and 4, split by the report's sotto_talco and sotto_cemento flags. Each
' public function builds a SQL string with date bounds formatted by
' mdlVariabili.utility.RestituisciData, calls ApriConnessione, reads rows through LeggiDati and
' adds tonnage-weighted values into one of the structures declared below. It then calls
' ChiudiConnessione, also in its catch before rethrowing. TotaleProduzione and
' TotaleProduzioneDettagliata return flat zone totals, TotaleProduzionePerCdc returns one entry
' per grouped row, and leggiDati builds month-by-month hashtables of levels and their cantieri.
' The functions keep no instance state between calls, so each one opens and closes the connection
' around its own reading.
Imports System.Data.SqlClient

''' <summary>
''' Classe contenente tutte le funzioni per gestire lela produzione
''' </summary>
''' <remarks></remarks>
Public Class Produzione

    ''' <summary>
    ''' Result of leggiDati. Each of the four hashtables maps a livello id, as read from the
    ''' database, to a boxed recordLivello. leggiDati fills nord from zona 0, sud from zona 1,
    ''' EstSud from zona 3 and EstNord from zona 4. A zona with no qualifying rows in the date range
    ''' is left as an empty hashtable rather than Nothing, because leggiDati creates all four before
    ''' it runs any query.
    ''' </summary>
    Public Structure datiProduzione

        ''' <summary>
        ''' Hashtable che continee tutti gli oggetti recordLivello relativi alla zona Nord, la chiave è l'id del livello, un recordLivello contine un'ahstable di recordCantiere associati al livello.
        ''' Contine inoltre le produzioni sotto talco, sotto cemento ecc. suddivise per mesi.
        ''' </summary>
        ''' <remarks></remarks>
        Dim nord As Hashtable
        ''' <summary>
        ''' Hashtable che continee tutti gli oggetti recordLivello relativi alla zona sud, la chiave è l'id del livello, un recordLivello contine un'ahstable di recordCantiere associati al livello.
        ''' Contine inoltre le produzioni sotto talco, sotto cemento ecc. suddivise per mesi.
        ''' </summary>
        ''' <remarks></remarks>
        Dim sud As Hashtable
        ''' <summary>
        ''' Hashtable che continee tutti gli oggetti recordLivello relativi alla zona estensione sud, la chiave è l'id del livello, un recordLivello contine un'ahstable di recordCantiere associati al livello.
        ''' Contine inoltre le produzioni sotto talco, sotto cemento ecc. suddivise per mesi.
        ''' </summary>
        ''' <remarks></remarks>
        Dim EstSud As Hashtable
        ''' <summary>
        ''' Hashtable che continee tutti gli oggetti recordLivello relativi alla zona estensione Nord, la chiave è l'id del livello, un recordLivello contine un'ahstable di recordCantiere associati al livello.
        ''' Contine inoltre le produzioni sotto talco, sotto cemento ecc. suddivise per mesi.
        ''' </summary>
        ''' <remarks></remarks>
        Dim EstNord As Hashtable

    End Structure

    ''' <summary>
    ''' Result of TotaleProduzioneDettagliata, with one dettaglioZona per material. talcoDoc,
    ''' talcoBianco and talcoGrigio hold tonnage from the doc, bianco and grigio columns. The grigio
    ''' column is split by the report's coefficiente into talcoGrigio and sterileGrigio. totaleTalco
    ''' is the field-by-field sum of the three talco members and leaves sterileGrigio out.
    ''' </summary>
    Public Structure totaliProduzioneDettagliata


        ''' <summary>
        ''' Sum of doc × tonnellateBenna over every grouped row, placed by zona and flag.
        ''' </summary>
        Dim talcoDoc As dettaglioZona
        ''' <summary>
        ''' Sum of bianco × tonnellateBenna over every grouped row, placed by zona and flag.
        ''' </summary>
        Dim talcoBianco As dettaglioZona
        ''' <summary>
        ''' The coefficiente percentage of grigio tonnage: grigio × tonnellateBenna × coefficiente /
        ''' 100.
        ''' </summary>
        Dim talcoGrigio As dettaglioZona
        ''' <summary>
        ''' The remaining grigio tonnage: grigio × tonnellateBenna × (100 - coefficiente) / 100.
        ''' Adding this to talcoGrigio for the same row gives back grigio × tonnellateBenna.
        ''' </summary>
        Dim sterileGrigio As dettaglioZona
        ''' <summary>
        ''' Filled only after reading ends, as talcoBianco + talcoDoc + talcoGrigio for each field.
        ''' </summary>
        Dim totaleTalco As dettaglioZona

    End Structure

    ''' <summary>
    ''' Breakdown of one material by zona. For nord, sud, estsud and estnord, the SottoTalco field
    ''' collects rows whose sotto_talco flag is true and the SottoCemento field collects the rest.
    ''' The tot fields are assigned only after all rows are read. The estensioneSud fields are fed
    ''' by livello id 2 whatever the zona, so they overlap the zone fields. They are therefore kept
    ''' out of totale, totSottoTalco and totSottoCemento.
    ''' </summary>
    Public Structure dettaglioZona

        Dim nordSottoTalco As Double
        Dim nordSottoCemento As Double
        Dim totNord As Double 'totale nord
        Dim sudSottoTalco As Double
        Dim sudSottoCemento As Double
        Dim totSud As Double
        Dim estsudSottoTalco As Double
        Dim estsudSottoCemento As Double
        Dim totEstSud As Double
        Dim estnordSottoTalco As Double
        Dim estnordSottoCemento As Double
        Dim totEstNord As Double
        ''' <summary>
        ''' Receives rows whose livello id is 2 and whose sotto_cemento flag is false. The same rows
        ''' are also counted in their zona fields.
        ''' </summary>
        Dim estensioneSudST As Double
        Dim estensioneSudSC As Double
        Dim totEstensioneSud As Double
        ''' <summary>
        ''' These add the four zona fields of one flag. estensioneSud is not included here or in
        ''' totale.
        ''' </summary>
        Dim totSottoTalco As Double
        Dim totSottoCemento As Double
        Dim totale As Double

    End Structure


    ''' <summary>
    ''' One entry returned by TotaleProduzionePerCdc, one per grouped query row. The same cdc,
    ''' subledger or cantiere can therefore appear in several entries when rows differ in
    ''' tonnellateBenna, lavoro or coefficiente. A total per cdc has to be built by adding the
    ''' produzione of matching entries.
    ''' </summary>
    Public Structure produzioneCdc

        ''' <summary>
        ''' Computed as (bianco + grigio × coefficiente / 100 + doc) × tonnellateBenna for the
        ''' grouped row.
        ''' </summary>
        Dim produzione As Double
        Dim desc_cdc As String
        ''' <summary>
        ''' Empty string when the joined cdc is NULL, with desc_cdc then set to n.s. subledger and
        ''' desc_subledger follow the same pattern.
        ''' </summary>
        Dim cdc As String
        Dim desc_subledger As String
        Dim subledger As String
        Dim lavoro As String
        Dim cantiere As String
        Dim gasolio As Double

    End Structure

    ''' <summary>
    ''' Result of TotaleProduzione. The eight prod fields are split by zona and by the sotto_talco
    ''' flag. totNord and its siblings pair the two flags of one zona. totSottoTalco and
    ''' totSottoCemento add the four zone fields of one flag, and prodTotale adds those two. bianco
    ''' is tonnage from the bianco column alone, collected from every row whatever its zona.
    ''' </summary>
    Public Structure totaliProduzione

        Dim prodNordSottoTalco As Double
        Dim prodNordSottoCemento As Double
        Dim prodSudSottoTalco As Double
        Dim prodSudSottoCemento As Double
        Dim prodEstSudSottoTalco As Double
        Dim prodEstSudSottoCemento As Double
        Dim prodEstNordSottoTalco As Double
        Dim prodEstNordSottoCemento As Double
        Dim totNord As Double    'totale nord
        Dim totSud As Double  'totale sud
        Dim totEstSud As Double  'totale est sud
        Dim totEstNord As Double ' totale est nord
        Dim totSottoTalco As Double
        Dim totSottoCemento As Double
        Dim prodTotale As Double
        Dim bianco As Double

    End Structure


    ''' <summary>
    ''' Per-livello entry in a datiProduzione hashtable. Because it is a Structure, a value read out
    ''' of the hashtable is a copy. However, cantieri and the five arrays are references, so writing
    ''' their elements through the copy changes the stored entry. leggiDati relies on this when it
    ''' totals levels without storing them back. The arrays are created with New Double(12), giving
    ''' indices 0 to 12, and only 0 to 11 are written.
    ''' </summary>
    Public Structure recordLivello

        ''' <summary>
        ''' Stringa con la descrizione del livello
        ''' </summary>
        ''' <remarks></remarks>
        Dim descLivello As String
        ''' <summary>
        ''' Hashtable che contiene tutti gli oggetti recordCantiere rigurante il livello
        ''' </summary>
        ''' <remarks>
        ''' la chiave delal hashtable coincide con l'id del cantiere
        ''' </remarks>
        Dim cantieri As Hashtable
        ''' <summary>
        ''' Vettore che contiene la produzione sotto talco suddivisa per mesi, il mese definisce l'indice nel vettore, quindi siccome in vb gli indici partono da 0 allora sarà valoore_ind = (mese - 1)
        ''' </summary>
        ''' <remarks></remarks>
        Dim prodSottoTalco As Double()
        ''' <summary>
        ''' Vettore che contiene la produzione sotto cemento suddivisa per mesi, il mese definisce l'indice nel vettore, quindi siccome in vb gli indici partono da 0 allora sarà valoore_ind = (mese - 1)
        ''' </summary>
        ''' <remarks></remarks>
        Dim prodSottoCemento As Double()
        ''' <summary>
        ''' Vettore che contiene la metratura suddivisa per mesi, il mese definisce l'indice nel vettore, quindi siccome in vb gli indici partono da 0 allora sarà valoore_ind = (mese - 1)
        ''' </summary>
        ''' <remarks></remarks>
        Dim metriAvanzamento As Double()
        ''' <summary>
        ''' Vettore che contiene la prodz. bianco suddivisa per mesi, il mese definisce l'indice nel vettore, quindi siccome in vb gli indici partono da 0 allora sarà valoore_ind = (mese - 1)
        ''' </summary>
        ''' <remarks></remarks>
        Dim prodBianco As Double()
        ''' <summary>
        ''' Vettore che contiene la prodz. sterile suddivisa per mesi, il mese definisce l'indice nel vettore, quindi siccome in vb gli indici partono da 0 allora sarà valoore_ind = (mese - 1)
        ''' </summary>
        ''' <remarks></remarks>
        Dim sterile As Double()

    End Structure

    ''' <summary>
    ''' Per-cantiere entry, keyed by cantiere id in recordLivello.cantieri, with the same month
    ''' layout: index = month - 1, so March lands in index 2. prodSottoTalco and prodSottoCemento
    ''' hold total tonnage, prodBianco holds the bianco part and sterile holds the sterile column,
    ''' all multiplied by tonnellateBenna.
    ''' </summary>
    Public Structure recordCantiere

        Dim descCantiere As String
        Dim prodSottoTalco As Double()
        Dim prodSottoCemento As Double()
        Dim metriAvanzamento As Double()
        Dim prodBianco As Double()
        Dim sterile As Double()

    End Structure

    ''' <summary>
    ''' Returns tonnage per material and per zona for reports dated from dataInizio to dataFine,
    ''' both bounds included. One query groups extractions by zona, livello, the two flags,
    ''' tonnellateBenna and coefficiente, and sums doc, bianco and grigio. Each row's sums are
    ''' multiplied by its tonnellateBenna and added to the matching fields. The tot fields and
    ''' totaleTalco are then derived from those fields. Any failure closes the connection and is
    ''' rethrown as a new Exception.
    ''' </summary>
    Public Function TotaleProduzioneDettagliata(ByVal dataInizio As Date, ByVal dataFine As Date) As totaliProduzioneDettagliata
        Dim query As String
        Dim total As New totaliProduzioneDettagliata
        Dim dr As SqlClient.SqlDataReader

        ' total already got a fresh structure from its declaration; this assignment gives it
        ' all-zero fields again before accumulation.
        total = New totaliProduzioneDettagliata

        ' The left joins start from rapportino, but the WHERE test on e.bianco, e.grigio and e.doc
        ' is never true when no estrazione row matched. Only reports with at least one nonzero
        ' quantity therefore survive. tonnellateBenna and coefficiente are grouped separately
        ' because both multiply the summed quantities later, and a sum across different values
        ' would lose that.
        query = "select c.zona, liv.id as idLivello, r.sotto_talco, r.sotto_cemento, e.tonnellateBenna as tonnellate, r.coefficiente, SUM(e.doc) as doc, SUM(e.bianco) as bianco, SUM(e.grigio) as grigio from " &
            "rapportino as r left join " &
            "cantiere as c on r.cantiere = c.id left join " &
            "livelli as liv on c.livello = liv.id left join " &
            "lavoro as l on r.lavoro = l.id left join " &
            "estrazione as e on e.rapportino = r.id left join " &
            "macchine as m on e.pala = m.id " &
            "where (e.bianco <> 0 or e.grigio <> 0 or e.doc <> 0) " &
            "and data >= '" & mdlVariabili.utility.RestituisciData(dataInizio, True) & "' " &
            "and data <= '" & mdlVariabili.utility.RestituisciData(dataFine, True) & "' " &
            "group by c.zona, liv.id, r.sotto_talco, r.sotto_cemento, e.tonnellateBenna, r.coefficiente"

        Try
            With total

                ' iniziliazzo le struture 
                .talcoBianco.nordSottoCemento = 0
                ' Fields of a new structure already start at zero; these assignments restate that
                ' for the four materials being accumulated. totaleTalco and the totSotto fields
                ' are assigned outright after the loop instead.
                .talcoBianco.nordSottoTalco = 0
                .talcoBianco.totNord = 0
                .talcoBianco.sudSottoTalco = 0
                .talcoBianco.sudSottoCemento = 0
                .talcoBianco.totSud = 0
                .talcoBianco.estsudSottoTalco = 0
                .talcoBianco.estsudSottoCemento = 0
                .talcoBianco.totEstSud = 0
                .talcoBianco.estnordSottoTalco = 0
                .talcoBianco.estnordSottoCemento = 0
                .talcoBianco.totEstNord = 0
                .talcoBianco.estensioneSudSC = 0
                .talcoBianco.estensioneSudST = 0
                .talcoBianco.totEstensioneSud = 0


                .talcoDoc.nordSottoCemento = 0
                .talcoDoc.nordSottoTalco = 0
                .talcoDoc.totNord = 0
                .talcoDoc.sudSottoTalco = 0
                .talcoDoc.sudSottoCemento = 0
                .talcoDoc.totSud = 0
                .talcoDoc.estsudSottoTalco = 0
                .talcoDoc.estsudSottoCemento = 0
                .talcoDoc.totEstSud = 0
                .talcoDoc.estnordSottoTalco = 0
                .talcoDoc.estnordSottoCemento = 0
                .talcoDoc.totEstNord = 0
                .talcoDoc.estensioneSudSC = 0
                .talcoDoc.estensioneSudST = 0
                .talcoDoc.totEstensioneSud = 0


                .talcoGrigio.nordSottoCemento = 0
                .talcoGrigio.nordSottoTalco = 0
                .talcoGrigio.totNord = 0
                .talcoGrigio.sudSottoTalco = 0
                .talcoGrigio.sudSottoCemento = 0
                .talcoGrigio.totSud = 0
                .talcoGrigio.estsudSottoTalco = 0
                .talcoGrigio.estsudSottoCemento = 0
                .talcoGrigio.totEstSud = 0
                .talcoGrigio.estnordSottoTalco = 0
                .talcoGrigio.estnordSottoCemento = 0
                .talcoGrigio.totEstNord = 0
                .talcoGrigio.estensioneSudSC = 0
                .talcoGrigio.estensioneSudST = 0
                .talcoGrigio.totEstensioneSud = 0

                .sterileGrigio.nordSottoCemento = 0
                .sterileGrigio.nordSottoTalco = 0
                .sterileGrigio.totNord = 0
                .sterileGrigio.sudSottoTalco = 0
                .sterileGrigio.sudSottoCemento = 0
                .sterileGrigio.totSud = 0
                .sterileGrigio.estsudSottoTalco = 0
                .sterileGrigio.estsudSottoCemento = 0
                .sterileGrigio.totEstSud = 0
                .sterileGrigio.estnordSottoTalco = 0
                .sterileGrigio.estnordSottoCemento = 0
                .sterileGrigio.totEstNord = 0
                .sterileGrigio.estensioneSudSC = 0
                .sterileGrigio.estensioneSudST = 0
                .sterileGrigio.totEstensioneSud = 0


                ' The connection is opened right before LeggiDati, and ChiudiConnessione is called
                ' only after the loop has consumed every row of dr.
                mdlVariabili.utility.ApriConnessione()

                dr = mdlVariabili.utility.LeggiDati(query)

                ' Each row is one group whose summed quantities are scaled by tonnellateBenna.
                ' Reader values are late-bound Objects, so the arithmetic, the Select and the If
                ' on the flags are converted at run time.
                While dr.Read

                    ' controllo se sono in nord o sud
                    Select Case dr("zona")
                        ' zona 0 goes to the nord fields, 1 to sud, 3 to estsud and 4 to estnord.
                        ' Any other zona value matches no Case and adds nothing here, though the
                        ' row can still reach the livello check below.
                        Case 0 ' nord
                            ' Only sotto_talco chooses between the SottoTalco and SottoCemento
                            ' fields in this Select. A row with sotto_talco false is counted under
                            ' SottoCemento whatever its sotto_cemento value.
                            If dr("sotto_talco") Then
                                .talcoDoc.nordSottoTalco += dr("doc") * dr("tonnellate")
                                .talcoBianco.nordSottoTalco += dr("bianco") * dr("tonnellate")
                                ' Worked case: grigio 10, tonnellate 2 and coefficiente 70 give
                                ' talcoGrigio += 14 and sterileGrigio += 6. The two parts always
                                ' add back to grigio × tonnellate, because their percentages are
                                ' coefficiente and 100 - coefficiente.
                                .talcoGrigio.nordSottoTalco += ((dr("grigio") * dr("tonnellate")) * dr("coefficiente")) / 100
                                .sterileGrigio.nordSottoTalco += ((dr("grigio") * dr("tonnellate")) * (100 - dr("coefficiente"))) / 100
                            Else
                                .talcoDoc.nordSottoCemento += dr("doc") * dr("tonnellate")
                                .talcoBianco.nordSottoCemento += dr("bianco") * dr("tonnellate")
                                .talcoGrigio.nordSottoCemento += ((dr("grigio") * dr("tonnellate")) * dr("coefficiente")) / 100
                                .sterileGrigio.nordSottoCemento += ((dr("grigio") * dr("tonnellate")) * (100 - dr("coefficiente"))) / 100
                            End If

                        ' Same four formulas as the nord case, written to the sud fields for zona
                        ' 1.
                        Case 1 ' sud
                            If dr("sotto_talco") Then
                                .talcoDoc.sudSottoTalco += dr("doc") * dr("tonnellate")
                                .talcoBianco.sudSottoTalco += dr("bianco") * dr("tonnellate")
                                .talcoGrigio.sudSottoTalco += ((dr("grigio") * dr("tonnellate")) * dr("coefficiente")) / 100
                                .sterileGrigio.sudSottoTalco += ((dr("grigio") * dr("tonnellate")) * (100 - dr("coefficiente"))) / 100
                            Else
                                .talcoDoc.sudSottoCemento += dr("doc") * dr("tonnellate")
                                .talcoBianco.sudSottoCemento += dr("bianco") * dr("tonnellate")
                                .talcoGrigio.sudSottoCemento += ((dr("grigio") * dr("tonnellate")) * dr("coefficiente")) / 100
                                .sterileGrigio.sudSottoCemento += ((dr("grigio") * dr("tonnellate")) * (100 - dr("coefficiente"))) / 100
                            End If

                        ' Same formulas again, written to the estsud fields for zona 3.
                        Case 3 ' est sud
                            If dr("sotto_talco") Then
                                .talcoDoc.estsudSottoTalco += dr("doc") * dr("tonnellate")
                                .talcoBianco.estsudSottoTalco += dr("bianco") * dr("tonnellate")
                                .talcoGrigio.estsudSottoTalco += ((dr("grigio") * dr("tonnellate")) * dr("coefficiente")) / 100
                                .sterileGrigio.estsudSottoTalco += ((dr("grigio") * dr("tonnellate")) * (100 - dr("coefficiente"))) / 100
                            Else
                                .talcoDoc.estsudSottoCemento += dr("doc") * dr("tonnellate")
                                .talcoBianco.estsudSottoCemento += dr("bianco") * dr("tonnellate")
                                .talcoGrigio.estsudSottoCemento += ((dr("grigio") * dr("tonnellate")) * dr("coefficiente")) / 100
                                .sterileGrigio.estsudSottoCemento += ((dr("grigio") * dr("tonnellate")) * (100 - dr("coefficiente"))) / 100
                            End If

                        ' Same formulas again, written to the estnord fields for zona 4.
                        Case 4 ' est nord
                            If dr("sotto_talco") Then
                                .talcoDoc.estnordSottoTalco += dr("doc") * dr("tonnellate")
                                .talcoBianco.estnordSottoTalco += dr("bianco") * dr("tonnellate")
                                .talcoGrigio.estnordSottoTalco += ((dr("grigio") * dr("tonnellate")) * dr("coefficiente")) / 100
                                .sterileGrigio.estnordSottoTalco += ((dr("grigio") * dr("tonnellate")) * (100 - dr("coefficiente"))) / 100
                            Else
                                .talcoDoc.estnordSottoCemento += dr("doc") * dr("tonnellate")
                                .talcoBianco.estnordSottoCemento += dr("bianco") * dr("tonnellate")
                                .talcoGrigio.estnordSottoCemento += ((dr("grigio") * dr("tonnellate")) * dr("coefficiente")) / 100
                                .sterileGrigio.estnordSottoCemento += ((dr("grigio") * dr("tonnellate")) * (100 - dr("coefficiente"))) / 100
                            End If
                    End Select

                    ' controllo se è estensione sud

                    If dr("idLivello") = 2 Then
                        ' Livello id 2 is tested independently of zona, so these rows are added
                        ' both to their zone fields above and to estensioneSud. Only rows whose
                        ' sotto_cemento flag is false are added, and only to the ST fields.
                        If dr("sotto_cemento") Then
                        Else
                            .talcoDoc.estensioneSudST += dr("doc") * dr("tonnellate")
                            .talcoBianco.estensioneSudST += dr("bianco") * dr("tonnellate")
                            .talcoGrigio.estensioneSudST += ((dr("grigio") * dr("tonnellate")) * dr("coefficiente")) / 100
                            .sterileGrigio.estensioneSudST += ((dr("grigio") * dr("tonnellate")) * (100 - dr("coefficiente"))) / 100
                        End If

                    End If

                End While

                ' The totals below use only the fields already held in memory; dr is not read
                ' after this point.
                mdlVariabili.utility.ChiudiConnessione()

                'calcoli totali
                .talcoDoc.totNord = .talcoDoc.nordSottoTalco + .talcoDoc.nordSottoCemento
                .talcoDoc.totSud = .talcoDoc.sudSottoCemento + .talcoDoc.sudSottoTalco
                .talcoDoc.totEstSud = .talcoDoc.estsudSottoCemento + .talcoDoc.estsudSottoTalco
                .talcoDoc.totEstNord = .talcoDoc.estnordSottoCemento + .talcoDoc.estnordSottoTalco
                .talcoDoc.totEstensioneSud = .talcoDoc.estensioneSudSC + .talcoDoc.estensioneSudST
                ' totSottoTalco and totSottoCemento each add one flag across the four zones. Their
                ' sum therefore equals totale, apart from floating-point rounding.
                .talcoDoc.totSottoTalco = .talcoDoc.nordSottoTalco + .talcoDoc.sudSottoTalco + .talcoDoc.estsudSottoTalco + .talcoDoc.estnordSottoTalco
                .talcoDoc.totSottoCemento = .talcoDoc.nordSottoCemento + .talcoDoc.sudSottoCemento + .talcoDoc.estsudSottoCemento + .talcoDoc.estnordSottoCemento

                ' totale adds the four zone totals and leaves estensioneSud out, because those
                ' rows are already inside the zone totals. Example: totNord 30, totSud 20,
                ' totEstSud 0 and totEstNord 5 give 55.
                .talcoDoc.totale = .talcoDoc.totNord + .talcoDoc.totSud + .talcoDoc.totEstSud + .talcoDoc.totEstNord

                ' Same derivation for talcoBianco as for talcoDoc.
                .talcoBianco.totNord = .talcoBianco.nordSottoTalco + .talcoBianco.nordSottoCemento
                .talcoBianco.totSud = .talcoBianco.sudSottoCemento + .talcoBianco.sudSottoTalco
                .talcoBianco.totEstSud = .talcoBianco.estsudSottoCemento + .talcoBianco.estsudSottoTalco
                .talcoBianco.totEstNord = .talcoBianco.estnordSottoCemento + .talcoBianco.estnordSottoTalco
                .talcoBianco.totEstensioneSud = .talcoBianco.estensioneSudSC + .talcoBianco.estensioneSudST
                .talcoBianco.totSottoTalco = .talcoBianco.nordSottoTalco + .talcoBianco.sudSottoTalco + .talcoBianco.estsudSottoTalco + .talcoBianco.estnordSottoTalco
                .talcoBianco.totSottoCemento = .talcoBianco.nordSottoCemento + .talcoBianco.sudSottoCemento + .talcoBianco.estsudSottoCemento + .talcoBianco.estnordSottoCemento

                .talcoBianco.totale = .talcoBianco.totNord + .talcoBianco.totSud + .talcoBianco.totEstSud + .talcoBianco.totEstNord

                ' Same derivation for talcoGrigio, which holds only the coefficiente share of
                ' grigio.
                .talcoGrigio.totNord = .talcoGrigio.nordSottoTalco + .talcoGrigio.nordSottoCemento
                .talcoGrigio.totSud = .talcoGrigio.sudSottoCemento + .talcoGrigio.sudSottoTalco
                .talcoGrigio.totEstSud = .talcoGrigio.estsudSottoCemento + .talcoGrigio.estsudSottoTalco
                .talcoGrigio.totEstNord = .talcoGrigio.estnordSottoCemento + .talcoGrigio.estnordSottoTalco
                .talcoGrigio.totEstensioneSud = .talcoGrigio.estensioneSudSC + .talcoGrigio.estensioneSudST
                .talcoGrigio.totSottoTalco = .talcoGrigio.nordSottoTalco + .talcoGrigio.sudSottoTalco + .talcoGrigio.estsudSottoTalco + .talcoGrigio.estnordSottoTalco
                .talcoGrigio.totSottoCemento = .talcoGrigio.nordSottoCemento + .talcoGrigio.sudSottoCemento + .talcoGrigio.estsudSottoCemento + .talcoGrigio.estnordSottoCemento

                .talcoGrigio.totale = .talcoGrigio.totNord + .talcoGrigio.totSud + .talcoGrigio.totEstSud + .talcoGrigio.totEstNord

                ' sterileGrigio gets the same tot fields, although it is excluded from totaleTalco
                ' below.
                .sterileGrigio.totNord = .sterileGrigio.nordSottoTalco + .sterileGrigio.nordSottoCemento
                .sterileGrigio.totSud = .sterileGrigio.sudSottoCemento + .sterileGrigio.sudSottoTalco
                .sterileGrigio.totEstSud = .sterileGrigio.estsudSottoCemento + .sterileGrigio.estsudSottoTalco
                .sterileGrigio.totEstNord = .sterileGrigio.estnordSottoCemento + .sterileGrigio.estnordSottoTalco
                .sterileGrigio.totEstensioneSud = .sterileGrigio.estensioneSudSC + .sterileGrigio.estensioneSudST
                .sterileGrigio.totSottoTalco = .sterileGrigio.nordSottoTalco + .sterileGrigio.sudSottoTalco + .sterileGrigio.estsudSottoTalco + .sterileGrigio.estnordSottoTalco
                .sterileGrigio.totSottoCemento = .sterileGrigio.nordSottoCemento + .sterileGrigio.sudSottoCemento + .sterileGrigio.estsudSottoCemento + .sterileGrigio.estnordSottoCemento

                .sterileGrigio.totale = .sterileGrigio.totNord + .sterileGrigio.totSud + .sterileGrigio.totEstSud + .sterileGrigio.totEstNord


                'struttura totali
                .totaleTalco.estensioneSudSC = .talcoBianco.estensioneSudSC + .talcoDoc.estensioneSudSC + .talcoGrigio.estensioneSudSC
                ' totaleTalco adds talcoBianco, talcoDoc and talcoGrigio field by field and never
                ' adds sterileGrigio. Example: nordSottoTalco with doc 5, bianco 3 and talcoGrigio
                ' 14 gives 22.
                .totaleTalco.estensioneSudST = .talcoBianco.estensioneSudST + .talcoDoc.estensioneSudST + .talcoGrigio.estensioneSudST
                .totaleTalco.nordSottoCemento = .talcoGrigio.nordSottoCemento + .talcoDoc.nordSottoCemento + .talcoBianco.nordSottoCemento
                .totaleTalco.nordSottoTalco = .talcoBianco.nordSottoTalco + .talcoDoc.nordSottoTalco + .talcoGrigio.nordSottoTalco
                .totaleTalco.sudSottoCemento = .talcoBianco.sudSottoCemento + .talcoDoc.sudSottoCemento + .talcoGrigio.sudSottoCemento
                .totaleTalco.sudSottoTalco = .talcoBianco.sudSottoTalco + .talcoDoc.sudSottoTalco + .talcoGrigio.sudSottoTalco

                .totaleTalco.estsudSottoCemento = .talcoBianco.estsudSottoCemento + .talcoDoc.estsudSottoCemento + .talcoGrigio.estsudSottoCemento
                .totaleTalco.estsudSottoTalco = .talcoBianco.estsudSottoTalco + .talcoDoc.estsudSottoTalco + .talcoGrigio.estsudSottoTalco
                .totaleTalco.estnordSottoCemento = .talcoBianco.estnordSottoCemento + .talcoDoc.estnordSottoCemento + .talcoGrigio.estnordSottoCemento
                .totaleTalco.estnordSottoTalco = .talcoBianco.estnordSottoTalco + .talcoDoc.estnordSottoTalco + .talcoGrigio.estnordSottoTalco

                ' The tot fields of totaleTalco come from its own per-zone sums. This gives the
                ' same result as adding the three materials' tot fields.
                .totaleTalco.totNord = .totaleTalco.nordSottoTalco + .totaleTalco.nordSottoCemento
                .totaleTalco.totSud = .totaleTalco.sudSottoCemento + .totaleTalco.sudSottoTalco
                .totaleTalco.totEstSud = .totaleTalco.estsudSottoCemento + .totaleTalco.estsudSottoTalco
                .totaleTalco.totEstNord = .totaleTalco.estnordSottoCemento + .totaleTalco.estnordSottoTalco
                .totaleTalco.totEstensioneSud = .totaleTalco.estensioneSudSC + .totaleTalco.estensioneSudST
                .totaleTalco.totSottoTalco = .totaleTalco.nordSottoTalco + .totaleTalco.sudSottoTalco + .totaleTalco.estsudSottoTalco + .totaleTalco.estnordSottoTalco
                .totaleTalco.totSottoCemento = .totaleTalco.nordSottoCemento + .totaleTalco.sudSottoCemento + .totaleTalco.estsudSottoCemento + .totaleTalco.estnordSottoCemento
                .totaleTalco.totale = .totaleTalco.totNord + .totaleTalco.totSud + .totaleTalco.totEstSud + .totaleTalco.totEstNord

            End With

            ' The structure built inside the With block is returned by value from within the Try.
            Return total

        Catch ex As Exception
            ' Closing here means an error in the query, the reading or the arithmetic does not
            ' leave the connection open.
            mdlVariabili.utility.ChiudiConnessione()
            ' The new Exception carries the original message after a fixed prefix. The original
            ' exception is not attached as InnerException, so its type and stack trace are not
            ' passed on.
            Throw New Exception("Errore nel calcolare i totali di produzione dettagliati. " & ex.Message)
        End Try

    End Function


    ''' <summary>
    ''' Returns one produzioneCdc per group of estrazione rows in the date range, grouped by
    ''' tonnellateBenna, cdc, subledger, lavoro description, cantiere name and coefficiente. A
    ''' nonzero coefficiente argument replaces every row's stored coefficiente in the grigio share;
    ''' zero, the default, keeps the stored value. An empty range gives an empty list, not Nothing.
    ''' </summary>
    Public Function TotaleProduzionePerCdc(ByVal dataInizio As Date, ByVal dataFine As Date, Optional ByVal coefficiente As Integer = 0) As System.Collections.Generic.List(Of produzioneCdc)
        Dim query As String
        Dim listaProduzione As New System.Collections.Generic.List(Of produzioneCdc)
        Dim rec As produzioneCdc
        Dim dr As SqlClient.SqlDataReader

        ' The query starts from estrazione, and the WHERE on r.data drops rows whose rapportino
        ' did not join, since a NULL date fails both comparisons. Unlike the other queries, it
        ' keeps extractions whose bianco, grigio and doc are all zero, and such groups yield
        ' entries with produzione 0.
        query = "select e.tonnellateBenna as tonnellate, sum(e.bianco) as bianco, sum(e.grigio) as grigio, sum(e.doc) as doc, cdc.descrizione as desc_cdc, cdc.cdc, c.nome as cantiere, "
        query = query & "s.descrizione as desc_subledger, s.subledger, l.descrizione as lavoro, r.coefficiente "
        query = query & "from estrazione as e "
        query = query & "left join macchine as m on e.pala = m.id "
        query = query & "left join rapportino as r on e.rapportino = r.id "
        query = query & "left join cantiere as c on r.cantiere = c.id "
        query = query & "left join lavoro as l on r.lavoro = l.id "
        ' cdc is reached through lavoro and subledger through cantiere, so either one can be NULL
        ' while the other is set. The loop handles each separately.
        query = query & "left join cdc on l.cdc = cdc.id "
        query = query & "left join subledger as s on c.subledger = s.id "
        query = query & "where r.data >= '" & mdlVariabili.utility.RestituisciData(dataInizio, True) & "' "
        query = query & "and r.data <= '" & mdlVariabili.utility.RestituisciData(dataFine, True) & "' "
        query = query & "group by e.tonnellateBenna, cdc.descrizione, cdc.cdc, s.descrizione, s.subledger, l.descrizione, c.nome, r.coefficiente"


        Try

            mdlVariabili.utility.ApriConnessione()
            dr = mdlVariabili.utility.LeggiDati(query)

            ' rec is a Structure reused for every row. List.Add stores a copy, and every field is
            ' reassigned before Add, so no value carries over from one row to the next.
            While dr.Read
                rec.cantiere = dr("cantiere")

                ' A missing cdc becomes an empty code with description n.s., so rows without a cdc
                ' still appear in the list.
                If IsDBNull(dr("cdc")) Then
                    rec.cdc = ""
                    rec.desc_cdc = "n.s."

                Else
                    rec.cdc = dr("cdc")
                    rec.desc_cdc = dr("desc_cdc")
                End If

                If IsDBNull(dr("subledger")) Then
                    rec.subledger = ""
                    rec.desc_subledger = "n.s."
                Else
                    rec.subledger = dr("subledger")
                    rec.desc_subledger = dr("desc_subledger")
                End If

                ' This method sets gasolio to zero for every entry.
                rec.gasolio = 0
                rec.lavoro = dr("lavoro")

                ' Worked case: bianco 4, grigio 10, doc 1, tonnellate 2 and a coefficiente of 60
                ' give (4 + 6 + 1) × 2 = 22. The / operator in VB always divides as floating
                ' point, so an Integer coefficiente does not truncate the grigio share.
                If coefficiente <> 0 Then
                    rec.produzione = (dr("bianco") + (dr("grigio") * coefficiente / 100) + dr("doc")) * dr("tonnellate")
                Else
                    rec.produzione = (dr("bianco") + (dr("grigio") * dr("coefficiente") / 100) + dr("doc")) * dr("tonnellate")
                End If


                listaProduzione.Add(rec)

            End While

            ' Reading is finished before the reader and then the connection are closed.
            dr.Close()

            mdlVariabili.utility.ChiudiConnessione()

            Return listaProduzione

        Catch ex As Exception
            ' On failure the connection is closed, the partly filled list is discarded, and a new
            ' Exception with the original message appended is thrown.
            mdlVariabili.utility.ChiudiConnessione()
            Throw New Exception("Errore nel caricare i dati di produzione ripartiti per cdc. " & ex.Message)
        End Try


    End Function


    ''' <summary>
    ''' Returns production per zona and flag for the date range. idLivello can limit it to one
    ''' livello; the default -1 means every livello. A nonzero usaCoefficiente replaces each row's
    ''' coefficiente. Each grouped row adds (bianco + doc + grigio × coefficiente / 100) ×
    ''' tonnellateBenna to one zone field. All fields are rounded to two decimals before the zone
    ''' totals are formed.
    ''' </summary>
    Public Function TotaleProduzione(datainizio As Date,
                                     datafine As Date,
                                     Optional usaCoefficiente As Integer = 0,
                                     Optional idLivello As Integer = -1) As totaliProduzione

        Dim prodotto As Double
        Dim query As String
        Dim dr As SqlDataReader
        Dim total As totaliProduzione
        Dim bianco, talco, doc, grigio, coefficiente As Double

        ' total is a local Structure whose fields already start at zero. totNord, totSud,
        ' totEstSud, totEstNord and bianco are not listed here and rely on that default.
        total.prodNordSottoCemento = 0
        total.prodNordSottoTalco = 0
        total.prodEstSudSottoCemento = 0
        total.prodEstSudSottoTalco = 0
        total.prodEstNordSottoCemento = 0
        total.prodEstNordSottoTalco = 0
        total.prodSudSottoCemento = 0
        total.prodSudSottoTalco = 0
        total.prodTotale = 0
        total.totSottoCemento = 0
        total.totSottoTalco = 0

        ' Comma joins with their conditions in WHERE act as inner joins, so a report needs an
        ' estrazione, a matching macchine row and a cantiere to count. tonnellateBenna and
        ' coefficiente are grouped separately because each multiplies the summed quantities of its
        ' own group.
        query = "select e.tonnellateBenna as tonnellate, r.sotto_talco, r.sotto_cemento, c.zona, sum(e.bianco) as bianco, sum(e.grigio) as grigio, sum(e.doc) as doc, r.coefficiente as coefficiente "
        query = query & "from rapportino as r, estrazione as e, macchine as m, cantiere as c "
        query = query & "where r.id = e.rapportino "
        query = query & "and e.pala = m.id "
        query = query & "and r.cantiere = c.id "

        ' idLivello is concatenated as a number, and -1 leaves the livello unrestricted.
        If idLivello <> -1 Then
            query = query & "and c.livello = " & idLivello & " "
        End If

        query = query & "and (e.bianco <> 0 or e.grigio <> 0 or e.doc <> 0) "
        query = query & "and data >= '" & mdlVariabili.utility.RestituisciData(datainizio, True)
        query = query & "' and data <= '" & mdlVariabili.utility.RestituisciData(datafine, True)
        query = query & "' group by e.tonnellateBenna, r.sotto_talco, r.sotto_cemento, c.zona, r.coefficiente"

        Try

            mdlVariabili.utility.ApriConnessione()

            dr = mdlVariabili.utility.LeggiDati(query)

            While dr.Read

                ' Prendo i valori dalla tabella

                bianco = dr("tonnellate")
                ' Together with the line above, the local bianco holds the tonnellate column and
                ' talco holds the bianco sum. The products below multiply by bianco, which is the
                ' tonnellate value.
                talco = dr("bianco")
                doc = dr("doc")
                grigio = dr("grigio")

                ' A nonzero usaCoefficiente overrides every row's coefficiente. Zero means the
                ' stored value is used, so an override of exactly 0 percent cannot be requested.
                If usaCoefficiente <> 0 Then
                    coefficiente = usaCoefficiente
                Else
                    coefficiente = dr("coefficiente")
                End If


                ' Worked case: bianco sum 4, doc 1, grigio 10, coefficiente 60 and tonnellate 2
                ' give (4 + 1 + 6) × 2 = 22. With usaCoefficiente 80 the same row gives (4 + 1 +
                ' 8) × 2 = 26.
                prodotto = ((talco + doc + (grigio * coefficiente / 100)) * bianco)

                ' zona 0, 1, 3 and 4 each have a pair of fields, chosen by sotto_talco. A row with
                ' any other zona value is left out of the zone fields and of every total derived
                ' from them.
                Select Case dr("zona")

                    Case 0 ' nord

                        If dr("sotto_talco") Then
                            total.prodNordSottoTalco += prodotto
                        Else
                            total.prodNordSottoCemento += prodotto
                        End If


                    Case 1 ' sud

                        If dr("sotto_talco") Then
                            total.prodSudSottoTalco += prodotto
                        Else
                            total.prodSudSottoCemento += prodotto
                        End If

                    Case 3

                        If dr("sotto_talco") Then
                            total.prodEstSudSottoTalco += prodotto
                        Else
                            total.prodEstSudSottoCemento += prodotto
                        End If

                    Case 4

                        If dr("sotto_talco") Then
                            total.prodEstNordSottoTalco += prodotto
                        Else
                            total.prodEstNordSottoCemento += prodotto
                        End If


                End Select

                ' This is added after the Select for every row, including zona values that matched
                ' no Case. bianco can therefore include tonnage that is absent from prodTotale.
                total.bianco += talco * bianco


            End While

            ' Reading is finished before the reader and then the connection are closed.
            dr.Close()

            mdlVariabili.utility.ChiudiConnessione()


            'calcolo dei totali
            '========================

            total.totSottoCemento = total.prodNordSottoCemento + total.prodSudSottoCemento + total.prodEstSudSottoCemento + total.prodEstNordSottoCemento
            ' Both flag totals are taken from the unrounded zone fields, before the rounding that
            ' follows.
            total.totSottoTalco = total.prodNordSottoTalco + total.prodSudSottoTalco + total.prodEstSudSottoTalco + total.prodEstNordSottoTalco

            ' FormatNumber returns a String rounded to two decimals, which the assignment converts
            ' back to Double. From here on the zone fields hold rounded values.
            total.prodNordSottoTalco = FormatNumber(total.prodNordSottoTalco, 2)
            total.prodNordSottoCemento = FormatNumber(total.prodNordSottoCemento, 2)

            total.prodSudSottoTalco = FormatNumber(total.prodSudSottoTalco, 2)
            total.prodSudSottoCemento = FormatNumber(total.prodSudSottoCemento, 2)

            total.prodEstSudSottoTalco = FormatNumber(total.prodEstSudSottoTalco, 2)
            total.prodEstSudSottoCemento = FormatNumber(total.prodEstSudSottoCemento, 2)

            total.prodEstNordSottoTalco = FormatNumber(total.prodEstNordSottoTalco, 2)
            total.prodEstNordSottoCemento = FormatNumber(total.prodEstNordSottoCemento, 2)


            ' The flag totals are rounded from unrounded sums, while the zone totals below add
            ' fields that are already rounded. Example: nord and sud SottoTalco of 1.004 each give
            ' totSottoTalco 2.01, but each rounds to 1.00 alone. The four zone totals can
            ' therefore differ from prodTotale by a few hundredths.
            total.totSottoCemento = FormatNumber(total.totSottoCemento, 2)
            total.totSottoTalco = FormatNumber(total.totSottoTalco, 2)


            ' Each zone total pairs the two rounded flag fields of one zona. Example: nord 1.00
            ' under talco and 2.50 under cement give totNord 3.50.
            total.totNord = total.prodNordSottoCemento + total.prodNordSottoTalco
            total.totSud = total.prodSudSottoCemento + total.prodSudSottoTalco
            total.totEstSud = total.prodEstSudSottoCemento + total.prodEstSudSottoTalco
            total.totEstNord = total.prodEstNordSottoCemento + total.prodEstNordSottoTalco

            ' prodTotale adds the two rounded flag totals, not the four zone totals.
            total.prodTotale = total.totSottoTalco + total.totSottoCemento

            ' bianco is rounded last, in the same way as the zone fields.
            total.bianco = FormatNumber(total.bianco, 2)

            Return total

        Catch ex As Exception
            ' The connection is closed and the error is rethrown with a fixed prefix, as in the
            ' other functions.
            mdlVariabili.utility.ChiudiConnessione()
            Throw New Exception("Errore calcolo totale produzione. " & ex.Message)
        End Try


    End Function


    ''' <summary>
    ''' Builds a datiProduzione whose hashtables map livello ids to recordLivello entries, each
    ''' holding recordCantiere entries with month arrays for the date range. Six queries run in turn
    ''' for zona 0, 1, 3 and 4. Each zona is queried first with sotto_talco = 1, feeding
    ''' prodSottoTalco, then with sotto_cemento = 1, feeding prodSottoCemento. After all six, each
    ''' livello's arrays are rebuilt as the month-by-month sum of its cantieri. A failure in any
    ''' query throws, and the partial result is discarded.
    ''' </summary>
    Public Function leggiDati(dataInizio As Date, dataFine As Date) As datiProduzione

        Dim query As String
        Dim dr As SqlClient.SqlDataReader
        Dim dati As New datiProduzione
        ' livello and cantiere are reused as working variables across all passes. Because
        ' recordLivello and recordCantiere are Structures, each assignment from a hashtable copies
        ' the entry but shares its arrays and cantieri hashtable.
        Dim livello As New recordLivello
        Dim cantiere As recordCantiere


        Dim tonnellate As Double
        Dim bianco As Double
        Dim doc As Double
        Dim grigio As Double
        Dim coefficiente As Double
        Dim valoreSterile As Double
        Dim i As Integer
        '=====================================
        'inizializzazione delle collection
        '======================================
        dati.nord = New Hashtable
        ' All four tables exist even when a zona has no rows, so callers can enumerate them
        ' without Nothing checks.
        dati.sud = New Hashtable
        dati.EstSud = New Hashtable
        dati.EstNord = New Hashtable


        '=========================================
        ' produzione nord - sotto talco
        '========================================
        query = "select month(r.data) as mese, l.id as idL, l.descrizione as descL, c.id as idC, c.nome as descC, e.tonnellateBenna as tonnellate, sum(e.bianco) bianco, sum(e.grigio) grigio, "
        ' The query returns the report month as mese, the livello and cantiere ids and
        ' descriptions, tonnellateBenna and the summed quantities per group. month(r.data) ignores
        ' the year, so a range crossing a year end puts both Januaries into index 0.
        query = query & "sum(e.doc) doc, sum (e.sterile) sterile, r.coefficiente as coefficiente "
        query = query & "from rapportino as r, estrazione as e, macchine as m, cantiere as c, livelli as l "
        query = query & "where r.id = e.rapportino "
        query = query & "and e.pala = m.id "
        query = query & "and r.cantiere = c.id "
        query = query & "and c.livello = l.id "
        ' This pass uses zona 0 with sotto_talco = 1. The later passes change only these two
        ' conditions and the target table and array.
        query = query & "and c.zona = 0 "
        query = query & "and (e.bianco <> 0 or e.grigio <> 0 or e.doc <> 0) "
        query = query & "and r.data >= '" & mdlVariabili.utility.RestituisciData(dataInizio, True)
        query = query & "' and r.data <= '" & mdlVariabili.utility.RestituisciData(dataFine, True)
        query = query & "' and r.sotto_talco = 1 "
        ' Grouping by tonnellateBenna and coefficiente keeps one row per value. The loop
        ' multiplies each row and adds it into the same month slot.
        query = query & "group by  l.id, l.descrizione, c.id, c.nome, e.tonnellateBenna, r.coefficiente, month(r.data)"

        Try

            ' Each pass opens the connection and closes it after reading, before the next query is
            ' built.
            mdlVariabili.utility.ApriConnessione()

            dr = mdlVariabili.utility.LeggiDati(query)

            While dr.Read
                ' mi trovo i dati della resa del cantiere in oelazione ai mesi

                tonnellate = dr("tonnellate")
                ' Reader values are converted to Double once per row. A NULL sum cannot be
                ' converted, and the resulting exception ends in the catch below.
                bianco = dr("bianco")
                doc = dr("doc")
                grigio = dr("grigio")
                coefficiente = dr("coefficiente")
                valoreSterile = dr("sterile")

                'se non ho nulla nelal lista allora inserisco i dati del recordLivello
                If dati.nord.ContainsKey(dr("idL")) Then
                    ' Looking up the level returns a copy of the stored Structure, but its
                    ' cantieri hashtable and arrays are the stored ones. Adding a cantiere or a
                    ' month value through livello therefore changes the entry in dati.nord without
                    ' storing it back.
                    livello = dati.nord(dr("idL"))
                Else
                    'se nel cantiere ci sono zone sotto talco allora lo devo inserire
                    livello = New recordLivello
                    ' A new level gets its own cantieri table and five zero-filled month arrays.
                    ' The arrays must exist now because the final loop writes into them for every
                    ' level.
                    livello.cantieri = New Hashtable
                    livello.prodSottoTalco = New Double(12) {}
                    livello.prodSottoCemento = New Double(12) {}
                    livello.metriAvanzamento = New Double(12) {}
                    livello.prodBianco = New Double(12) {}
                    livello.sterile = New Double(12) {}


                    livello.descLivello = dr("descL")

                    ' The key is the boxed idL value from the reader. Later rows give the same
                    ' column type and value, so ContainsKey finds the entry again.
                    dati.nord.Add(dr("idL"), livello)
                End If

                'mi cerco all'interno del livello il cantiere per aggiungere produzioni
                If livello.cantieri.ContainsKey(dr("idC")) Then
                    ' A cantiere already present in this level is reused, so rows for different
                    ' months, tonnellateBenna or coefficiente accumulate into one record.
                    cantiere = livello.cantieri(dr("idC"))
                Else
                    'se non c'è la chiave allora inserisco il cantiere e metto tutti i valori della produzione a zero
                    cantiere = New recordCantiere
                    ' A new cantiere gets zeroed arrays and is added to the level's table before
                    ' any value is added to it.
                    cantiere.descCantiere = dr("descC")

                    cantiere.prodSottoTalco = New Double(12) {}
                    cantiere.prodSottoCemento = New Double(12) {}
                    cantiere.metriAvanzamento = New Double(12) {}
                    cantiere.prodBianco = New Double(12) {}
                    cantiere.sterile = New Double(12) {}

                    ' inzializzazione dei dati di produzione 

                    For i = 0 To 11
                        ' New Double arrays already start at zero. The loop repeats that for
                        ' months 0 to 11 and leaves index 12 untouched.
                        cantiere.metriAvanzamento(i) = 0
                        cantiere.prodSottoCemento(i) = 0
                        cantiere.prodSottoTalco(i) = 0
                        cantiere.prodBianco(i) = 0
                        cantiere.sterile(i) = 0
                    Next

                    ' aggiungo la collection
                    livello.cantieri.Add(dr("idC"), cantiere)

                End If

                'elaboro il prodotto nord
                cantiere.prodSottoTalco(dr("mese") - 1) += ((bianco + doc + (grigio * coefficiente / 100)) * tonnellate)
                ' The index is mese - 1, so a report in March has mese 3 and writes slot 2. Worked
                ' case: bianco 4, doc 1, grigio 10, coefficiente 60 and tonnellate 2 add 22 to
                ' prodSottoTalco and 8 to prodBianco, and add sterile × 2 to sterile.
                cantiere.prodBianco(dr("mese") - 1) += (bianco * tonnellate)
                cantiere.sterile(dr("mese") - 1) += (valoreSterile * tonnellate)

                ' Stores the working copy back under the same id. The arrays were already updated
                ' in place, so this keeps the boxed entry in step with the copy.
                livello.cantieri(dr("idC")) = cantiere

            End While
            dr.Close()
            mdlVariabili.utility.ChiudiConnessione()

        Catch ex As Exception
            ' On failure the connection is closed and the method stops with a message naming this
            ' pass, so the later passes do not run.
            mdlVariabili.utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento dati produzione nord - sotto talco." & ex.Message)
        End Try

        '====================================================
        '       RECUPERO I DATI SOTTO CEMENTO NORD
        '====================================================


        query = "select month(r.data) as mese, l.id as idL, l.descrizione as descL, c.id as idC, c.nome as descC, e.tonnellateBenna as tonnellate, sum(e.bianco) bianco, sum(e.grigio) grigio, "
        query = query & "sum(e.doc) doc, sum (e.sterile) sterile, r.coefficiente as coefficiente "
        query = query & "from rapportino as r, estrazione as e, macchine as m, cantiere as c, livelli as l "
        query = query & "where r.id = e.rapportino "
        query = query & "and e.pala = m.id "
        query = query & "and r.cantiere = c.id "
        query = query & "and c.livello = l.id "
        query = query & "and c.zona = 0 "
        query = query & "and (e.bianco <> 0 or e.grigio <> 0 or e.doc <> 0) "
        query = query & "and r.data >= '" & mdlVariabili.utility.RestituisciData(dataInizio, True)
        query = query & "' and r.data <= '" & mdlVariabili.utility.RestituisciData(dataFine, True)
        ' Same as the previous pass but filtered on sotto_cemento = 1. A report flagged both ways
        ' contributes to prodSottoTalco and prodSottoCemento, and to prodBianco and sterile in
        ' each pass.
        query = query & "' and r.sotto_cemento = 1 "
        query = query & "group by  l.id, l.descrizione, c.id, c.nome, e.tonnellateBenna, r.coefficiente, month(r.data)"

        Try

            mdlVariabili.utility.ApriConnessione()

            dr = mdlVariabili.utility.LeggiDati(query)

            While dr.Read
                ' mi trovo i dati della resa del cantiere in oelazione ai mesi

                tonnellate = dr("tonnellate")
                bianco = dr("bianco")
                doc = dr("doc")
                grigio = dr("grigio")
                coefficiente = dr("coefficiente")
                valoreSterile = dr("sterile")


                'se non ho nulla nelal lista allora inserisco i dati del recordLivello
                If dati.nord.ContainsKey(dr("idL")) Then
                    ' Levels already created by the sotto-talco pass are found here. A level and
                    ' cantiere that appear in both passes therefore get both arrays filled in the
                    ' same record.
                    livello = dati.nord(dr("idL"))
                Else
                    'se nel cantiere ci sono zone sotto talco allora lo devo inserire
                    livello = New recordLivello
                    livello.cantieri = New Hashtable
                    livello.prodSottoTalco = New Double(12) {}
                    livello.prodSottoCemento = New Double(12) {}
                    livello.metriAvanzamento = New Double(12) {}
                    livello.prodBianco = New Double(12) {}
                    livello.sterile = New Double(12) {}

                    livello.descLivello = dr("descL")

                    dati.nord.Add(dr("idL"), livello)
                End If

                'mi cerco all'interno del livello il cantiere per aggiungere produzioni
                If livello.cantieri.ContainsKey(dr("idC")) Then
                    cantiere = livello.cantieri(dr("idC"))
                Else
                    'se non c'è la chiave allora inserisco il cantiere e metto tutti i valori della produzione a zero
                    cantiere = New recordCantiere
                    cantiere.descCantiere = dr("descC")

                    cantiere = New recordCantiere
                    cantiere.descCantiere = dr("descC")

                    cantiere.prodSottoTalco = New Double(12) {}
                    cantiere.prodSottoCemento = New Double(12) {}
                    cantiere.metriAvanzamento = New Double(12) {}
                    cantiere.prodBianco = New Double(12) {}
                    cantiere.sterile = New Double(12) {}


                    ' aggiungo la collection
                    For i = 0 To 11
                        cantiere.metriAvanzamento(i) = 0
                        cantiere.prodSottoCemento(i) = 0
                        cantiere.prodSottoTalco(i) = 0
                        cantiere.prodBianco(i) = 0
                        cantiere.sterile(i) = 0
                    Next i


                    livello.cantieri.Add(dr("idC"), cantiere)

                End If

                'elaboro il prodotto nord
                cantiere.prodSottoCemento(dr("mese") - 1) += ((bianco + doc + (grigio * coefficiente / 100)) * tonnellate)
                ' The sotto-cemento value goes to prodSottoCemento at the same mese - 1 index.
                ' prodBianco and sterile add to the values left by the previous pass.
                cantiere.prodBianco(dr("mese") - 1) += (bianco * tonnellate)
                cantiere.sterile(dr("mese") - 1) += (valoreSterile * tonnellate)

                livello.cantieri(dr("idC")) = cantiere


            End While
            dr.Close()
            mdlVariabili.utility.ChiudiConnessione()

        Catch ex As Exception
            mdlVariabili.utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento dati produzione nord - sotto cemento." & ex.Message)
        End Try

        '======================
        '   PRODUZIONE SUD
        '=====================
        query = "select month(r.data) as mese, l.id as idL, l.descrizione as descL, c.id as idC, c.nome as descC, e.tonnellateBenna as tonnellate, sum(e.bianco) bianco, sum(e.grigio) grigio, "
        query = query & "sum(e.doc) doc, sum (e.sterile) sterile, r.coefficiente as coefficiente "
        query = query & "from rapportino as r, estrazione as e, macchine as m, cantiere as c, livelli as l "
        query = query & "where r.id = e.rapportino "
        query = query & "and e.pala = m.id "
        query = query & "and r.cantiere = c.id "
        query = query & "and c.livello = l.id "
        ' zona 1 fills dati.sud, with the same row handling as for nord.
        query = query & "and c.zona = 1 "
        query = query & "and (e.bianco <> 0 or e.grigio <> 0 or e.doc <> 0) "
        query = query & "and r.data >= '" & mdlVariabili.utility.RestituisciData(dataInizio, True)
        query = query & "' and r.data <= '" & mdlVariabili.utility.RestituisciData(dataFine, True)
        query = query & "' and r.sotto_talco = 1 "
        query = query & "group by  l.id, l.descrizione, c.id, c.nome, e.tonnellateBenna, r.coefficiente, month(r.data)"

        Try

            mdlVariabili.utility.ApriConnessione()

            dr = mdlVariabili.utility.LeggiDati(query)

            While dr.Read
                ' mi trovo i dati della resa del cantiere in oelazione ai mesi

                tonnellate = dr("tonnellate")
                bianco = dr("bianco")
                doc = dr("doc")
                grigio = dr("grigio")
                coefficiente = dr("coefficiente")
                valoreSterile = dr("sterile")

                'se non ho nulla nelal lista allora inserisco i dati del recordLivello
                If dati.sud.ContainsKey(dr("idL")) Then
                    ' Same copy-and-share lookup as for nord, here against dati.sud.
                    livello = dati.sud(dr("idL"))
                Else
                    'se nel cantiere ci sono zone sotto talco allora lo devo inserire
                    livello = New recordLivello
                    livello.cantieri = New Hashtable
                    livello.prodSottoTalco = New Double(12) {}
                    livello.prodSottoCemento = New Double(12) {}
                    livello.metriAvanzamento = New Double(12) {}
                    livello.prodBianco = New Double(12) {}
                    livello.sterile = New Double(12) {}

                    livello.descLivello = dr("descL")

                    dati.sud.Add(dr("idL"), livello)
                End If

                'mi cerco all'interno del livello il cantiere per aggiungere produzioni
                If livello.cantieri.ContainsKey(dr("idC")) Then
                    cantiere = livello.cantieri(dr("idC"))
                Else
                    'se non c'è la chiave allora inserisco il cantiere e metto tutti i valori della produzione a zero
                    cantiere = New recordCantiere
                    cantiere.descCantiere = dr("descC")

                    cantiere.prodSottoTalco = New Double(12) {}
                    cantiere.prodSottoCemento = New Double(12) {}
                    cantiere.metriAvanzamento = New Double(12) {}
                    cantiere.prodBianco = New Double(12) {}
                    cantiere.sterile = New Double(12) {}

                    For i = 0 To 11
                        cantiere.metriAvanzamento(i) = 0
                        cantiere.prodSottoCemento(i) = 0
                        cantiere.prodSottoTalco(i) = 0
                        cantiere.prodBianco(i) = 0
                        cantiere.sterile(i) = 0
                    Next i

                    livello.cantieri.Add(dr("idC"), cantiere)

                End If

                'elaboro il prodotto sud
                cantiere.prodSottoTalco(dr("mese") - 1) += ((bianco + doc + (grigio * coefficiente / 100)) * tonnellate)
                ' Same month index and formula as the nord passes, written to the sud cantiere.
                cantiere.prodBianco(dr("mese") - 1) += (bianco * tonnellate)
                cantiere.sterile(dr("mese") - 1) += (valoreSterile * tonnellate)

                livello.cantieri(dr("idC")) = cantiere


            End While
            dr.Close()
            mdlVariabili.utility.ChiudiConnessione()

        Catch ex As Exception
            mdlVariabili.utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento dati produzione sud - sotto talco." & ex.Message)
        End Try

        '====================================================
        '       RECUPERO I DATI SOTTO CEMENTO sud
        '====================================================
        query = "select month(r.data) as mese, l.id as idL, l.descrizione as descL, c.id as idC, c.nome as descC, e.tonnellateBenna as tonnellate, sum(e.bianco) bianco, sum(e.grigio) grigio, "
        query = query & "sum(e.doc) doc, sum (e.sterile) sterile, r.coefficiente as coefficiente "
        query = query & "from rapportino as r, estrazione as e, macchine as m, cantiere as c, livelli as l "
        query = query & "where r.id = e.rapportino "
        query = query & "and e.pala = m.id "
        query = query & "and r.cantiere = c.id "
        query = query & "and c.livello = l.id "
        query = query & "and c.zona = 1 "
        query = query & "and (e.bianco <> 0 or e.grigio <> 0 or e.doc <> 0) "
        query = query & "and r.data >= '" & mdlVariabili.utility.RestituisciData(dataInizio, True)
        query = query & "' and r.data <= '" & mdlVariabili.utility.RestituisciData(dataFine, True)
        ' The second sud pass, selecting sotto_cemento = 1 rows for prodSottoCemento.
        query = query & "' and r.sotto_cemento = 1 "
        query = query & "group by  l.id, l.descrizione, c.id, c.nome, e.tonnellateBenna, r.coefficiente, month(r.data)"

        Try

            mdlVariabili.utility.ApriConnessione()

            dr = mdlVariabili.utility.LeggiDati(query)

            While dr.Read
                ' mi trovo i dati della resa del cantiere in oelazione ai mesi

                tonnellate = dr("tonnellate")
                bianco = dr("bianco")
                doc = dr("doc")
                grigio = dr("grigio")
                coefficiente = dr("coefficiente")
                valoreSterile = dr("sterile")

                'se non ho nulla nelal lista allora inserisco i dati del recordLivello
                If dati.sud.ContainsKey(dr("idL")) Then
                    livello = dati.sud(dr("idL"))
                Else
                    'se nel cantiere ci sono zone sotto talco allora lo devo inserire
                    livello = New recordLivello
                    livello.cantieri = New Hashtable
                    livello.prodSottoTalco = New Double(12) {}
                    livello.prodSottoCemento = New Double(12) {}
                    livello.metriAvanzamento = New Double(12) {}
                    livello.prodBianco = New Double(12) {}
                    livello.sterile = New Double(12) {}


                    livello.descLivello = dr("descL")

                    dati.sud.Add(dr("idL"), livello)
                End If

                'mi cerco all'interno del livello il cantiere per aggiungere produzioni
                If livello.cantieri.ContainsKey(dr("idC")) Then
                    cantiere = livello.cantieri(dr("idC"))
                Else
                    'se non c'è la chiave allora inserisco il cantiere e metto tutti i valori della produzione a zero
                    cantiere = New recordCantiere
                    cantiere.descCantiere = dr("descC")
                    cantiere.prodSottoTalco = New Double(12) {}
                    cantiere.prodSottoCemento = New Double(12) {}
                    cantiere.metriAvanzamento = New Double(12) {}
                    cantiere.prodBianco = New Double(12) {}
                    cantiere.sterile = New Double(12) {}

                    For i = 0 To 11
                        cantiere.metriAvanzamento(i) = 0
                        cantiere.prodSottoCemento(i) = 0
                        cantiere.prodSottoTalco(i) = 0
                        cantiere.prodBianco(i) = 0
                        cantiere.sterile(i) = 0
                    Next i

                    livello.cantieri.Add(dr("idC"), cantiere)

                End If

                'elaboro il prodotto sud
                cantiere.prodSottoCemento(dr("mese") - 1) += ((bianco + doc + (grigio * coefficiente / 100)) * tonnellate)
                cantiere.prodBianco(dr("mese") - 1) += (bianco * tonnellate)
                cantiere.sterile(dr("mese") - 1) += (valoreSterile * tonnellate)

                livello.cantieri(dr("idC")) = cantiere


            End While
            dr.Close()
            mdlVariabili.utility.ChiudiConnessione()

        Catch ex As Exception
            mdlVariabili.utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento dati produzione sud - sotto cemento. " & ex.Message)
        End Try

        '=============================================
        '           PRODUZIONE EST SUD - SOTTO TALCO
        '==============================================

        query = "select month(r.data) as mese, l.id as idL, l.descrizione as descL, c.id as idC, c.nome as descC, e.tonnellateBenna as tonnellate, sum(e.bianco) bianco, sum(e.grigio) grigio, "
        query = query & "sum(e.doc) doc, sum (e.sterile) sterile, r.coefficiente as coefficiente "
        query = query & "from rapportino as r, estrazione as e, macchine as m, cantiere as c, livelli as l "
        query = query & "where r.id = e.rapportino "
        query = query & "and e.pala = m.id "
        query = query & "and r.cantiere = c.id "
        query = query & "and c.livello = l.id "
        ' zona 3 fills dati.EstSud, in two passes as for the other zones.
        query = query & "and c.zona = 3 "
        query = query & "and (e.bianco <> 0 or e.grigio <> 0 or e.doc <> 0) "
        query = query & "and r.data >= '" & mdlVariabili.utility.RestituisciData(dataInizio, True)
        query = query & "' and r.data <= '" & mdlVariabili.utility.RestituisciData(dataFine, True)
        query = query & "' and r.sotto_talco = 1 "
        query = query & "group by  l.id, l.descrizione, c.id, c.nome, e.tonnellateBenna, r.coefficiente, month(r.data)"

        Try

            mdlVariabili.utility.ApriConnessione()

            dr = mdlVariabili.utility.LeggiDati(query)

            While dr.Read
                ' mi trovo i dati della resa del cantiere in oelazione ai mesi

                tonnellate = dr("tonnellate")
                bianco = dr("bianco")
                doc = dr("doc")
                grigio = dr("grigio")
                coefficiente = dr("coefficiente")
                valoreSterile = dr("sterile")

                'se non ho nulla nelal lista allora inserisco i dati del recordLivello
                If dati.EstSud.ContainsKey(dr("idL")) Then
                    livello = dati.EstSud(dr("idL"))
                Else
                    'se nel cantiere ci sono zone sotto talco allora lo devo inserire
                    livello = New recordLivello
                    livello.cantieri = New Hashtable
                    livello.prodSottoTalco = New Double(12) {}
                    livello.prodSottoCemento = New Double(12) {}
                    livello.metriAvanzamento = New Double(12) {}
                    livello.prodBianco = New Double(12) {}
                    livello.sterile = New Double(12) {}

                    livello.descLivello = dr("descL")

                    dati.EstSud.Add(dr("idL"), livello)
                End If

                'mi cerco all'interno del livello il cantiere per aggiungere produzioni
                If livello.cantieri.ContainsKey(dr("idC")) Then
                    cantiere = livello.cantieri(dr("idC"))
                Else
                    'se non c'è la chiave allora inserisco il cantiere e metto tutti i valori della produzione a zero
                    cantiere = New recordCantiere
                    cantiere.descCantiere = dr("descC")

                    cantiere.prodSottoTalco = New Double(12) {}
                    cantiere.prodSottoCemento = New Double(12) {}
                    cantiere.metriAvanzamento = New Double(12) {}
                    cantiere.prodBianco = New Double(12) {}
                    cantiere.sterile = New Double(12) {}

                    For i = 0 To 11
                        cantiere.metriAvanzamento(i) = 0
                        cantiere.prodSottoCemento(i) = 0
                        cantiere.prodSottoTalco(i) = 0
                        cantiere.prodBianco(i) = 0
                        cantiere.sterile(i) = 0
                    Next i

                    livello.cantieri.Add(dr("idC"), cantiere)

                End If

                'elaboro il prodotto est sud
                cantiere.prodSottoTalco(dr("mese") - 1) += ((bianco + doc + (grigio * coefficiente / 100)) * tonnellate)
                cantiere.prodBianco(dr("mese") - 1) += (bianco * tonnellate)
                cantiere.sterile(dr("mese") - 1) += (valoreSterile * tonnellate)

                livello.cantieri(dr("idC")) = cantiere


            End While
            dr.Close()
            mdlVariabili.utility.ChiudiConnessione()

        Catch ex As Exception
            mdlVariabili.utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento dati produzione estsud - sotto talco." & ex.Message)
        End Try

        '====================================================
        '       RECUPERO I DATI SOTTO CEMENTO EST SUD
        '====================================================
        query = "select month(r.data) as mese, l.id as idL, l.descrizione as descL, c.id as idC, c.nome as descC, e.tonnellateBenna as tonnellate, sum(e.bianco) bianco, sum(e.grigio) grigio, "
        query = query & "sum(e.doc) doc, sum (e.sterile) sterile, r.coefficiente as coefficiente "
        query = query & "from rapportino as r, estrazione as e, macchine as m, cantiere as c, livelli as l "
        query = query & "where r.id = e.rapportino "
        query = query & "and e.pala = m.id "
        query = query & "and r.cantiere = c.id "
        query = query & "and c.livello = l.id "
        query = query & "and c.zona = 3 "
        query = query & "and (e.bianco <> 0 or e.grigio <> 0 or e.doc <> 0) "
        query = query & "and r.data >= '" & mdlVariabili.utility.RestituisciData(dataInizio, True)
        query = query & "' and r.data <= '" & mdlVariabili.utility.RestituisciData(dataFine, True)
        ' The sotto_cemento = 1 pass for zona 3.
        query = query & "' and r.sotto_cemento = 1 "
        query = query & "group by  l.id, l.descrizione, c.id, c.nome, e.tonnellateBenna, r.coefficiente, month(r.data)"

        Try

            mdlVariabili.utility.ApriConnessione()

            dr = mdlVariabili.utility.LeggiDati(query)

            While dr.Read
                ' mi trovo i dati della resa del cantiere in oelazione ai mesi

                tonnellate = dr("tonnellate")
                bianco = dr("bianco")
                doc = dr("doc")
                grigio = dr("grigio")
                coefficiente = dr("coefficiente")
                valoreSterile = dr("sterile")

                'se non ho nulla nelal lista allora inserisco i dati del recordLivello
                If dati.EstSud.ContainsKey(dr("idL")) Then
                    livello = dati.EstSud(dr("idL"))
                Else
                    'se nel cantiere ci sono zone sotto talco allora lo devo inserire
                    livello = New recordLivello
                    livello.cantieri = New Hashtable
                    livello.prodSottoTalco = New Double(12) {}
                    livello.prodSottoCemento = New Double(12) {}
                    livello.metriAvanzamento = New Double(12) {}
                    livello.prodBianco = New Double(12) {}
                    livello.sterile = New Double(12) {}

                    livello.descLivello = dr("descL")

                    dati.EstSud.Add(dr("idL"), livello)
                End If

                'mi cerco all'interno del livello il cantiere per aggiungere produzioni
                If livello.cantieri.ContainsKey(dr("idC")) Then
                    cantiere = livello.cantieri(dr("idC"))
                Else
                    'se non c'è la chiave allora inserisco il cantiere e metto tutti i valori della produzione a zero
                    cantiere = New recordCantiere
                    cantiere.descCantiere = dr("descC")

                    cantiere.prodSottoTalco = New Double(12) {}
                    cantiere.prodSottoCemento = New Double(12) {}
                    cantiere.metriAvanzamento = New Double(12) {}
                    cantiere.prodBianco = New Double(12) {}
                    cantiere.sterile = New Double(12) {}

                    For i = 0 To 11
                        cantiere.metriAvanzamento(i) = 0
                        cantiere.prodSottoCemento(i) = 0
                        cantiere.prodSottoTalco(i) = 0
                        cantiere.prodBianco(i) = 0
                        cantiere.sterile(i) = 0
                    Next i


                    livello.cantieri.Add(dr("idC"), cantiere)

                End If

                'elaboro il prodotto est sud
                cantiere.prodSottoCemento(dr("mese") - 1) += ((bianco + doc + (grigio * coefficiente / 100)) * tonnellate)
                cantiere.prodBianco(dr("mese") - 1) += (bianco * tonnellate)
                cantiere.sterile(dr("mese") - 1) += (valoreSterile * tonnellate)

                livello.cantieri(dr("idC")) = cantiere

            End While
            dr.Close()
            mdlVariabili.utility.ChiudiConnessione()

        Catch ex As Exception
            mdlVariabili.utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento dati produzione estsud - sotto cemento. " & ex.Message)
        End Try

        '======================================
        '           ESTNORD
        '=====================================
        '=============================================
        '           PRODUZIONE EST NORD - SOTTO TALCO
        '==============================================


        query = "select month(r.data) as mese, l.id as idL, l.descrizione as descL, c.id as idC, c.nome as descC, e.tonnellateBenna as tonnellate, sum(e.bianco) bianco, sum(e.grigio) grigio, "
        query = query & "sum(e.doc) doc, sum (e.sterile) sterile, r.coefficiente as coefficiente "
        query = query & "from rapportino as r, estrazione as e, macchine as m, cantiere as c, livelli as l "
        query = query & "where r.id = e.rapportino "
        query = query & "and e.pala = m.id "
        query = query & "and r.cantiere = c.id "
        query = query & "and c.livello = l.id "
        ' zona 4 fills dati.EstNord, in two passes as for the other zones.
        query = query & "and c.zona = 4 "
        query = query & "and (e.bianco <> 0 or e.grigio <> 0 or e.doc <> 0) "
        query = query & "and r.data >= '" & mdlVariabili.utility.RestituisciData(dataInizio, True)
        query = query & "' and r.data <= '" & mdlVariabili.utility.RestituisciData(dataFine, True)
        query = query & "' and r.sotto_talco = 1 "
        query = query & "group by  l.id, l.descrizione, c.id, c.nome, e.tonnellateBenna, r.coefficiente, month(r.data)"

        Try

            mdlVariabili.utility.ApriConnessione()

            dr = mdlVariabili.utility.LeggiDati(query)

            While dr.Read
                ' mi trovo i dati della resa del cantiere in oelazione ai mesi

                tonnellate = dr("tonnellate")
                bianco = dr("bianco")
                doc = dr("doc")
                grigio = dr("grigio")
                coefficiente = dr("coefficiente")
                valoreSterile = dr("sterile")

                'se non ho nulla nelal lista allora inserisco i dati del recordLivello
                If dati.EstNord.ContainsKey(dr("idL")) Then
                    livello = dati.EstNord(dr("idL"))
                Else
                    'se nel cantiere ci sono zone sotto talco allora lo devo inserire
                    livello = New recordLivello
                    livello.cantieri = New Hashtable
                    livello.prodSottoTalco = New Double(12) {}
                    livello.prodSottoCemento = New Double(12) {}
                    livello.metriAvanzamento = New Double(12) {}
                    livello.prodBianco = New Double(12) {}
                    livello.sterile = New Double(12) {}

                    livello.descLivello = dr("descL")

                    dati.EstNord.Add(dr("idL"), livello)
                End If

                'mi cerco all'interno del livello il cantiere per aggiungere produzioni
                If livello.cantieri.ContainsKey(dr("idC")) Then
                    cantiere = livello.cantieri(dr("idC"))
                Else
                    'se non c'è la chiave allora inserisco il cantiere e metto tutti i valori della produzione a zero
                    cantiere = New recordCantiere
                    cantiere.descCantiere = dr("descC")

                    cantiere.prodSottoTalco = New Double(12) {}
                    cantiere.prodSottoCemento = New Double(12) {}
                    cantiere.metriAvanzamento = New Double(12) {}
                    cantiere.prodBianco = New Double(12) {}
                    cantiere.sterile = New Double(12) {}

                    For i = 0 To 11
                        cantiere.metriAvanzamento(i) = 0
                        cantiere.prodSottoCemento(i) = 0
                        cantiere.prodSottoTalco(i) = 0
                        cantiere.prodBianco(i) = 0
                        cantiere.sterile(i) = 0
                    Next i

                    livello.cantieri.Add(dr("idC"), cantiere)

                End If

                'elaboro il prodotto est nord
                cantiere.prodSottoTalco(dr("mese") - 1) += ((bianco + doc + (grigio * coefficiente / 100)) * tonnellate)
                cantiere.prodBianco(dr("mese") - 1) += (bianco * tonnellate)
                cantiere.sterile(dr("mese") - 1) += (valoreSterile * tonnellate)

                livello.cantieri(dr("idC")) = cantiere


            End While
            dr.Close()
            mdlVariabili.utility.ChiudiConnessione()

        Catch ex As Exception
            mdlVariabili.utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento dati produzione EstNord - sotto talco." & ex.Message)
        End Try

        '====================================================
        '       RECUPERO I DATI SOTTO CEMENTO EST NORD
        '====================================================
        query = "select month(r.data) as mese, l.id as idL, l.descrizione as descL, c.id as idC, c.nome as descC, e.tonnellateBenna as tonnellate, sum(e.bianco) bianco, sum(e.grigio) grigio, "
        query = query & "sum(e.doc) doc, sum (e.sterile) sterile, r.coefficiente as coefficiente "
        query = query & "from rapportino as r, estrazione as e, macchine as m, cantiere as c, livelli as l "
        query = query & "where r.id = e.rapportino "
        query = query & "and e.pala = m.id "
        query = query & "and r.cantiere = c.id "
        query = query & "and c.livello = l.id "
        query = query & "and c.zona = 4 "
        query = query & "and (e.bianco <> 0 or e.grigio <> 0 or e.doc <> 0) "
        query = query & "and r.data >= '" & mdlVariabili.utility.RestituisciData(dataInizio, True)
        query = query & "' and r.data <= '" & mdlVariabili.utility.RestituisciData(dataFine, True)
        ' The sotto_cemento = 1 pass for zona 4, the last of the six queries.
        query = query & "' and r.sotto_cemento = 1 "
        query = query & "group by  l.id, l.descrizione, c.id, c.nome, e.tonnellateBenna, r.coefficiente, month(r.data)"

        Try

            mdlVariabili.utility.ApriConnessione()

            dr = mdlVariabili.utility.LeggiDati(query)

            While dr.Read
                ' mi trovo i dati della resa del cantiere in oelazione ai mesi

                tonnellate = dr("tonnellate")
                bianco = dr("bianco")
                doc = dr("doc")
                grigio = dr("grigio")
                coefficiente = dr("coefficiente")
                valoreSterile = dr("sterile")

                'se non ho nulla nelal lista allora inserisco i dati del recordLivello
                If dati.EstNord.ContainsKey(dr("idL")) Then
                    livello = dati.EstNord(dr("idL"))
                Else
                    'se nel cantiere ci sono zone sotto talco allora lo devo inserire
                    livello = New recordLivello
                    livello.cantieri = New Hashtable
                    livello.prodSottoTalco = New Double(12) {}
                    livello.prodSottoCemento = New Double(12) {}
                    livello.metriAvanzamento = New Double(12) {}
                    livello.prodBianco = New Double(12) {}
                    livello.sterile = New Double(12) {}

                    livello.descLivello = dr("descL")

                    dati.EstNord.Add(dr("idL"), livello)
                End If

                'mi cerco all'interno del livello il cantiere per aggiungere produzioni
                If livello.cantieri.ContainsKey(dr("idC")) Then
                    cantiere = livello.cantieri(dr("idC"))
                Else
                    'se non c'è la chiave allora inserisco il cantiere e metto tutti i valori della produzione a zero
                    cantiere = New recordCantiere
                    cantiere.descCantiere = dr("descC")

                    cantiere.prodSottoTalco = New Double(12) {}
                    cantiere.prodSottoCemento = New Double(12) {}
                    cantiere.metriAvanzamento = New Double(12) {}
                    cantiere.prodBianco = New Double(12) {}
                    cantiere.sterile = New Double(12) {}

                    For i = 0 To 11
                        cantiere.metriAvanzamento(i) = 0
                        cantiere.prodSottoCemento(i) = 0
                        cantiere.prodSottoTalco(i) = 0
                        cantiere.prodBianco(i) = 0
                        cantiere.sterile(i) = 0
                    Next i

                    livello.cantieri.Add(dr("idC"), cantiere)

                End If

                'elaboro il prodotto est nord
                cantiere.prodSottoCemento(dr("mese") - 1) += ((bianco + doc + (grigio * coefficiente / 100)) * tonnellate)
                cantiere.prodBianco(dr("mese") - 1) += (bianco * tonnellate)
                cantiere.sterile(dr("mese") - 1) += (valoreSterile * tonnellate)

                livello.cantieri(dr("idC")) = cantiere


            End While
            dr.Close()
            mdlVariabili.utility.ChiudiConnessione()

        Catch ex As Exception
            mdlVariabili.utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento dati produzione EstNord - sotto cemento. " & ex.Message)
        End Try

        ' allocazione spazzi
        '==============================================
        '               Nord
        '==============================================
        For Each livello In dati.nord.Values

            ' For each level and month, the five arrays are reset and refilled as the sum over the
            ' level's cantieri. Example: cantieri with March prodSottoTalco of 10 and 5 give the
            ' level 15 at index 2. The For Each variable is a copy of the Structure, but the
            ' arrays it writes are the stored ones, so the totals reach dati without reassignment.
            For i = 0 To 11

                ' The reset comes first, so the level holds only the sum of its cantieri whatever
                ' its arrays contained before.
                livello.metriAvanzamento(i) = 0
                livello.prodBianco(i) = 0
                livello.prodSottoCemento(i) = 0
                livello.prodSottoTalco(i) = 0
                livello.sterile(i) = 0

                For Each cantiere In livello.cantieri.Values
                    livello.metriAvanzamento(i) += cantiere.metriAvanzamento(i)
                    livello.prodBianco(i) += cantiere.prodBianco(i)
                    livello.prodSottoCemento(i) += cantiere.prodSottoCemento(i)
                    livello.prodSottoTalco(i) += cantiere.prodSottoTalco(i)
                    livello.sterile(i) += cantiere.sterile(i)
                Next

            Next

        Next livello


        ' ==========================================
        '                   SUD
        ' =========================================
        For Each livello In dati.sud.Values

            ' Same per-month summation for the sud levels.
            For i = 0 To 11

                livello.metriAvanzamento(i) = 0
                livello.prodBianco(i) = 0
                livello.prodSottoCemento(i) = 0
                livello.prodSottoTalco(i) = 0
                livello.sterile(i) = 0

                For Each cantiere In livello.cantieri.Values
                    livello.metriAvanzamento(i) += cantiere.metriAvanzamento(i)
                    livello.prodBianco(i) += cantiere.prodBianco(i)
                    livello.prodSottoCemento(i) += cantiere.prodSottoCemento(i)
                    livello.prodSottoTalco(i) += cantiere.prodSottoTalco(i)
                    livello.sterile(i) += cantiere.sterile(i)
                Next

            Next

        Next livello


        ' ==========================================
        '                   EstSud
        ' =========================================
        For Each livello In dati.EstSud.Values

            ' Same per-month summation for the EstSud levels.
            For i = 0 To 11

                livello.metriAvanzamento(i) = 0
                livello.prodBianco(i) = 0
                livello.prodSottoCemento(i) = 0
                livello.prodSottoTalco(i) = 0
                livello.sterile(i) = 0

                For Each cantiere In livello.cantieri.Values
                    livello.metriAvanzamento(i) += cantiere.metriAvanzamento(i)
                    livello.prodBianco(i) += cantiere.prodBianco(i)
                    livello.prodSottoCemento(i) += cantiere.prodSottoCemento(i)
                    livello.prodSottoTalco(i) += cantiere.prodSottoTalco(i)
                    livello.sterile(i) += cantiere.sterile(i)
                Next

            Next

        Next livello


        ' ==========================================
        '                   EstNord
        ' =========================================
        For Each livello In dati.EstNord.Values

            ' Same per-month summation for the EstNord levels.
            For i = 0 To 11

                livello.metriAvanzamento(i) = 0
                livello.prodBianco(i) = 0
                livello.prodSottoCemento(i) = 0
                livello.prodSottoTalco(i) = 0
                livello.sterile(i) = 0

                For Each cantiere In livello.cantieri.Values
                    livello.metriAvanzamento(i) += cantiere.metriAvanzamento(i)
                    livello.prodBianco(i) += cantiere.prodBianco(i)
                    livello.prodSottoCemento(i) += cantiere.prodSottoCemento(i)
                    livello.prodSottoTalco(i) += cantiere.prodSottoTalco(i)
                    livello.sterile(i) += cantiere.sterile(i)
                Next

            Next

        Next livello

        ' Returns dati with each level's month arrays equal to the sum of its cantieri.
        Return dati

    End Function

End Class
