''' <summary>
''' Each index divides a sum read from the daily reports (worker hours, or the quantity of one
''' explosive or material) by a total for the same dates taken from Sterile, datiRipiena or
''' Produzione.
''' </summary>
Public Class RapportoTecnico

    Private datiProduzione As New Produzione
    Private datiSterile As New Sterile
    Private datiTotRipiena As New datiRipiena

#Region "Strutture"

    ''' <summary>
    ''' Both dates are inclusive bounds on r.data. The two flags choose which reports count, as set
    ''' out in getSqlFromParametriGenerici.
    ''' </summary>
    Public Structure parametriGenericiIndice
        Dim dataInizio As Date
        Dim dataFine As Date
        Dim sottoTalco As Boolean
        Dim sottoCemento As Boolean
    End Structure

    ''' <summary>
    ''' The first three flags widen the work types counted beyond coltivazione. tousVenent adds the
    ''' sterile totals to the tons-produced denominator.
    ''' </summary>
    Public Structure parametriSpecificiProduzione
        Dim preparazione As Boolean
        Dim esplorazione As Boolean
        Dim manutenzione As Boolean
        Dim tousVenent As Boolean
    End Structure

#End Region

#Region "Funzioni private"

    ''' <summary>
    ''' The returned text starts with "where" and always ends with a space, so callers append
    ''' further conditions beginning with "and".
    ''' </summary>
    Private Function getSqlFromParametriGenerici(ByVal parametri As parametriGenericiIndice) As String

        Dim sql As String = ""

        sql += "where r.data >= '" & utility.RestituisciData(parametri.dataInizio, True) & "' and r.data <= '" & utility.RestituisciData(parametri.dataFine, True) & "' "

        ' With both flags set, a report with either flag qualifies. Otherwise each column must
        ' equal its flag, so both false keeps only reports with neither flag.
        If parametri.sottoTalco And parametri.sottoCemento Then
            sql += "and (sotto_talco = 1 or sotto_cemento = 1) "
        Else

            If parametri.sottoTalco Then
                sql += "and sotto_talco = 1 "
            Else
                sql += "and sotto_talco = 0 "
            End If

            If parametri.sottoCemento Then
                sql += "and sotto_cemento = 1 "
            Else
                sql += "and sotto_cemento = 0 "
            End If

        End If

        Return sql

    End Function

#End Region

#Region "Funzioni pubbliche"

    Public Function operaiPerTonsScavo(ByVal parametri As parametriGenericiIndice) As Double

        '1) dalle produzioni calcolo le tonnellate ottenute solo dallo sterile o dal progressivo all'80% 
        '   di gestione talco/cemento

        '2) recupero le ore di lavoro operai svolte sullo sterile durante il lavoro di sbancamento
        '   Nelle rampe è indifferente (progressivo o sterile) utilizzo le ore di sbancamento

        Dim sql = "select SUM(ore) "
        sql += "from cdc_operai as operai "
        sql += "left join rapportino as r on operai.rapportino = r.id "
        sql += "left join lavoro as l on r.lavoro = l.id "

        ' Every condition after this must begin with "and", because the generic clause already
        ' holds the "where".
        sql += getSqlFromParametriGenerici(parametri)
        ' Only ramp work is counted, matching the denominator: tons excavated on the north and
        ' south ramps.
        sql += " and l.rampe = 1 "

        Try

            Dim reader As SqlClient.SqlDataReader
            Dim tempStruct As Sterile.totaliSterile

            '1)
            tempStruct = datiSterile.TotaleSterile(parametri.dataInizio, parametri.dataFine, -1, 80)

            '2)
            utility.ApriConnessione()
            reader = utility.LeggiDati(sql)

            ' SUM always returns one row, even when no report matches. Its value is then NULL, and
            ' the check below turns that into 0.
            reader.Read()

            ' This early return must close the reader and connection itself, because the close
            ' calls below are never reached from here.
            If IsDBNull(reader.Item(0)) Then
                reader.Close()
                utility.ChiudiConnessione()
                Return 0
            End If

            ' 1200 hours over 3000 t north plus 1000 t south gives 0.3 hours per ton.
            Dim tempVal As Double = reader.Item(0) / (tempStruct.scavoRampeNord + tempStruct.scavoRampeSud)

            reader.Close()
            utility.ChiudiConnessione()

            Return tempVal

        Catch ex As Exception

            utility.ChiudiConnessione()

            ' Only the message text of the inner exception is kept; its type and stack trace are
            ' lost.
            Throw New Exception("Errore calcolo indice ore operai. " & ex.Message)

        End Try

    End Function

    ''' <summary>
    ''' Same ramp filter and denominator as operaiPerTonsScavo; the numerator is the quantity of the
    ''' single explosive idEsplosivo.
    ''' </summary>
    Public Function esplosivoPerTonsScavo(ByVal idEsplosivo As Integer, ByVal parametri As parametriGenericiIndice) As Double

        '1) identifico gli utilizzi di esplosivo nelle rampe (eseguiti dagli sterili o dalle gallerie a monte)
        '   eseguiti dalla data d'inizio alla data di fine

        '2) recupero la quantita di esplosivo utilizzata 

        '3) recupero le tonnellate scavate sullo sterile dall'inizio lavoro alla data di fine considerando
        '   solo lo scavo dall'80% di gestione talco/cemento in poi(scavo su sterile)

        '4) faccio il rapporto

        Dim sql As String = "select sum(ue.quantita) "
        sql += "from utilizzo_esplosivo as ue left join rapportino as r on ue.rapportino = r.id "
        sql += "left join lavoro as l on r.lavoro = l.id "
        sql += getSqlFromParametriGenerici(parametri)
        ' idEsplosivo is an Integer, so only digits and a sign can reach the query text.
        sql += " and ue.esplosivo = " & idEsplosivo
        sql += " and l.rampe = 1 "

        Try

            Dim reader As SqlClient.SqlDataReader
            Dim tempStruct As Sterile.totaliSterile

            '3)
            tempStruct = datiSterile.TotaleSterile(parametri.dataInizio, parametri.dataFine, -1, 80)

            '2)
            utility.ApriConnessione()
            reader = utility.LeggiDati(sql)

            reader.Read()

            If IsDBNull(reader.Item(0)) Then
                reader.Close()
                utility.ChiudiConnessione()
                Return 0
            End If

            ' 500 units of explosive over 4000 t excavated gives 0.125 per ton.
            Dim tempVal As Double = reader.Item(0) / (tempStruct.scavoRampeNord + tempStruct.scavoRampeSud)

            reader.Close()
            utility.ChiudiConnessione()

            '4)
            Return tempVal

        Catch ex As Exception

            utility.ChiudiConnessione()

            Throw New Exception("Errore calcolo indice consumo esplosivo. " & ex.Message)

        End Try

    End Function

    ''' <summary>
    ''' Same as esplosivoPerTonsScavo, but sums the material idMateriale from utilizzo_materiale.
    ''' </summary>
    Public Function materialePerTonsScavo(ByVal idMateriale As Integer, ByVal parametri As parametriGenericiIndice) As Double

        '1) identifico gli utilizzi di materiale nelle rampe (eseguiti dagli sterili o dalle gallerie a monte)
        '   eseguiti dalla data d'inizio alla data di fine

        '2) recupero la quantita di materiale utilizzata 

        '3) recupero le tonnellate scavate sullo sterile dall'inizio lavoro alla data di fine considerando
        '   solo lo scavo dall'80% di gestione talco/cemento in poi(scavo su sterile)

        '4) faccio il rapporto

        Dim sql As String = "select sum(um.quantita) "
        sql += "from utilizzo_materiale as um left join rapportino as r on um.rapportino = r.id "
        sql += "left join lavoro as l on r.lavoro = l.id "
        sql += getSqlFromParametriGenerici(parametri)
        sql += " and um.materiale = " & idMateriale
        sql += " and l.rampe = 1 "

        Try

            Dim reader As SqlClient.SqlDataReader
            Dim tempStruct As Sterile.totaliSterile

            '3)
            tempStruct = datiSterile.TotaleSterile(parametri.dataInizio, parametri.dataFine, -1, 80)

            '2)
            utility.ApriConnessione()
            reader = utility.LeggiDati(sql)

            reader.Read()

            If IsDBNull(reader.Item(0)) Then
                reader.Close()
                utility.ChiudiConnessione()
                Return 0
            End If

            ' 200 units of material over 4000 t excavated gives 0.05 per ton.
            Dim tempVal As Double = reader.Item(0) / (tempStruct.scavoRampeNord + tempStruct.scavoRampeSud)

            reader.Close()
            utility.ChiudiConnessione()

            Return tempVal

            '4)

        Catch ex As Exception

            utility.ChiudiConnessione()
            Throw New Exception("Errore calcolo indice consumo materiale. " & ex.Message)

        End Try

    End Function

    ''' <summary>
    ''' battuti changes both the filter and the denominator. When true, the battuti square metres
    ''' join the backfill square metres.
    ''' </summary>
    Public Function operaiPerMqRipiena(ByVal parametri As parametriGenericiIndice, ByVal battuti As Boolean) As Double

        '1) identifico gli utilizzi di esplosivo nelle rampe (eseguiti dagli sterili o dalle gallerie a monte)
        '   eseguiti dalla data d'inizio alla data di fine. sempre nelle rampe si utilizzero gli sbancamenti negli sterili
        '   per il calcolo del mq di ripiena

        '2) recupero le ore di lavoro operai svolte sullo sterile durante il lavoro di sbancamento
        '   oppure recupero le ore di battuage svolte nello sterile o gallerie a monte

        '3) recupero i mq di sbancamento da sterile dal primo sbancamento fino alla data di fine

        Dim sql = "select SUM(ore) "
        sql += "from cdc_operai as operai "
        sql += "left join rapportino as r on operai.rapportino = r.id "
        sql += "left join lavoro as l on r.lavoro = l.id "

        sql += getSqlFromParametriGenerici(parametri)
        sql += " and (l.ripiena = 1 "

        ' The group becomes either "(l.ripiena = 1 or battuti = 1)" or "(l.ripiena = 1 and battuti
        ' = 0)". The closing parenthesis added below belongs to both forms.
        If battuti Then
            sql += "or battuti = 1"
        Else
            sql += "and battuti = 0"
        End If
        sql += ") "

        Try

            Dim reader As SqlClient.SqlDataReader
            Dim tempStruct As datiRipiena.totaliRipiena

            '3)
            tempStruct = datiTotRipiena.TotaleRipiena(parametri.dataInizio, parametri.dataFine, -1)

            '2)
            utility.ApriConnessione()
            reader = utility.LeggiDati(sql)

            reader.Read()

            If IsDBNull(reader.Item(0)) Then
                reader.Close()
                utility.ChiudiConnessione()
                Return 0
            End If

            Dim tempVal As Double
            ' 800 hours over 1500 + 500 m² of backfill gives 0.4 hours per m². With battuti,
            ' adding 300 + 700 m² gives 800 / 3000, about 0.267.
            tempVal = If(battuti, reader.Item(0) / (tempStruct.ripienaNord + tempStruct.ripienaSud + tempStruct.battutiNord + tempStruct.battutiSud),
                                  reader.Item(0) / (tempStruct.ripienaNord + tempStruct.ripienaSud))

            reader.Close()
            utility.ChiudiConnessione()

            Return tempVal

        Catch ex As Exception

            utility.ChiudiConnessione()
            Throw New Exception("Errore calcolo indice consumo ore operai. " & ex.Message)

        End Try


    End Function

    ''' <summary>
    ''' Explosive counterpart of operaiPerMqRipiena, with the same battuti filter and denominators.
    ''' </summary>
    Public Function esplosivoPerMqRipiena(ByVal idEsplosivo As Integer, ByVal parametri As parametriGenericiIndice, ByVal battuti As Boolean) As Double

        '1) identifico gli utilizzi di esplosivo nelle rampe (eseguiti dagli sterili o dalle gallerie a monte)
        '   eseguiti dalla data d'inizio alla data di fine. sempre nelle rampe si utilizzero gli sbancamenti negli sterili
        '   per il calcolo del mq di ripiena

        '2) recupero la quantita di esplosivo utilizzato nelle rampe eseguite nello sterile o gallerie a monte

        '3) recupero i mq di sbancamento da sterile dal primo sbancamento fino alla data di fine

        '4) faccio il rapporto

        Dim sql As String = "select sum(ue.quantita) "
        sql += "from utilizzo_esplosivo as ue left join rapportino as r on ue.rapportino = r.id "
        sql += "left join lavoro as l on r.lavoro = l.id "
        sql += getSqlFromParametriGenerici(parametri)
        sql += " and ue.esplosivo = " & idEsplosivo
        sql += " and (l.ripiena = 1 "

        If battuti Then
            sql += "or battuti = 1"
        Else
            sql += "and battuti = 0"
        End If
        sql += ") "

        Try

            Dim reader As SqlClient.SqlDataReader
            Dim tempStruct As datiRipiena.totaliRipiena

            '3)
            tempStruct = datiTotRipiena.TotaleRipiena(parametri.dataInizio, parametri.dataFine, -1)

            '2)
            utility.ApriConnessione()
            reader = utility.LeggiDati(sql)

            reader.Read()

            If IsDBNull(reader.Item(0)) Then
                reader.Close()
                utility.ChiudiConnessione()
                Return 0
            End If

            Dim tempVal As Double
            ' 600 units over 2000 m² of backfill gives 0.3 per m²; over 3000 m² with battuti it
            ' gives 0.2.
            tempVal = If(battuti, reader.Item(0) / (tempStruct.ripienaNord + tempStruct.ripienaSud + tempStruct.battutiNord + tempStruct.battutiSud),
                                  reader.Item(0) / (tempStruct.ripienaNord + tempStruct.ripienaSud))

            reader.Close()
            utility.ChiudiConnessione()

            Return tempVal

            '4)
        Catch ex As Exception

            utility.ChiudiConnessione()
            Throw New Exception("Errore calcolo indice consumo esplosivo. " & ex.Message)

        End Try


    End Function

    ''' <summary>
    ''' Material counterpart of operaiPerMqRipiena, with the same battuti filter and denominators.
    ''' </summary>
    Public Function materialePerMqRipiena(ByVal idMateriale As Integer, ByVal parametri As parametriGenericiIndice, ByVal battuti As Boolean) As Double

        '1) identifico gli utilizzi di materiale nelle rampe (eseguiti dagli sterili o dalle gallerie a monte)
        '   eseguiti dalla data d'inizio alla data di fine. sempre nelle rampe si utilizzero gli sbancamenti negli sterili
        '   per il calcolo del mq di ripiena

        '2) recupero la quantita di materiale utilizzato nelle rampe eseguite nello sterile o gallerie a monte

        '3) recupero i mq di sbancamento da sterile dal primo sbancamento fino alla data di fine

        '4) faccio il rapporto

        Dim sql As String = "select sum(um.quantita) "
        sql += "from utilizzo_materiale as um left join rapportino as r on um.rapportino = r.id "
        sql += "left join lavoro as l on r.lavoro = l.id "
        sql += getSqlFromParametriGenerici(parametri)
        sql += " and um.materiale = " & idMateriale
        sql += " and (l.ripiena = 1 "

        If battuti Then
            sql += "or battuti = 1"
        Else
            sql += "and battuti = 0"
        End If
        sql += ") "

        Try

            Dim reader As SqlClient.SqlDataReader
            Dim tempStruct As datiRipiena.totaliRipiena

            '3)
            tempStruct = datiTotRipiena.TotaleRipiena(parametri.dataInizio, parametri.dataFine, -1)

            '2)
            utility.ApriConnessione()
            reader = utility.LeggiDati(sql)

            reader.Read()

            If IsDBNull(reader.Item(0)) Then
                reader.Close()
                utility.ChiudiConnessione()
                Return 0
            End If

            Dim tempVal As Double
            tempVal = If(battuti, reader.Item(0) / (tempStruct.ripienaNord + tempStruct.ripienaSud + tempStruct.battutiNord + tempStruct.battutiSud),
                                  reader.Item(0) / (tempStruct.ripienaNord + tempStruct.ripienaSud))

            reader.Close()
            utility.ChiudiConnessione()

            Return tempVal

            '4)
        Catch ex As Exception

            utility.ChiudiConnessione()
            Throw New Exception("Errore calcolo indice consumo materiale. " & ex.Message)

        End Try


    End Function

    ''' <summary>
    ''' coltivazione work always counts. Each production flag ORs in one more work type inside the
    ''' same parenthesis.
    ''' </summary>
    Public Function esplosivoPerTonnProduzione(ByVal idEsplosivo As Integer, ByVal parametri As parametriGenericiIndice, ByVal parametriProduzione As parametriSpecificiProduzione) As Double

        '1) identifico gli utilizzi di esplosivo in gallerie o coltivazioni eseguiti dalla data d'inizio 
        '   alla data di fine

        '2) recupero la quantita di esplosivo utilizzata 

        '3) recupero le tonnellate di produzione ottenute dalla data d'inizio alla data di fine

        '4) faccio il rapporto

        Dim sql As String = "select sum(ue.quantita) "
        sql += "from utilizzo_esplosivo as ue "
        sql += "left join rapportino as r on ue.rapportino = r.id "
        sql += "left join lavoro as l on r.lavoro = l.id "
        sql += getSqlFromParametriGenerici(parametri)
        ' There is no leading space here, so this depends on the generic clause ending with one.
        sql += "and ue.esplosivo = " & idEsplosivo
        sql += " and (l.coltivazione = 1 "

        If parametriProduzione.esplorazione Then
            sql += "or l.esplorazione = 1 "
        End If
        If parametriProduzione.preparazione Then
            sql += "or l.preparazione = 1 "
        End If
        If parametriProduzione.manutenzione Then
            sql += "or l.manutenzione = 1 "
        End If

        ' With no production flag set, the group holds only l.coltivazione = 1.
        sql += ") "

        Try

            Dim reader As SqlClient.SqlDataReader
            Dim tempStruct As Produzione.totaliProduzione
            Dim tempStructSterile As Sterile.totaliSterile

            '3)
            tempStruct = datiProduzione.TotaleProduzione(parametri.dataInizio, parametri.dataFine, 0, -1)
            tempStructSterile = datiSterile.TotaleSterile(parametri.dataInizio, parametri.dataFine, -1, 80)

            '2)
            utility.ApriConnessione()
            reader = utility.LeggiDati(sql)

            reader.Read()

            If IsDBNull(reader.Item(0)) Then
                reader.Close()
                utility.ChiudiConnessione()
                Return 0
            End If

            Dim tempVal As Double

            ' 900 units over 3000 t produced gives 0.3. With tousVenent, adding sterile totals of
            ' 1000 + 500 t gives 900 / 4500 = 0.2.
            tempVal = If(parametriProduzione.tousVenent, reader.Item(0) / (tempStruct.prodTotale + tempStructSterile.totaleNord + tempStructSterile.totaleSud),
                                                         reader.Item(0) / tempStruct.prodTotale)

            reader.Close()
            utility.ChiudiConnessione()

            Return tempVal

            '4)
        Catch ex As Exception

            utility.ChiudiConnessione()
            Throw New Exception("Errore calcolo indice consumo esplosivo. " & ex.Message)

        End Try

    End Function

    ''' <summary>
    ''' Hours per ton produced, using the same work-type filter and denominator as
    ''' esplosivoPerTonnProduzione.
    ''' </summary>
    Public Function operaiPerTonnProduzione(ByVal parametri As parametriGenericiIndice, ByVal parametriProduzione As parametriSpecificiProduzione) As Double

        '1) recupero tutte le ore di lavoro operai relativi ai lavori compresi nell'intervallo scelto e relativi 
        '   ai parametri scelti

        '2) recupero le tonnellate di produzione ottenute dalla data d'inizio alla data di fine

        '3) faccio il rapporto

        Dim sql = "select SUM(ore) "
        sql += "from cdc_operai as operai "
        sql += "left join rapportino as r on operai.rapportino = r.id "
        sql += "left join lavoro as l on r.lavoro = l.id "

        sql += getSqlFromParametriGenerici(parametri)
        sql += " and (l.coltivazione = 1 "

        If parametriProduzione.esplorazione Then
            sql += "or l.esplorazione = 1 "
        End If
        If parametriProduzione.preparazione Then
            sql += "or l.preparazione = 1 "
        End If
        If parametriProduzione.manutenzione Then
            sql += "or l.manutenzione = 1 "
        End If

        sql += ") "

        Try

            Dim reader As SqlClient.SqlDataReader
            Dim tempStruct As Produzione.totaliProduzione
            Dim tempStructSterile As Sterile.totaliSterile

            '2)
            tempStruct = datiProduzione.TotaleProduzione(parametri.dataInizio, parametri.dataFine, 0, -1)
            tempStructSterile = datiSterile.TotaleSterile(parametri.dataInizio, parametri.dataFine, -1, 80)


            '1)
            utility.ApriConnessione()
            reader = utility.LeggiDati(sql)

            reader.Read()

            If IsDBNull(reader.Item(0)) Then
                reader.Close()
                utility.ChiudiConnessione()
                Return 0
            End If

            Dim tempVal As Double

            '3)
            tempVal = If(parametriProduzione.tousVenent, reader.Item(0) / (tempStruct.prodTotale + tempStructSterile.totaleNord + tempStructSterile.totaleSud),
                                                         reader.Item(0) / tempStruct.prodTotale)

            reader.Close()
            utility.ChiudiConnessione()

            Return tempVal

        Catch ex As Exception

            utility.ChiudiConnessione()
            Throw New Exception("Errore calcolo indice consumo materiale. " & ex.Message)

        End Try

    End Function

    ''' <summary>
    ''' Material per ton produced, using the same work-type filter and denominator as
    ''' esplosivoPerTonnProduzione.
    ''' </summary>
    Public Function materialePerTonnProduzione(ByVal idMateriale As Integer, ByVal parametri As parametriGenericiIndice, ByVal parametriProduzione As parametriSpecificiProduzione) As Double

        '1) identifico gli utilizzi di materiale in gallerie o coltivazioni eseguiti dalla data d'inizio 
        '   alla data di fine

        '2) recupero la quantita di materiale utilizzata 

        '3) recupero le tonnellate di produzione ottenute dalla data d'inizio alla data di fine

        '4) faccio il rapporto

        Dim sql As String = "select sum(um.quantita) "
        sql += "from utilizzo_materiale as um left join rapportino as r on um.rapportino = r.id "
        sql += "left join lavoro as l on r.lavoro = l.id "
        sql += getSqlFromParametriGenerici(parametri)
        sql += " and um.materiale = " & idMateriale
        sql += " and (l.coltivazione = 1 "

        If parametriProduzione.esplorazione Then
            sql += "or l.esplorazione = 1 "
        End If
        If parametriProduzione.preparazione Then
            sql += "or l.preparazione = 1 "
        End If
        If parametriProduzione.manutenzione Then
            sql += "or l.manutenzione = 1 "
        End If

        sql += ") "

        Try

            Dim reader As SqlClient.SqlDataReader
            Dim tempStruct As Produzione.totaliProduzione
            Dim tempStructSterile As Sterile.totaliSterile

            '3)
            tempStruct = datiProduzione.TotaleProduzione(parametri.dataInizio, parametri.dataFine, 0, -1)
            tempStructSterile = datiSterile.TotaleSterile(parametri.dataInizio, parametri.dataFine, -1, 80)

            '2)
            utility.ApriConnessione()
            reader = utility.LeggiDati(sql)

            reader.Read()

            If IsDBNull(reader.Item(0)) Then
                reader.Close()
                utility.ChiudiConnessione()
                Return 0
            End If

            Dim tempVal As Double

            tempVal = If(parametriProduzione.tousVenent, reader.Item(0) / (tempStruct.prodTotale + tempStructSterile.totaleNord + tempStructSterile.totaleSud),
                                                         reader.Item(0) / tempStruct.prodTotale)
            reader.Close()
            utility.ChiudiConnessione()

            Return tempVal

            '4)

        Catch ex As Exception

            utility.ChiudiConnessione()
            Throw New Exception("Errore calcolo indice consumo materiale. " & ex.Message)

        End Try


    End Function

#End Region

End Class
